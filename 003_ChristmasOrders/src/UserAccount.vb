' Represents one row of the UserAccounts table as an object that tracks its own changes and reads
' and writes itself through Database.Connection. The shared Load functions run a SELECT and pass
' each row to the private reader constructor. Property setters and SetPassword mark the object
' dirty, and Save then runs an INSERT for objects built in memory or an UPDATE for loaded objects
' that changed. CreateInsert, CreateUpdate and SetParams share one list of ten parameter names, so
' that list and the SELECT column lists must change together. VerifyPassword checks a password
' against the stored salt and hash and saves a failed-attempt counter that locks the account.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Valtatia.Security

''' <summary>
''' Every setter raises PropertyChanged and sets the dirty flag only when the value really differs,
''' so assigning the current value again neither notifies listeners nor causes a later Save to
''' write.
''' </summary>
Public Class UserAccount
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Member Variables"
    Private m_strDisplayName As String
    Private m_strEmail As String
    ''' <summary>
    ''' Salt and hash are Nothing when the row holds NULL or no password was ever set, and
    ''' VerifyPassword then returns False, so such an account cannot log in until SetPassword is
    ''' called.
    ''' </summary>
    Private m_abytPasswordSalt As Byte()
    Private m_abytPasswordHash As Byte()
    Private m_blnEnabled As Boolean
    Private m_blnLockedOut As Boolean
    ''' <summary>
    ''' Counts failed VerifyPassword calls since the last success; it drops back to 0 on a correct
    ''' password and sets LockedOut once it reaches 5.
    ''' </summary>
    Private m_intLoginAttempts As Integer
    Private m_strPasswordResetKey As String
    Private m_blnIsAdmin As Boolean

    ''' <summary>
    ''' True only for objects made by the public constructors; Save uses it to choose INSERT over
    ''' UPDATE and clears it once the write succeeds.
    ''' </summary>
    Private m_blnIsNew As Boolean
    ''' <summary>
    ''' Set by any property change or by SetPassword; when this and m_blnIsNew are both False, Save
    ''' sends nothing to the database.
    ''' </summary>
    Private m_blnIsDirty As Boolean
#End Region

#Region "Properties"
    ''' <summary>
    ''' Assigned only in the constructors: a fresh Guid for new accounts or the stored value for
    ''' loaded ones, and CreateUpdate uses it as the WHERE key.
    ''' </summary>
    Public ReadOnly Property ID As Guid

    Public Property DisplayName As String
        Get
            Return m_strDisplayName
        End Get
        Set(ByVal value As String)
            ' Object.Equals also handles Nothing, so changing Nothing to Nothing counts as no
            ' change, while Nothing to an empty string does count.
            If Not Object.Equals(m_strDisplayName, value) Then
                m_strDisplayName = value
                m_blnIsDirty = True
                RaisePropertyChanged("DisplayName")
            End If
        End Set
    End Property

    Public Property Email As String
        Get
            Return m_strEmail
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(m_strEmail, value) Then
                m_strEmail = value
                m_blnIsDirty = True
                RaisePropertyChanged("Email")
            End If
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return m_blnEnabled
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(m_blnEnabled, value) Then
                m_blnEnabled = value
                m_blnIsDirty = True
                RaisePropertyChanged("Enabled")
            End If
        End Set
    End Property

    Public Property LockedOut As Boolean
        Get
            Return m_blnLockedOut
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(m_blnLockedOut, value) Then
                m_blnLockedOut = value
                m_blnIsDirty = True
                RaisePropertyChanged("LockedOut")
            End If
        End Set
    End Property

    Public Property LoginAttempts As Integer
        Get
            Return m_intLoginAttempts
        End Get
        Set(ByVal value As Integer)
            If Not Object.Equals(m_intLoginAttempts, value) Then
                m_intLoginAttempts = value
                m_blnIsDirty = True
                RaisePropertyChanged("LoginAttempts")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreatePasswordResetKey sets this through the property, so a new key is announced and marked
    ''' dirty, and LoadByPasswordResetKey finds the account by it once saved.
    ''' </summary>
    Public Property PasswordResetKey As String
        Get
            Return m_strPasswordResetKey
        End Get
        Set(ByVal value As String)
            If Not Object.Equals(m_strPasswordResetKey, value) Then
                m_strPasswordResetKey = value
                m_blnIsDirty = True
                RaisePropertyChanged("PasswordResetKey")
            End If
        End Set
    End Property

    Public Property IsAdmin As Boolean
        Get
            Return m_blnIsAdmin
        End Get
        Set(ByVal value As Boolean)
            If Not Object.Equals(m_blnIsAdmin, value) Then
                m_blnIsAdmin = value
                m_blnIsDirty = True
                RaisePropertyChanged("IsAdmin")
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        Me.ID = Guid.NewGuid()
        ' New accounts start enabled but with no salt or hash, so VerifyPassword fails until
        ' SetPassword has been called.
        m_blnEnabled = True
        m_blnIsNew = True
    End Sub

    ''' <summary>
    ''' Fields are assigned directly rather than through the setters, so no PropertyChanged is
    ''' raised and the dirty flag stays False; m_blnIsNew alone makes Save insert.
    ''' </summary>
    Public Sub New(ByVal strDisplayName As String, ByVal strEmail As String)
        MyBase.New()
        Me.ID = Guid.NewGuid()
        m_strDisplayName = strDisplayName
        m_strEmail = strEmail
        m_blnEnabled = True
        m_blnIsNew = True
    End Sub

    ''' <summary>
    ''' Called only by the Load functions, with the reader already on a row that has all ten columns
    ''' by name. PasswordSalt, PasswordHash and PasswordResetKey may be NULL, but the other columns
    ''' are cast directly and must hold values. m_blnIsNew stays False, so Save updates the row.
    ''' </summary>
    Private Sub New(ByVal drReader As SqlDataReader)
        MyBase.New()
        Me.ID = DirectCast(drReader("ID"), Guid)
        m_strDisplayName = CType(drReader("DisplayName"), String)
        m_strEmail = CType(drReader("Email"), String)
        m_abytPasswordSalt = If(drReader.IsDBNull(drReader.GetOrdinal("PasswordSalt")), Nothing, DirectCast(drReader("PasswordSalt"), Byte()))
        m_abytPasswordHash = If(drReader.IsDBNull(drReader.GetOrdinal("PasswordHash")), Nothing, DirectCast(drReader("PasswordHash"), Byte()))
        m_blnEnabled = CType(drReader("Enabled"), Boolean)
        m_blnLockedOut = CType(drReader("LockedOut"), Boolean)
        m_intLoginAttempts = CType(drReader("LoginAttempts"), Integer)
        m_strPasswordResetKey = If(drReader.IsDBNull(drReader.GetOrdinal("PasswordResetKey")), Nothing, CType(drReader("PasswordResetKey"), String))
        m_blnIsAdmin = CType(drReader("IsAdmin"), Boolean)
    End Sub
#End Region

#Region "Password Management"
    ''' <summary>
    ''' Each call creates a new salt and a hash from it, so calling twice with the same password
    ''' gives different stored bytes. LoginAttempts and LockedOut are left as they are, and nothing
    ''' is written until Save runs.
    ''' </summary>
    Public Sub SetPassword(ByVal strPassword As String)
        m_abytPasswordSalt = Authentication.GeneratePasswordSalt(16)
        m_abytPasswordHash = Authentication.GeneratePasswordHash(m_abytPasswordSalt, strPassword)
        m_blnIsDirty = True
    End Sub

    Public Sub CreatePasswordResetKey()
        PasswordResetKey = Authentication.GenerateOneTimePassword(16)
    End Sub

    ''' <summary>
    ''' Returns False without counting an attempt when the account is disabled, locked out or has no
    ''' password. Every other call saves, and that Save also writes any pending edits, or inserts
    ''' the row if the object is new. For example, with LoginAttempts at 4, a wrong password makes
    ''' it 5, which sets LockedOut, and later calls return False even with the right password until
    ''' LockedOut is cleared.
    ''' </summary>
    Public Function VerifyPassword(ByVal strPassword As String) As Boolean
        If m_blnEnabled AndAlso Not m_blnLockedOut AndAlso m_abytPasswordSalt IsNot Nothing AndAlso m_abytPasswordHash IsNot Nothing Then
            If Authentication.ValidatePasswordHash(m_abytPasswordHash, m_abytPasswordSalt, strPassword) Then
                ' The setter marks the object dirty only when the count was above 0, so after a
                ' success with no other changes Save writes nothing.
                Me.LoginAttempts = 0
                Me.Save()
                Return True
            Else
                Me.LoginAttempts = Me.LoginAttempts + 1

                If Me.LoginAttempts >= 5 Then
                    Me.LockedOut = True
                End If

                Me.Save()
                Return False
            End If
        Else
            Return False
        End If
    End Function
#End Region

    Private Sub RaisePropertyChanged(ByVal strPropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(strPropertyName))
    End Sub

    ''' <summary>
    ''' Looks parameters up by name, so the same method fills both the insert and the update
    ''' command; a name missing from either builder makes the lookup throw.
    ''' </summary>
    Private Sub SetParams(ByVal scCommand As SqlCommand)
        scCommand.Parameters("@ID").Value = Me.ID
        scCommand.Parameters("@DisplayName").Value = m_strDisplayName
        scCommand.Parameters("@Email").Value = m_strEmail
        ' CObj gives both operands of If the type Object, as Option Strict requires, and a Nothing
        ' array is sent as DBNull.Value so the column is stored as NULL.
        scCommand.Parameters("@PasswordSalt").Value = If(m_abytPasswordSalt, CObj(DBNull.Value))
        scCommand.Parameters("@PasswordHash").Value = If(m_abytPasswordHash, CObj(DBNull.Value))
        scCommand.Parameters("@Enabled").Value = m_blnEnabled
        scCommand.Parameters("@LockedOut").Value = m_blnLockedOut
        scCommand.Parameters("@LoginAttempts").Value = m_intLoginAttempts
        scCommand.Parameters("@PasswordResetKey").Value = If(m_strPasswordResetKey, CObj(DBNull.Value))
        scCommand.Parameters("@IsAdmin").Value = m_blnIsAdmin
    End Sub

#Region "Load"
    ''' <summary>
    ''' Returns every row in the order the server gives, since there is no ORDER BY, or an empty
    ''' list when the table is empty.
    ''' </summary>
    Public Shared Function LoadAll() As List(Of UserAccount)
        Dim lstUsers As New List(Of UserAccount)

        Dim strSQL As String = "SELECT [ID], [DisplayName], [Email], [PasswordSalt], [PasswordHash], [Enabled], [LockedOut], [LoginAttempts], [PasswordResetKey], [IsAdmin] FROM [UserAccounts]"

        Using scCommand As New SqlCommand(strSQL, Database.Connection)
            Using drReader As SqlDataReader = scCommand.ExecuteReader()
                Try
                    Do While drReader.Read()
                        lstUsers.Add(New UserAccount(drReader))
                    Loop
                Finally
                    drReader.Close()
                End Try
            End Using
        End Using

        Return lstUsers
    End Function

    ''' <summary>
    ''' Returns Nothing when no row has this ID.
    ''' </summary>
    Public Shared Function LoadByID(ByVal gID As Guid) As UserAccount
        Dim usUserAccount As UserAccount = Nothing

        Dim strSQL As String = "SELECT [ID], [DisplayName], [Email], [PasswordSalt], [PasswordHash], [Enabled], [LockedOut], [LoginAttempts], [PasswordResetKey], [IsAdmin] FROM [UserAccounts] WHERE [ID] = @ID"

        Using scCommand As New SqlCommand(strSQL, Database.Connection)
            scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier).Value = gID

            Using drReader As SqlDataReader = scCommand.ExecuteReader()
                Try
                    If drReader.Read() Then
                        usUserAccount = New UserAccount(drReader)
                    End If
                Finally
                    drReader.Close()
                End Try
            End Using

            scCommand.ExecuteNonQuery()
        End Using

        Return usUserAccount
    End Function

    ''' <summary>
    ''' Lower-cases both the column and the argument, so the match ignores case. strEmail must not
    ''' be Nothing because ToLower is called on it, and if several rows match only the first one
    ''' read is returned.
    ''' </summary>
    Public Shared Function LoadByEmail(ByVal strEmail As String) As UserAccount
        Dim usUserAccount As UserAccount = Nothing

        Dim strSQL As String = "SELECT [ID], [DisplayName], [Email], [PasswordSalt], [PasswordHash], [Enabled], [LockedOut], [LoginAttempts], [PasswordResetKey], [IsAdmin] FROM [UserAccounts] WHERE LOWER([Email]) = @Email"

        Using scCommand As New SqlCommand(strSQL, Database.Connection)
            scCommand.Parameters.Add("@Email", SqlDbType.NVarChar).Value = strEmail.ToLower()

            Using drReader As SqlDataReader = scCommand.ExecuteReader()
                Try
                    If drReader.Read() Then
                        usUserAccount = New UserAccount(drReader)
                    End If
                Finally
                    drReader.Close()
                End Try
            End Using

            scCommand.ExecuteNonQuery()
        End Using

        Return usUserAccount
    End Function

    ''' <summary>
    ''' A Nothing key is sent as DBNull.Value, and under SQL Server's default ANSI_NULLS setting an
    ''' equality test against NULL matches no row, so Nothing is returned.
    ''' </summary>
    Public Shared Function LoadByPasswordResetKey(ByVal strPasswordResetKey As String) As UserAccount
        Dim usUserAccount As UserAccount = Nothing

        Dim strSQL As String = "SELECT [ID], [DisplayName], [Email], [PasswordSalt], [PasswordHash], [Enabled], [LockedOut], [LoginAttempts], [PasswordResetKey], [IsAdmin] FROM [UserAccounts] WHERE [PasswordResetKey] = @PasswordResetKey"

        Using scCommand As New SqlCommand(strSQL, Database.Connection)
            scCommand.Parameters.Add("@PasswordResetKey", SqlDbType.VarChar).Value = If(strPasswordResetKey, CObj(DBNull.Value))

            Using drReader As SqlDataReader = scCommand.ExecuteReader()
                Try
                    If drReader.Read() Then
                        usUserAccount = New UserAccount(drReader)
                    End If
                Finally
                    drReader.Close()
                End Try
            End Using

            scCommand.ExecuteNonQuery()
        End Using

        Return usUserAccount
    End Function
#End Region

#Region "Save"
    ''' <summary>
    ''' The flags are cleared only after ExecuteNonQuery returns, so if the write throws they stay
    ''' set and the next Save repeats the same statement.
    ''' </summary>
    Public Sub Save()
        If m_blnIsNew Then
            Using scCommand As SqlCommand = CreateInsert()
                SetParams(scCommand)
                scCommand.ExecuteNonQuery()
            End Using

            m_blnIsNew = False
            m_blnIsDirty = False
        ElseIf m_blnIsDirty Then
            Using scCommand As SqlCommand = CreateUpdate()
                SetParams(scCommand)
                scCommand.ExecuteNonQuery()
            End Using

            m_blnIsNew = False
            m_blnIsDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Reuses one insert command and one update command for the whole list and refills their
    ''' parameters for each user. If a write throws partway through, the users already written keep
    ''' their cleared flags and the rest stay pending; an empty list executes nothing.
    ''' </summary>
    Public Shared Sub Save(ByVal lstUsers As List(Of UserAccount))
        Using scInsertCommand As SqlCommand = CreateInsert()
            Using scUpdateCommand As SqlCommand = CreateUpdate()
                For Each usUser As UserAccount In lstUsers
                    If usUser.m_blnIsNew Then
                        usUser.SetParams(scInsertCommand)
                        scInsertCommand.ExecuteNonQuery()
                        usUser.m_blnIsNew = False
                        usUser.m_blnIsDirty = False
                    ElseIf usUser.m_blnIsDirty Then
                        usUser.SetParams(scUpdateCommand)
                        scUpdateCommand.ExecuteNonQuery()
                        usUser.m_blnIsNew = False
                        usUser.m_blnIsDirty = False
                    End If
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns an undisposed command that the caller owns, so both Save methods wrap it in Using.
    ''' </summary>
    Private Shared Function CreateInsert() As SqlCommand
        Dim strSQL As String = "INSERT INTO [UserAccounts] ([ID], [DisplayName], [Email], [PasswordSalt], [PasswordHash], [Enabled], [LockedOut], [LoginAttempts], [PasswordResetKey], [IsAdmin]) VALUES (@ID, @DisplayName, @Email, @PasswordSalt, @PasswordHash, @Enabled, @LockedOut, @LoginAttempts, @PasswordResetKey, @IsAdmin)"

        Dim scCommand As New SqlCommand(strSQL, Database.Connection)
        scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
        scCommand.Parameters.Add("@DisplayName", SqlDbType.NVarChar)
        scCommand.Parameters.Add("@Email", SqlDbType.NVarChar)
        ' Fixed Binary sizes; the salt size matches the 16 that SetPassword passes when generating
        ' the salt.
        scCommand.Parameters.Add("@PasswordSalt", SqlDbType.Binary, 16)
        scCommand.Parameters.Add("@PasswordHash", SqlDbType.Binary, 20)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit)
        scCommand.Parameters.Add("@LockedOut", SqlDbType.Bit)
        scCommand.Parameters.Add("@LoginAttempts", SqlDbType.Int)
        scCommand.Parameters.Add("@PasswordResetKey", SqlDbType.VarChar)
        scCommand.Parameters.Add("@IsAdmin", SqlDbType.Bit)
        Return scCommand
    End Function

    ''' <summary>
    ''' Writes every column except ID, keyed on ID. If no row has that ID it changes zero rows
    ''' without raising an error, because the row count from ExecuteNonQuery is not checked.
    ''' </summary>
    Private Shared Function CreateUpdate() As SqlCommand
        Dim strSQL As String = "UPDATE [UserAccounts] SET [DisplayName] = @DisplayName, [Email] = @Email, [PasswordSalt] = @PasswordSalt, [PasswordHash] = @PasswordHash, [Enabled] = @Enabled, [LockedOut] = @LockedOut, [LoginAttempts] = @LoginAttempts, [PasswordResetKey] = @PasswordResetKey, [IsAdmin] = @IsAdmin WHERE [ID] = @ID"

        Dim scCommand As New SqlCommand(strSQL, Database.Connection)
        scCommand.Parameters.Add("@ID", SqlDbType.UniqueIdentifier)
        scCommand.Parameters.Add("@DisplayName", SqlDbType.NVarChar)
        scCommand.Parameters.Add("@Email", SqlDbType.NVarChar)
        scCommand.Parameters.Add("@PasswordSalt", SqlDbType.Binary, 16)
        scCommand.Parameters.Add("@PasswordHash", SqlDbType.Binary, 20)
        scCommand.Parameters.Add("@Enabled", SqlDbType.Bit)
        scCommand.Parameters.Add("@LockedOut", SqlDbType.Bit)
        scCommand.Parameters.Add("@LoginAttempts", SqlDbType.Int)
        scCommand.Parameters.Add("@PasswordResetKey", SqlDbType.VarChar)
        scCommand.Parameters.Add("@IsAdmin", SqlDbType.Bit)
        Return scCommand
    End Function
#End Region
End Class
