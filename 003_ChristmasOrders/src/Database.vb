Imports System.Data.SqlClient
Imports System.Web
Imports Valtatia.DatabaseUpgrade

Public NotInheritable Class Database

	Private Sub New()
	End Sub

	Private Shared m_objSyncRoot As New Object

	Public Shared ReadOnly Property Connection() As SqlConnection
		Get
			SyncLock m_objSyncRoot
				' Each request gets its own connection, cached in HttpContext.Items. This needs
				' HttpContext.Current, so it works only while a request is running.
				Dim scConnection As SqlConnection = DirectCast(HttpContext.Current.Items("Connection"), SqlConnection)

				If scConnection Is Nothing Then
					scConnection = New SqlConnection(My.Settings.ConnectionString)

					scConnection.Open()

					HttpContext.Current.Items("Connection") = scConnection
				End If

				Return scConnection
			End SyncLock
		End Get
	End Property

	''' <summary>
	''' Call this method when the request finishes to release any database connection.
	''' </summary>
	Public Shared Sub OnEndRequest()
		SyncLock m_objSyncRoot
			Dim scConnection = DirectCast(HttpContext.Current.Items("Connection"), SqlConnection)

			If scConnection IsNot Nothing Then
				scConnection.Close()
				scConnection.Dispose()
				' Clearing the entry lets a later Connection call in the same request open a fresh
				' connection.
				HttpContext.Current.Items("Connection") = Nothing
			End If
		End SyncLock
	End Sub

	Public Shared Sub CheckSchema()
		' This uses its own connection rather than the per-request one, so it needs no
		' HttpContext.
		Using scConnection As New SqlConnection(My.Settings.ConnectionString)
			scConnection.Open()

			' We will need the config table to store the current version number.
			CheckConfigTableExists(scConnection)

			Dim dbVersion As Version = GetDatabaseVersion(scConnection)

			' An empty or unparseable stored version comes back as 0.0, which is lower than any
			' assembly version, so a new or damaged database always gets the full upgrade.
			If dbVersion < Reflection.Assembly.GetExecutingAssembly().GetName().Version Then
				' If the minimum required version is greater than the current database version, we need to upgrade
				' the database.
				UpgradeDatabase(scConnection, "ChristmasOrders.DatabaseSchema.xml")

				' The version is written only after the upgrade commits. If an upgrade fails, the
				' old version stays and the upgrade is tried again on the next check.
				SetDatabaseVersion(scConnection, Reflection.Assembly.GetExecutingAssembly().GetName().Version)
			End If

			scConnection.Close()
		End Using
	End Sub

	''' <summary>
	''' Upgrades the database schema as specified in the XML schema file contained within this project.
	''' </summary>
	''' <param name="scConnection">An open connection to the database whose schema is to be upgraded.</param>
	''' <param name="strXmlResourceName">The name of the Xml schema resource to use to sync the database schema.</param>
	''' <returns>The number of upgrade scripts executed.</returns>
	''' <remarks>
	''' <para>
	''' NOTE: This function attempts to make a local copy of the database schema and so may take a long time if the downloaded schema
	''' is large.
	''' </para>
	''' </remarks>
	Private Shared Function UpgradeDatabase(ByVal scConnection As SqlConnection, _
			ByVal strXmlResourceName As String) As Integer
		Dim lsDroppedConstraints As New List(Of String)
		Dim dbSchema As Valtatia.DatabaseUpgrade.Database

		Using s = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(strXmlResourceName)
			dbSchema = Schema.LoadSchema(s)
		End Using

		Using transaction = scConnection.BeginTransaction()
			Try
				' The live schema is read inside the transaction because, while a transaction is
				' pending, every command on this connection must be enlisted in it.
				Dim lsScripts = Schema.GenerateUpgradeScripts( _
					Schema.GetDatabaseSchema(scConnection, transaction, dbSchema), _
					dbSchema, lsDroppedConstraints)

				Dim intNumberOfScriptsRun = lsScripts.Count

				For i = 0 To lsScripts.Count - 1
					Using cmd = New SqlCommand(lsScripts(i), scConnection, transaction)
						' Each script may run for up to 300 seconds before it times out.
						cmd.CommandTimeout = 300
						cmd.ExecuteNonQuery()
					End Using
				Next

				transaction.Commit()

				Return intNumberOfScriptsRun
			Catch ex As Exception
				' Rolling back undoes every script in this batch. Rethrowing makes CheckSchema
				' skip the version update.
				transaction.Rollback()
				Throw
			End Try
		End Using
	End Function

	Private Shared Sub CheckConfigTableExists(ByVal scConnection As SqlConnection)
		' The existence check lets this run at every start without failing.
		Dim strSQL = "IF OBJECT_ID(N'dbo.Config', N'U') IS NULL BEGIN
    CREATE TABLE [Config] ([Key] [varchar](50) NOT NULL, [Value] [nvarchar](200) NOT NULL, CONSTRAINT [PK_Config] PRIMARY KEY CLUSTERED ([Key] ASC) ON [PRIMARY]) ON [PRIMARY];
END;"

		Using cmd = New SqlCommand(strSQL, scConnection)
			cmd.ExecuteNonQuery()
		End Using
	End Sub

	''' <summary>
	''' Gets the database version number from the database.
	''' </summary>
	''' <param name="scConnection">The connection to use to retrieve the database version information.</param>
	''' <returns>The version number if found, else an empty version number.</returns>
	Private Shared Function GetDatabaseVersion(ByVal scConnection As SqlConnection) As Version
		Dim vDBVersion = New Version

		Try
			Dim strSQL = "SELECT [Value]
FROM [Config]
WHERE [Key] = 'DatabaseVersion'"

			Using cmd = New SqlCommand(strSQL, scConnection)
				Using drDataReader = cmd.ExecuteReader()
					Try
						If drDataReader.Read() Then
							vDBVersion = Version.Parse(CStr(drDataReader(0)))
						End If
					Finally
						drDataReader.Close()
					End Try
				End Using
			End Using
		Catch ex As FormatException
		Catch ex As ArgumentException
		Catch ex As OverflowException
		End Try

		Return vDBVersion
	End Function

	''' <summary>
	''' Sets the database version number to the database.
	''' </summary>
	''' <param name="scConnection">The connection to use to set the database version information.</param>
	''' <param name="vVersion">The version number.</param>
	Private Shared Sub SetDatabaseVersion(ByVal scConnection As SqlConnection, ByVal vVersion As Version)
		Dim strSQL = "UPDATE [Config]
SET [Value] = @Value
WHERE [Key] = 'DatabaseVersion'"

		Dim intAffectedRows As Integer

		Using cmd = New SqlCommand(strSQL, scConnection)
			cmd.Parameters.Add("@Value", SqlDbType.NVarChar).Value = vVersion.ToString
			intAffectedRows = cmd.ExecuteNonQuery()
		End Using

		' Zero updated rows means the key is missing, so it is inserted.
		If intAffectedRows = 0 Then
			' The version number did not yet exist so we need to insert it.
			strSQL = "INSERT INTO [Config] ([Key], [Value])
VALUES ('DatabaseVersion', @Value)"

			Using cmd = New SqlCommand(strSQL, scConnection)
				cmd.Parameters.Add("@Value", SqlDbType.NVarChar).Value = vVersion.ToString
				cmd.ExecuteNonQuery()
			End Using
		End If
	End Sub

End Class
