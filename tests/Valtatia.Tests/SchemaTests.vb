Imports System.IO
Imports System.Text
Imports Valtatia.DatabaseUpgrade
Imports Xunit

Public Class SchemaTests

    Private Const TARGET As String = "<Database>
  <Table Name=""PaymentType"">
    <Column Name=""ID"" Type=""uniqueidentifier"" Default=""newid()"" PrimaryKey=""true"" />
    <Column Name=""Name"" Type=""nvarchar"" Length=""100"" />
    <Column Name=""Enabled"" Type=""bit"" Nullable=""true"" />
  </Table>
  <Table Name=""Product"">
    <Column Name=""ID"" Type=""int"" Identity=""true"" PrimaryKey=""true"" />
    <Column Name=""Notes"" Type=""nvarchar"" Length=""max"" Nullable=""true"" />
    <Column Name=""Price"" Type=""decimal"" Precision=""18"" Scale=""2"" />
  </Table>
</Database>"

    Private Shared Function Load(strXml As String) As Database
        Using msXml As New MemoryStream(Encoding.UTF8.GetBytes(strXml))
            Return Schema.LoadSchema(msXml)
        End Using
    End Function

    <Fact>
    Public Sub MissingTable_IsCreatedWithKeyIdentityAndDefault()
        Dim lstScripts = Schema.GenerateUpgradeScripts(Load("<Database />"), Load(TARGET), New List(Of String))

        Assert.Equal(2, lstScripts.Count)
        Assert.Contains("CREATE TABLE [PaymentType]", lstScripts(0))
        Assert.Contains("[ID] uniqueidentifier NOT NULL DEFAULT (newid())", lstScripts(0))
        Assert.Contains("[Enabled] bit NULL", lstScripts(0))
        Assert.Contains("CONSTRAINT [PK_PaymentType] PRIMARY KEY ([ID])", lstScripts(0))
        Assert.Contains("[ID] int IDENTITY(1,1) NOT NULL", lstScripts(1))
        Assert.Contains("[Notes] nvarchar(max) NULL", lstScripts(1))
        Assert.Contains("[Price] decimal(18, 2) NOT NULL", lstScripts(1))
    End Sub

    <Fact>
    Public Sub MissingColumn_IsAddedAsNullable_AndNothingElseChanges()
        Dim dbCurrent = Load("<Database>
  <Table Name=""paymenttype""><Column Name=""ID"" Type=""uniqueidentifier"" /><Column Name=""NAME"" Type=""nvarchar"" Length=""100"" /><Column Name=""Enabled"" Type=""bit"" /></Table>
  <Table Name=""Product""><Column Name=""ID"" Type=""int"" /><Column Name=""Notes"" Type=""nvarchar"" Length=""max"" /></Table>
</Database>")

        Dim lstScripts = Schema.GenerateUpgradeScripts(dbCurrent, Load(TARGET), New List(Of String))

        Assert.Equal({"ALTER TABLE [Product] ADD [Price] decimal(18, 2) NULL;"}, lstScripts)
    End Sub

    <Fact>
    Public Sub ShopSchema_OnAnEmptyDatabase_CreatesEveryTable()
        Dim dbShop As Database
        Using fsXml = File.OpenRead(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DatabaseSchema.xml"))
            dbShop = Schema.LoadSchema(fsXml)
        End Using

        Dim lstScripts = Schema.GenerateUpgradeScripts(New Database, dbShop, New List(Of String))

        Assert.Equal(10, lstScripts.Count)
        Assert.Contains(lstScripts, Function(s) s.Contains("CREATE TABLE [OrderHeader]") AndAlso s.Contains("[OrderNo] int IDENTITY(1,1) NOT NULL"))
        Assert.Contains(lstScripts, Function(s) s.Contains("CREATE TABLE [UserAccounts]") AndAlso s.Contains("[PasswordHash] binary(20) NULL"))
    End Sub

End Class
