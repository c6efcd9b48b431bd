Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' The shared "Database" collection keeps these tests from running in parallel with other classes
''' in that collection, since all of them use the same two databases.
''' </summary>
<Collection("Database")>
Public Class PricingTests

    <Fact>
    Public Sub PriceItem_ListLevelSpecialExceptionAndRebate()
        ' The Ixrorio connection goes to the pricing object first. Using disposes in reverse
        ' order: spPricing first, then scX, then scR.
        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString),
              spPricing As New RALBETOPricing(scX, scR)
            ' One instant is used for all four prices, so every lookup is made against the same
            ' date.
            Dim dtNow As Date = Date.Now
            ' Company 1: list price, and its 8.50 exception on the pudding.
            Assert.Equal(12.5D, spPricing.PriceItem(1, HamID, dtNow))
            Assert.Equal(8.5D, spPricing.PriceItem(1, PuddingID, dtNow))
            ' Company 2: PriceLvl2 (11.00) and the turkey special (20.00), each less its 10% rebate.
            Assert.Equal(9.9D, spPricing.PriceItem(2, HamID, dtNow))
            Assert.Equal(18D, spPricing.PriceItem(2, TurkeyID, dtNow))
        End Using
    End Sub

    <Fact>
    Public Sub Lookups_ProductCodeProductIDAndCompany()
        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString),
              spPricing As New RALBETOPricing(scX, scR)
            Assert.Equal(TurkeyID, spPricing.TransformRalbetoProductCodeToProductID("TURKEY1"))
            ' An unknown code yields -1 rather than an exception.
            Assert.Equal(-1, spPricing.TransformRalbetoProductCodeToProductID("NOSUCH"))
            Assert.True(spPricing.IxrorioRalbetoProductIDExists(PuddingID))
            Assert.False(spPricing.IxrorioRalbetoProductIDExists(999))
            Assert.True(spPricing.RalbetoCompanyExists(2))
            Assert.False(spPricing.RalbetoCompanyExists(999))
        End Using
    End Sub

End Class
