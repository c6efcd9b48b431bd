Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports ChristmasOrders.Database
Imports System.ComponentModel

''' <summary>
''' Editable payment method that raises change notifications for binding. The IsNew and IsDirty
''' flags decide whether Save inserts, updates or does nothing.
''' </summary>
Public Class PaymentType
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private m_guidID As Guid
    Private m_strName As String
    Private m_blnEnabled As Boolean
    Private m_blnIsNew As Boolean
    Private m_blnIsDirty As Boolean

    Public Property ID As Guid
        Get
            ID = m_guidID
        End Get
        Private Set(value As Guid)
            m_guidID = value
            RaisePropertyChanged("ID")
        End Set
    End Property
    Public Property Name As String
        Get
            Name = m_strName
        End Get
        Set(value As String)
            ' Only a real change marks the object dirty, so assigning the same value never
            ' triggers an update.
            If Not Object.Equals(m_strName, value) Then
                m_strName = value
                m_blnIsDirty = True
                RaisePropertyChanged("Name")
            End If
        End Set
    End Property
    Public Property Enabled As Boolean
        Get
            Enabled = m_blnEnabled
        End Get
        Set(value As Boolean)
            If Not Object.Equals(m_blnEnabled, value) Then
                m_blnEnabled = value
                m_blnIsDirty = True
                RaisePropertyChanged("Enabled")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ID stays Guid.Empty until Save stores the value the database generates.
    ''' </summary>
    Public Sub New()
        ' Used when adding a new object
        m_blnIsNew = True
    End Sub

    ''' <summary>
    ''' Loaded objects start neither new nor dirty, and no PropertyChanged is raised. A NULL
    ''' Enabled reads as False but is only written back as 0 once some property change makes the
    ''' object dirty.
    ''' </summary>
    Private Sub New(drReader As SqlDataReader)
        m_guidID = CType(drReader("ID"), Guid)
        m_strName = CStr(drReader("Name"))
        m_blnEnabled = CBool(If(drReader.IsDBNull(drReader.GetOrdinal("Enabled")), False, drReader("Enabled")))
    End Sub

    Private Sub SetParams(scCommand As SqlCommand)
        ' The insert command has no @ID because the database supplies it, so the parameter is
        ' set only when present.
        If scCommand.Parameters.Contains("@ID") Then
            scCommand.Parameters("@ID").Value = m_guidID
        End If
        scCommand.Parameters("@Name").Value = m_strName
        scCommand.Parameters("@Enabled").Value = m_blnEnabled
    End Sub

    Private Sub RaisePropertyChanged(strPropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(strPropertyName))
    End Sub

    Public Shared Function LoadAll() As List(Of PaymentType)
        LoadAll = New List(Of PaymentType)
        Dim strSQL As String = "SELECT [ID], [Name], [Enabled] FROM [PaymentType] ORDER BY [Name] ASC"
        Using scCommand As New SqlCommand(strSQL, Connection)
            Using drReader As SqlDataReader = scCommand.ExecuteReader
                Try
                    While drReader.Read
                        LoadAll.Add(New PaymentType(drReader))
                    End While
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using
    End Function

#Region " Instance Methods "

    Public Sub Save()
        ' Save to the database, insert if new or update if old
        If m_blnIsNew Then
            Using scInsert As SqlCommand = CreateInsert()
                SetParams(scInsert)
                ' ExecuteScalar returns the ID from the insert's OUTPUT clause. If the insert
                ' throws, IsNew stays set and a retry inserts again.
                ID = CType(scInsert.ExecuteScalar, Guid)
            End Using
            ' Clear the New flag so that if Save() is called again without fetching the data from the database, the insert is not repeated
            m_blnIsNew = False
            m_blnIsDirty = False
        ElseIf m_blnIsDirty Then
            ' Save
            Using scUpdate As SqlCommand = CreateUpdate()
                SetParams(scUpdate)
                scUpdate.ExecuteNonQuery()
            End Using
            ' Clear the Dirty flag
            m_blnIsDirty = False
        End If
    End Sub

    ''' <summary>
    ''' One insert and one update command serve the whole list, and objects that are neither new
    ''' nor dirty are skipped. An exception stops the loop, leaving earlier items saved with
    ''' their flags cleared.
    ''' </summary>
    Public Shared Sub Save(lstPaymentTypes As List(Of PaymentType))
        ' Save to the database, insert if new or update if old
        Using scInsert As SqlCommand = CreateInsert(), scUpdate As SqlCommand = CreateUpdate()
            For Each obj As PaymentType In lstPaymentTypes
                If obj.m_blnIsNew Then
                    obj.SetParams(scInsert)
                    obj.ID = CType(scInsert.ExecuteScalar, Guid)
                    ' Clear the New flag so that if Save() is called again without fetching the data from the database, the insert is not repeated
                    obj.m_blnIsNew = False
                    obj.m_blnIsDirty = False
                ElseIf obj.m_blnIsDirty Then
                    ' Save
                    obj.SetParams(scUpdate)
                    scUpdate.ExecuteNonQuery()
                    ' Clear the Dirty flag
                    obj.m_blnIsDirty = False
                End If
            Next
        End Using
    End Sub

#End Region

#Region " Shared Data Access Methods "

    ''' <summary>
    ''' New objects are skipped because they have no row yet. Flags on deleted objects are left
    ''' unchanged, so a later Save of a dirty one updates a missing row and affects nothing.
    ''' </summary>
    Public Shared Sub Delete(lstPaymentTypes As List(Of PaymentType))
        ' Delete the objects based on the primary key
        ' First, create a list of ID's to delete, so as to avoid modifying the collection we are 
        ' enumerating through as this causes an enumeration exception
        Dim lstPaymentTypesToDelete As New List(Of PaymentType)
        For Each obj As PaymentType In lstPaymentTypes
            If Not obj.m_blnIsNew Then
                lstPaymentTypesToDelete.Add(obj)
            End If
        Next

        ' Only perform the delete if we have rows to delete
        If lstPaymentTypesToDelete.Count > 0 Then
            ' Carry out the deletion of all nominated ID's
            Using scDelete As SqlCommand = CreateDelete()
                For Each obj As PaymentType In lstPaymentTypesToDelete
                    scDelete.Parameters("@ID").Value = obj.m_guidID
                    scDelete.ExecuteNonQuery()
                Next
            End Using
        End If
    End Sub


#End Region

    ' The SQL for all CRUD operations is shared among all instances, so we may as well create it in Shared routines once only
#Region " Shared SQL Statement Creation Methods "

    ''' <summary>
    ''' The caller owns the returned command and must dispose it. Every caller here wraps it in
    ''' Using.
    ''' </summary>
    Private Shared Function CreateInsert() As SqlCommand
        ' Created outside the loop for performance reasons (create the object once instead of for each row)
        Dim strSQL As String = "INSERT INTO [PaymentType] ([Name], [Enabled]) OUTPUT INSERTED.[ID] VALUES (@Name, @Enabled);"
        Dim scCommand As New SqlCommand(strSQL, Connection)
        scCommand.Parameters.Add("@Name", SqlDbType.NVarChar)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit)
        Return scCommand
    End Function

    Private Shared Function CreateUpdate() As SqlCommand
        ' Created outside the loop for performance reasons (create the object once instead of for each row)
        Dim strSQL As String = "UPDATE [PaymentType] SET [Name] = @Name, [Enabled] = @Enabled WHERE [ID] = @ID"
        Dim scCommand As New SqlCommand(strSQL, Connection)
        scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
        scCommand.Parameters.Add("@Name", SqlDbType.NVarChar)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit)
        Return scCommand
    End Function

    Private Shared Function CreateDelete() As SqlCommand
        ' Created outside the loop for performance reasons (create the object once instead of for each row)
        Dim strSQL As String = "DELETE FROM [PaymentType] WHERE [ID] = @ID"
        Dim scCommand As New SqlCommand(strSQL, Connection)
        scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
        Return scCommand
    End Function

#End Region

End Class
