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

    ''' <summary>
    ''' Wraps the XML text in a UTF-8 stream for LoadSchema and disposes the stream once the schema
    ''' is built.
    ''' </summary>
    Private Shared Function Load(strXml As String) As Database
        Using msXml As New MemoryStream(Encoding.UTF8.GetBytes(strXml))
            Return Schema.LoadSchema(msXml)
        End Using
    End Function

    <Fact>
    Public Sub MissingColumn_IsAddedAsNullable_AndNothingElseChanges()
        ' The current schema differs from TARGET in name case (paymenttype, NAME), in Default,
        ' PrimaryKey, Identity and Nullable, and by lacking Product.Price.
        Dim dbCurrent = Load("<Database>
  <Table Name=""paymenttype""><Column Name=""ID"" Type=""uniqueidentifier"" /><Column Name=""NAME"" Type=""nvarchar"" Length=""100"" /><Column Name=""Enabled"" Type=""bit"" /></Table>
  <Table Name=""Product""><Column Name=""ID"" Type=""int"" /><Column Name=""Notes"" Type=""nvarchar"" Length=""max"" /></Table>
</Database>")

        Dim lstScripts = Schema.GenerateUpgradeScripts(dbCurrent, Load(TARGET), New List(Of String))

        ' Exactly one script is expected, so case and those attribute differences produce no
        ' change. The missing column is added as NULL even though TARGET does not mark Price
        ' nullable, with its type written as decimal(18, 2).
        Assert.Equal({"ALTER TABLE [Product] ADD [Price] decimal(18, 2) NULL;"}, lstScripts)
    End Sub

End Class
