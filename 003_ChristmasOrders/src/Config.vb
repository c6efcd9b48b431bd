' Holds the application's settings as shared properties with built-in defaults and loads or stores
' them through reflection. Properties marked with the private ConfigEntryAttribute are gathered
' into a case-insensitive name map. Load fills them first from the database Config table, then
' from the applicationSettings section of the web config for names the table did not supply, and
' writes defaults back for names found nowhere. Save writes every marked property's current value
' to the table. Both run their temporary table, bulk copy and MERGE on one connection, which must
' already be open.
Imports Valtatia.Logging
Imports System.Configuration
Imports System.Reflection

Public NotInheritable Class Config
    ''' <summary>
    ''' Marks which shared properties take part in loading and saving; the optional ConfigName
    ''' replaces the property name as the lookup key, and when it is empty or absent the property's
    ''' own name is used.
    ''' </summary>
    Private Class ConfigEntryAttribute
        Inherits Attribute

        Public ReadOnly Property ConfigName As String

        Public Sub New()

        End Sub

        Public Sub New(strConfigName As String)
            _ConfigName = strConfigName
        End Sub

    End Class

    ''' <summary>
    ''' The initializer is the default: it stays in force when no source supplies a value that
    ''' parses, and it is what gets written back to the table in that case.
    ''' </summary>
    <ConfigEntryAttribute>
    Public Shared Property RALBETOOrderNoPrefix As String = "CO"

    <ConfigEntryAttribute>
    Public Shared Property RALBETOSalesRepID As Integer = 1

    <ConfigEntryAttribute>
    Public Shared Property RALBETOCustomerID As Integer = 1

    <ConfigEntryAttribute>
    Public Shared Property RALBETOItemTypeEach As String = "EACH"

    <ConfigEntryAttribute>
    Public Shared Property RALBETOItemTypeKilo As String = "KILO"

    <ConfigEntryAttribute>
    Public Shared Property SmtpHost As String = String.Empty

    <ConfigEntryAttribute>
    Public Shared Property SmtpPort As Integer = 587

    <ConfigEntryAttribute>
    Public Shared Property SmtpUseSsl As Boolean = True

    <ConfigEntryAttribute>
    Public Shared Property SmtpServiceType As SmtpServiceType = SmtpServiceType.Basic

    <ConfigEntryAttribute>
    Public Shared Property SmtpUser As String = String.Empty

    <ConfigEntryAttribute>
    Public Shared Property SmtpPass As String = String.Empty

    <ConfigEntryAttribute>
    Public Shared Property SmtpFrom As String = String.Empty

    <ConfigEntryAttribute>
    Public Shared Property RALBETODepositProductCode As String = String.Empty

    <ConfigEntryAttribute>
    Public Shared Property OrderEmailBcc As String = String.Empty

    <ConfigEntryAttribute>
    Public Shared Property StripeClientApiKey As String = ""

    <ConfigEntryAttribute>
    Public Shared Property StripeServerApiKey As String = ""

    <ConfigEntryAttribute>
    Public Shared Property EnableStripePayments As Boolean = False

    <ConfigEntryAttribute>
    Public Shared Property DepositRequiredMinOrderAmount As Decimal = 5@

    <ConfigEntryAttribute>
    Public Shared Property DepositMinAmount As Decimal = 50@

    <ConfigEntryAttribute>
    Public Shared Property DepositDefaultAmount As Decimal = 5@

    <ConfigEntryAttribute>
    Public Shared Property EmailSendTryLimit As Integer = 3

    <ConfigEntryAttribute>
    Public Shared Property CompanyName As String = "CompanyNameHere"

    <ConfigEntryAttribute>
    Public Shared Property ShowPrices As Boolean = False

    <ConfigEntryAttribute>
    Public Shared Property EnablePaymentSkip As Boolean = True

    <ConfigEntryAttribute>
    Public Shared Property MainScreenTagline1 As String = "%COMPANYNAME% Easter Orders"

    <ConfigEntryAttribute>
    Public Shared Property MainScreenTagline2 As String = "Place your Easter orders here"

    <ConfigEntryAttribute>
    Public Shared Property MainScreenPageTitle As String = "Easter Orders"

    <ConfigEntryAttribute>
    Public Shared Property AllowUomChanges As Boolean = True

    <ConfigEntryAttribute>
    Public Shared Property LogLocalPath As String = String.Empty

    <ConfigEntryAttribute>
    Public Shared Property LogLocalLevel As LogLevel = LogLevel.Error

    <ConfigEntryAttribute>
    Public Shared Property LogWebEnable As Boolean = False

    <ConfigEntryAttribute>
    Public Shared Property LogWebLevel As LogLevel = LogLevel.Error

    <ConfigEntryAttribute>
    Public Shared Property ShowOrderSummaryOnPaymentScreen As Boolean = False

    <ConfigEntryAttribute>
    Public Shared Property LimitDepositMaxToOrderTotal As Boolean = True

    <ConfigEntryAttribute>
    Public Shared Property OrderEmailOccasion As String = "Christmas"

    ''' <summary>
    ''' Database.Connection goes straight into SqlCommand calls, so it must be open first; until
    ''' Load runs, every property reads as its default.
    ''' </summary>
    Public Shared Sub Load()
        LoadConfig(Database.Connection)
    End Sub

    ''' <summary>
    ''' Writes every marked property, not only changed ones, so values that came from the web config
    ''' also land in the table and take precedence on the next Load.
    ''' </summary>
    Public Shared Sub Save()
        SaveConfig(Database.Connection)
    End Sub

    Private Shared Sub LoadConfig(scConnection As SqlClient.SqlConnection)
        ' Keys are lowercased names; when two properties map to the same key, the first one
        ' reflection returns keeps it and the other is never loaded or saved.
        Dim dicProperties As New Dictionary(Of String, System.Reflection.PropertyInfo)
        Dim attConfigEntry As ConfigEntryAttribute
        ' Keys whose value was applied from either source; it stops the web config from overriding
        ' a database value and excludes the key from the default write-back.
        Dim lstLoadedConfig As New List(Of String)
        ' Keys whose table row failed to parse; they are skipped in the write-back so the row is
        ' not replaced by the default, though the web config may still set them.
        Dim lstDatabaseConfig As New List(Of String)
        Dim dicSaveValues As New Dictionary(Of String, String)

        For Each piProperty In GetType(Config).GetProperties(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
            If Attribute.IsDefined(piProperty, GetType(ConfigEntryAttribute)) Then
                attConfigEntry = piProperty.GetCustomAttribute(Of ConfigEntryAttribute)(False)
                If attConfigEntry IsNot Nothing Then
                    If Not String.IsNullOrEmpty(attConfigEntry.ConfigName) Then
                        If Not dicProperties.ContainsKey(attConfigEntry.ConfigName.ToLower()) Then dicProperties.Add(attConfigEntry.ConfigName.ToLower(), piProperty)
                    Else
                        If Not dicProperties.ContainsKey(piProperty.Name.ToLower()) Then dicProperties.Add(piProperty.Name.ToLower(), piProperty)
                    End If
                End If
            End If
        Next

        ' The table is read first, so for a key present in both, e.g. SmtpPort as 25 in the table
        ' and 2525 in the web config, the property ends up 25.
        For Each kvpConfig In LoadConfigFromDatabase(scConnection)
            If dicProperties.ContainsKey(kvpConfig.Key) Then
                Try
                    ' Nothing is the target because the properties are shared; ParseValue turns
                    ' the stored string into the property's declared type.
                    dicProperties(kvpConfig.Key).SetValue(Nothing, ValueSerialization.ParseValue(dicProperties(kvpConfig.Key).PropertyType, kvpConfig.Value))
                    lstLoadedConfig.Add(kvpConfig.Key)
                Catch
                    lstDatabaseConfig.Add(kvpConfig.Key)
                End Try
            End If
        Next

        For Each kvpConfig In LoadConfigFromWebConfig()
            ' Only names still unset after the table pass are taken from the web config.
            If dicProperties.ContainsKey(kvpConfig.Key) AndAlso Not lstLoadedConfig.Contains(kvpConfig.Key) Then
                Try
                    dicProperties(kvpConfig.Key).SetValue(Nothing, ValueSerialization.ParseValue(dicProperties(kvpConfig.Key).PropertyType, kvpConfig.Value))
                    lstLoadedConfig.Add(kvpConfig.Key)
                Catch

                End Try
            End If
        Next

        ' Properties set from neither source and with no row in the table are saved with their
        ' default value under the property's own name. The next load then finds them in the table.
        For Each kvpProperty In dicProperties
            ' SerializeValue turns the current value into the string form the table stores.
            If Not lstLoadedConfig.Contains(kvpProperty.Key) AndAlso Not lstDatabaseConfig.Contains(kvpProperty.Key) AndAlso Not dicSaveValues.ContainsKey(kvpProperty.Key) Then dicSaveValues.Add(kvpProperty.Value.Name, ValueSerialization.SerializeValue(kvpProperty.Value.PropertyType, kvpProperty.Value.GetValue(Nothing)))
        Next

        ' Skips the temporary-table round trip when the table already covers every property.
        If dicSaveValues.Count > 0 Then SaveConfigToDatabase(scConnection, dicSaveValues)
    End Sub

    Private Shared Sub SaveConfig(scConnection As SqlClient.SqlConnection)
        Dim dicProperties As New Dictionary(Of String, System.Reflection.PropertyInfo)
        Dim attConfigEntry As ConfigEntryAttribute
        Dim dicSaveValues As New Dictionary(Of String, String)

        ' Same discovery as in LoadConfig, so both methods agree on which properties exist and
        ' under which key.
        For Each piProperty In GetType(Config).GetProperties(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
            If Attribute.IsDefined(piProperty, GetType(ConfigEntryAttribute)) Then
                attConfigEntry = piProperty.GetCustomAttribute(Of ConfigEntryAttribute)(False)
                If attConfigEntry IsNot Nothing Then
                    If Not String.IsNullOrEmpty(attConfigEntry.ConfigName) Then
                        If Not dicProperties.ContainsKey(attConfigEntry.ConfigName.ToLower()) Then dicProperties.Add(attConfigEntry.ConfigName.ToLower(), piProperty)
                    Else
                        If Not dicProperties.ContainsKey(piProperty.Name.ToLower()) Then dicProperties.Add(piProperty.Name.ToLower(), piProperty)
                    End If
                End If
            End If
        Next

        For Each kvpProperty In dicProperties
            ' The row key is the property's Name, regardless of any ConfigName.
            If Not dicSaveValues.ContainsKey(kvpProperty.Key) Then dicSaveValues.Add(kvpProperty.Value.Name, ValueSerialization.SerializeValue(kvpProperty.Value.PropertyType, kvpProperty.Value.GetValue(Nothing)))
        Next

        ' When no property is marked, nothing is written.
        If dicSaveValues.Count > 0 Then SaveConfigToDatabase(scConnection, dicSaveValues)
    End Sub

    Private Shared Function LoadConfigFromDatabase(scConnection As SqlClient.SqlConnection) As Dictionary(Of String, String)
        Dim strSql As String
        Dim dicConfig As New Dictionary(Of String, String)

        ' There is no ORDER BY, so among rows whose keys differ only in case, which one is kept
        ' depends on the order the server returns them.
        strSql = "SELECT [Key], [Value]
FROM [Config]"

        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
            Using datDataReader As SqlClient.SqlDataReader = scCommand.ExecuteReader
                Try
                    While datDataReader.Read()
                        ' Keys are lowercased to match the reflection map; the first row seen for
                        ' a key wins.
                        If Not dicConfig.ContainsKey(datDataReader.GetString(0).ToLower()) Then dicConfig.Add(datDataReader.GetString(0).ToLower(), datDataReader.GetString(1))
                    End While
                Finally
                    datDataReader.Close()
                End Try
            End Using
        End Using

        Return dicConfig
    End Function

    Private Shared Sub SaveConfigToDatabase(scConnection As SqlClient.SqlConnection, dicConfig As Dictionary(Of String, String))
        Dim strSql As String

        ' A local temporary table exists only for this connection's session, so the bulk copy and
        ' MERGE below must run on the same connection to see it.
        strSql = "CREATE TABLE #Source ([Key] VARCHAR(50) NOT NULL, [Value] NVARCHAR(MAX) NOT NULL)"

        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
            scCommand.ExecuteNonQuery()
        End Using

        Try
            Using dtConfig As New DataTable
                Dim drConfig As DataRow

                dtConfig.Columns.Add("Key", GetType(String))
                dtConfig.Columns.Add("Value", GetType(String))

                For Each kvpSetting In dicConfig
                    drConfig = dtConfig.NewRow
                    drConfig(0) = kvpSetting.Key
                    drConfig(1) = kvpSetting.Value
                    dtConfig.Rows.Add(drConfig)
                Next

                ' Columns map by position: the DataTable's Key and Value go into the Key and Value
                ' columns of #Source.
                Using scBulkCopy As New SqlClient.SqlBulkCopy(scConnection)
                    scBulkCopy.DestinationTableName = "#Source"
                    scBulkCopy.ColumnMappings.Add(0, 0)
                    scBulkCopy.ColumnMappings.Add(1, 1)
                    scBulkCopy.WriteToServer(dtConfig)
                End Using
            End Using

            ' Existing keys are updated and new keys inserted; rows in [Config] that are not in
            ' the batch are left as they are.
            strSql = "MERGE INTO [Config] dst
USING #Source src
ON dst.[Key] = src.[Key]
WHEN MATCHED
	THEN UPDATE SET dst.[Value] = src.[Value]
WHEN NOT MATCHED BY TARGET
	THEN INSERT ([Key], [Value])
	VALUES (src.[Key], src.[Value]);"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.ExecuteNonQuery()
            End Using
        Finally
            ' Dropping in Finally frees the name #Source in the session, so a later save on the
            ' same connection can create it again even after a failed bulk copy or MERGE.
            strSql = "DROP TABLE #Source"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.ExecuteNonQuery()
            End Using
        End Try
    End Sub

    Private Shared Function LoadConfigFromWebConfig() As Dictionary(Of String, String)
        Dim dicConfig As New Dictionary(Of String, String)
        Dim csConfig As ClientSettingsSection

        ' Reads the section holding the project's application-scoped My.Settings values; a missing
        ' section gives an empty result.
        csConfig = ConfigurationManager.GetSection("applicationSettings/ChristmasOrders.My.MySettings")

        If csConfig IsNot Nothing Then
            For Each seSetting As SettingElement In csConfig.Settings
                ' Names are lowercased to match the reflection map, and ValueXml.InnerText gives
                ' the raw text of the value element, which ParseValue later converts.
                dicConfig.Add(seSetting.Name.ToLower(), seSetting.Value.ValueXml.InnerText)
            Next
        End If

        Return dicConfig
    End Function

End Class
