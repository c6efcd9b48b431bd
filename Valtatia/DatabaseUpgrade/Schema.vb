Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Xml.Linq

Namespace DatabaseUpgrade

    ''' <summary>
    ''' Loads the wanted schema from XML, reads the live one, and writes the T-SQL that brings the
    ''' live database up to the wanted one. It only adds: missing tables are created and missing
    ''' columns added; nothing is dropped or altered.
    ''' </summary>
    ''' <remarks>
    ''' The XML:
    ''' <code>
    ''' &lt;Database&gt;
    '''   &lt;Table Name="Product"&gt;
    '''     &lt;Column Name="ID" Type="int" Identity="true" PrimaryKey="true" /&gt;
    '''     &lt;Column Name="Name" Type="nvarchar" Length="200" /&gt;
    '''     &lt;Column Name="Notes" Type="nvarchar" Length="max" Nullable="true" /&gt;
    '''     &lt;Column Name="Price" Type="decimal" Precision="18" Scale="2" /&gt;
    '''     &lt;Column Name="Key" Type="uniqueidentifier" Default="newid()" /&gt;
    '''   &lt;/Table&gt;
    ''' &lt;/Database&gt;
    ''' </code>
    ''' Columns are NOT NULL unless Nullable="true". The primary key is made of the columns marked
    ''' PrimaryKey="true", in their order.
    ''' </remarks>
    Public NotInheritable Class Schema

        Private Sub New()
        End Sub

        Public Shared Function LoadSchema(sSchema As Stream) As Database
            Dim dbSchema As New Database

            For Each xeTable In XDocument.Load(sSchema).Root.Elements("Table")
                Dim tTable As New Table With {.Name = CStr(xeTable.Attribute("Name"))}

                For Each xeColumn In xeTable.Elements("Column")
                    Dim strLength As String = CStr(xeColumn.Attribute("Length"))

                    tTable.Columns.Add(New Column With {
                        .Name = CStr(xeColumn.Attribute("Name")),
                        .DataType = CStr(xeColumn.Attribute("Type")).ToLowerInvariant(),
                        .Length = If(strLength Is Nothing, Nothing, If(strLength.ToLowerInvariant() = "max", -1, New Integer?(Integer.Parse(strLength)))),
                        .Precision = CType(xeColumn.Attribute("Precision"), Integer?),
                        .Scale = CType(xeColumn.Attribute("Scale"), Integer?),
                        .Nullable = If(CType(xeColumn.Attribute("Nullable"), Boolean?), False),
                        .Identity = If(CType(xeColumn.Attribute("Identity"), Boolean?), False),
                        .DefaultValue = CStr(xeColumn.Attribute("Default")),
                        .PrimaryKey = If(CType(xeColumn.Attribute("PrimaryKey"), Boolean?), False)})
                Next

                dbSchema.Tables.Add(tTable)
            Next

            Return dbSchema
        End Function

        ''' <summary>
        ''' Reads, from INFORMATION_SCHEMA, those tables of the target that the database has, with
        ''' all their columns. Identity and primary key are not read: the upgrade never needs them
        ''' for an existing table.
        ''' </summary>
        Public Shared Function GetDatabaseSchema(scConnection As SqlConnection, stTransaction As SqlTransaction, dbTarget As Database) As Database
            Dim dbCurrent As New Database

            For Each tTarget In dbTarget.Tables
                Dim strSQL As String = "SELECT [TABLE_NAME] FROM [INFORMATION_SCHEMA].[TABLES] WHERE [TABLE_TYPE] = 'BASE TABLE' AND [TABLE_NAME] = @TableName"
                Dim objName As Object

                Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                    cmd.Parameters.Add("@TableName", SqlDbType.NVarChar, 128).Value = tTarget.Name
                    objName = cmd.ExecuteScalar()
                End Using
                If objName Is Nothing OrElse objName Is DBNull.Value Then Continue For

                Dim tTable As New Table With {.Name = CStr(objName)}

                strSQL = "SELECT [COLUMN_NAME], [DATA_TYPE], [CHARACTER_MAXIMUM_LENGTH], [NUMERIC_PRECISION], [NUMERIC_SCALE], [IS_NULLABLE], [COLUMN_DEFAULT] FROM [INFORMATION_SCHEMA].[COLUMNS] WHERE [TABLE_NAME] = @TableName ORDER BY [ORDINAL_POSITION]"
                Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                    cmd.Parameters.Add("@TableName", SqlDbType.NVarChar, 128).Value = tTable.Name
                    Using drReader = cmd.ExecuteReader()
                        While drReader.Read()
                            tTable.Columns.Add(New Column With {
                                .Name = CStr(drReader("COLUMN_NAME")),
                                .DataType = CStr(drReader("DATA_TYPE")).ToLowerInvariant(),
                                .Length = If(drReader.IsDBNull(2), Nothing, New Integer?(Convert.ToInt32(drReader(2)))),
                                .Precision = If(drReader.IsDBNull(3), Nothing, New Integer?(Convert.ToInt32(drReader(3)))),
                                .Scale = If(drReader.IsDBNull(4), Nothing, New Integer?(Convert.ToInt32(drReader(4)))),
                                .Nullable = String.Equals(CStr(drReader("IS_NULLABLE")), "YES", StringComparison.OrdinalIgnoreCase),
                                .DefaultValue = If(drReader.IsDBNull(6), Nothing, CStr(drReader(6)))})
                        End While
                    End Using
                End Using

                dbCurrent.Tables.Add(tTable)
            Next

            Return dbCurrent
        End Function

        ''' <summary>
        ''' One script per statement: CREATE TABLE for each table of the target that current lacks,
        ''' then ALTER TABLE … ADD for each column it lacks in a table it has. Added columns are
        ''' NULL, since the table may already hold rows. No constraint is dropped, so
        ''' droppedConstraints is left as it is.
        ''' </summary>
        Public Shared Function GenerateUpgradeScripts(dbCurrent As Database, dbTarget As Database, lstDroppedConstraints As List(Of String)) As List(Of String)
            Dim lstScripts As New List(Of String)

            For Each tTarget In dbTarget.Tables
                Dim tCurrent As Table = dbCurrent.FindTable(tTarget.Name)

                If tCurrent Is Nothing Then
                    lstScripts.Add(CreateTableScript(tTarget))
                Else
                    For Each cTarget In tTarget.Columns
                        If tCurrent.FindColumn(cTarget.Name) Is Nothing Then
                            lstScripts.Add("ALTER TABLE [" & tTarget.Name & "] ADD [" & cTarget.Name & "] " & cTarget.TypeDefinition() & " NULL" & DefaultClause(cTarget) & ";")
                        End If
                    Next
                End If
            Next

            Return lstScripts
        End Function

        Private Shared Function CreateTableScript(tTable As Table) As String
            Dim sbScript As New StringBuilder
            Dim lstKey As New List(Of String)

            sbScript.Append("CREATE TABLE [").Append(tTable.Name).Append("] (")
            For i = 0 To tTable.Columns.Count - 1
                Dim cColumn As Column = tTable.Columns(i)

                If i > 0 Then sbScript.Append(",")
                sbScript.AppendLine().Append("    [").Append(cColumn.Name).Append("] ").Append(cColumn.TypeDefinition())
                If cColumn.Identity Then sbScript.Append(" IDENTITY(1,1)")
                sbScript.Append(If(cColumn.Nullable, " NULL", " NOT NULL")).Append(DefaultClause(cColumn))
                If cColumn.PrimaryKey Then lstKey.Add("[" & cColumn.Name & "]")
            Next
            If lstKey.Count > 0 Then
                sbScript.Append(",").AppendLine().Append("    CONSTRAINT [PK_").Append(tTable.Name).Append("] PRIMARY KEY (").Append(String.Join(", ", lstKey)).Append(")")
            End If
            sbScript.AppendLine().Append(");")

            Return sbScript.ToString()
        End Function

        Private Shared Function DefaultClause(cColumn As Column) As String
            Return If(String.IsNullOrEmpty(cColumn.DefaultValue), String.Empty, " DEFAULT (" & cColumn.DefaultValue & ")")
        End Function

    End Class

End Namespace
