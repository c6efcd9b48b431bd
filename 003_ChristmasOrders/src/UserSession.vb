' Represents one row of the UserSessions table, linking a session ID to an optional user and a UTC
' expiry, and stores it through Database.Connection using new and dirty flags. Load first calls
' RemoveOld, which blanks UserID and ExpiryUtc on expired rows instead of deleting them, so an
' expired session still loads but with both values Nothing. Save inserts a session built with New
' or updates a loaded one that changed, and Delete removes the row only for objects not flagged as
' new.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class UserSession
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Member Variables"
    ''' <summary>
    ''' Nothing means the session has no user or no expiry; a row whose ExpiryUtc is NULL never
    ''' passes the expiry comparison in RemoveOld, so it is never blanked.
    ''' </summary>
    Private m_gUserID As Guid?
    Private m_dExpiryUtc As Date?

    Private m_blnIsNew As Boolean
    Private m_blnIsDirty As Boolean
#End Region

#Region "Properties"
    Public ReadOnly Property ID As Guid

    Public Property UserID As Guid?
        Get
            Return m_gUserID
        End Get
        Set(ByVal value As Guid?)
            If Not Object.Equals(m_gUserID, value) Then
                m_gUserID = value
                m_blnIsDirty = True
                RaisePropertyChanged("UserID")
            End If
        End Set
    End Property

    Public Property ExpiryUtc As Date?
        Get
            Return m_dExpiryUtc
        End Get
        Set(ByVal value As Date?)
            If Not Object.Equals(m_dExpiryUtc, value) Then
                m_dExpiryUtc = value
                m_blnIsDirty = True
                RaisePropertyChanged("ExpiryUtc")
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        Me.ID = Guid.NewGuid()
        m_blnIsNew = True
    End Sub

    Private Sub New(ByVal drReader As SqlDataReader)
        MyBase.New()
        Me.ID = DirectCast(drReader("ID"), Guid)
        ' Wrapping the value in New Guid? makes both branches of If nullable; with a plain Guid,
        ' Nothing would turn into Guid.Empty instead of staying null.
        m_gUserID = If(drReader.IsDBNull(drReader.GetOrdinal("UserID")), Nothing, New Guid?(DirectCast(drReader("UserID"), Guid)))
        m_dExpiryUtc = If(drReader.IsDBNull(drReader.GetOrdinal("ExpiryUtc")), Nothing, New Date?(CDate(drReader("ExpiryUtc"))))
    End Sub
#End Region

    Private Sub RaisePropertyChanged(ByVal strPropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(strPropertyName))
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row has this ID. Because RemoveOld runs first, an expired session
    ''' comes back with UserID and ExpiryUtc both Nothing.
    ''' </summary>
    Public Shared Function Load(ByVal gID As Guid) As UserSession
        Dim usUserSession As UserSession = Nothing

        RemoveOld()

        Dim strSQL As String = "SELECT [ID], [UserID], [ExpiryUtc] FROM [UserSessions] WHERE [ID] = @ID"

        Using scCommand As New SqlCommand(strSQL, Database.Connection)
            scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = gID

            Using drReader As SqlDataReader = scCommand.ExecuteReader()
                Try
                    If drReader.Read() Then
                        usUserSession = New UserSession(drReader)
                    End If
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using

        Return usUserSession
    End Function

    ''' <summary>
    ''' Compares against Date.UtcNow, so stored expiries must be UTC. An expiry equal to the current
    ''' time counts as expired because of the &lt;= test. The IS NOT NULL checks skip rows that are
    ''' already blank, so repeat calls do not touch them again.
    ''' </summary>
    Public Shared Sub RemoveOld()
        Dim strSQL As String = "UPDATE [UserSessions] SET [UserID] = NULL, [ExpiryUtc] = NULL WHERE ([UserID] IS NOT NULL OR [ExpiryUtc] IS NOT NULL) AND [ExpiryUtc] <= @CurrentDateUtc"

        Using scCommand As New SqlCommand(strSQL, Database.Connection)
            scCommand.Parameters.Add("@CurrentDateUtc", SqlDbType.DateTime2).Value = Date.UtcNow
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts when the object was made with New; otherwise updates only if UserID or ExpiryUtc
    ''' changed. The flags are cleared only after the statement succeeds.
    ''' </summary>
    Public Sub Save()
        If m_blnIsNew Then
            Dim strSQL As String = "INSERT INTO [UserSessions] ([ID], [UserID], [ExpiryUtc]) VALUES (@ID, @UserID, @ExpiryUtc)"

            Using scCommand As New SqlCommand(strSQL, Database.Connection)
                scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = Me.ID
                scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = If(m_gUserID, CObj(DBNull.Value))
                scCommand.Parameters.Add("@ExpiryUtc", SqlDbType.DateTime2).Value = If(m_dExpiryUtc, CObj(DBNull.Value))
                scCommand.ExecuteNonQuery()
            End Using

            m_blnIsNew = False
            m_blnIsDirty = False
        ElseIf m_blnIsDirty Then
            Dim strSQL As String = "UPDATE [UserSessions] SET [UserID] = @UserID, [ExpiryUtc] = @ExpiryUtc WHERE [ID] = @ID"

            Using scCommand As New SqlCommand(strSQL, Database.Connection)
                scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = Me.ID
                scCommand.Parameters.Add("@UserID", SqlDbType.UniqueIdentifier).Value = If(m_gUserID, CObj(DBNull.Value))
                scCommand.Parameters.Add("@ExpiryUtc", SqlDbType.DateTime2).Value = If(m_dExpiryUtc, CObj(DBNull.Value))
                scCommand.ExecuteNonQuery()
            End Using

            m_blnIsNew = False
            m_blnIsDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing for an unsaved session. It leaves the flags unchanged, so a later Save on a
    ''' dirty object runs an UPDATE that finds no row.
    ''' </summary>
    Public Sub Delete()
        If Not m_blnIsNew Then
            Dim strSQL As String = "DELETE FROM [UserSessions] WHERE [ID] = @ID"

            Using scCommand As New SqlCommand(strSQL, Database.Connection)
                scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = Me.ID
                scCommand.ExecuteNonQuery()
            End Using
        End If
    End Sub
End Class
