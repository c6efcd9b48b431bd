Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' RALBETO configuration: one value per name in table Config.
''' </summary>
Friend NotInheritable Class clsRalbetoDbConfig

    ' Table: Config
    Public Const FieldNameConfigName As String = "ConfigName"
    Public Const FieldNameConfigValue As String = "ConfigValue"

    ' Returns every config row as a name to value dictionary.
    Friend Shared Function GetConfigDictionary( _
      ByVal scConnection As SqlConnection) _
      As Dictionary(Of String, String)

        Return GetConfigDictionary(scConnection, Nothing)
    End Function

    ' Returns every config row as a name to value dictionary, within a transaction. Names are
    ' compared exactly as stored, case included.
    Friend Shared Function GetConfigDictionary( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) _
      As Dictionary(Of String, String)

        Dim dicConfig As New Dictionary(Of String, String)
        Try
            ' Create and execute SQL command.
            Dim strSQL As String = "SELECT [ConfigName], [ConfigValue] FROM [Config]"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                Using drdConfig As SqlDataReader = cmd.ExecuteReader()
                    While drdConfig.Read()
                        dicConfig(CStr(drdConfig(FieldNameConfigName))) = CStr(drdConfig(FieldNameConfigValue))
                    End While
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.GetConfigDictionary: Error retrieving data from table ""Config"": " & exAny.Message, exAny)
        End Try
        Return dicConfig
    End Function

    ' Inserts one config value.
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal strConfigName As String, _
      ByVal strConfigValue As String)

        Insert(scConnection, Nothing, strConfigName, strConfigValue)
    End Sub

    ' Inserts one config value, within a transaction.
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal strConfigName As String, _
      ByVal strConfigValue As String)

        Try
            Dim strSQL As String = "INSERT INTO [Config] ([ConfigName], [ConfigValue]) VALUES (@ConfigName, @ConfigValue)"
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 15
                cmd.Parameters.Add("@ConfigName", SqlDbType.VarChar).Value = strConfigName
                cmd.Parameters.Add("@ConfigValue", SqlDbType.VarChar).Value = strConfigValue
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsRalbetoDbConfig.Insert: Error inserting record to table ""Config"": " & exAny.Message, exAny)
        End Try
    End Sub

End Class
