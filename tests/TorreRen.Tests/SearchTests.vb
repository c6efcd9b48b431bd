Imports System.Data.SqlClient
Imports TorreRen.Data
Imports Xunit

<Collection("Database")>
Public Class SearchTests

    <Fact>
    Public Sub SearchOrders_FindsByNoteAndCustomer_LoadsTheWholeOrder()
        ' "Note 100% " is ten characters, so Substring(10) leaves only the GUID. That GUID makes
        ' the note unique to this run, and the literal % is what the search has to match.
        Dim strNote As String = "Note 100% " & Guid.NewGuid().ToString("N")
        Dim soOrder As RALBETOOrder = NewOrder(2, Item("TURKEY1", 1D, 25D))
        soOrder.OrderNote = strNote
        soOrder.SalesRepID = 1
        Dim lstFound As List(Of RALBETOOrder)

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            RALBETOImport.Import(scR, scX, soOrder)
            ' The three filters are given together, and the note text is searched as "100% " plus
            ' the GUID.
            lstFound = RALBETOImport.SearchOrders(scR, Nothing, dtOrderedDate:=soOrder.OrderDate, intCustomerID:=2, strOrderNotes:="100% " & strNote.Substring(10))
            ' If _ in the search text were taken as a one-character wildcard, "100_ " would match
            ' the stored "100% ". The empty result asserts that it does not.
            Assert.Empty(RALBETOImport.SearchOrders(scR, Nothing, strOrderNotes:="100_ " & strNote.Substring(10)))
        End Using

        ' Assert.Single fails unless exactly one order matched. The checks after it show that the
        ' found order comes back with its delivery details and items loaded.
        Dim soFound As RALBETOOrder = Assert.Single(lstFound)
        Assert.Equal(soOrder.OrderID, soFound.OrderID)
        Assert.Equal(strNote, soFound.OrderNote)
        Assert.Equal(soOrder.DespatchDate, soFound.DespatchDate)
        Assert.Equal(1, soFound.SalesRepID)
        Assert.True(soFound.Active)
        Assert.Equal(soOrder.DeliveryDetails, soFound.DeliveryDetails)
        Dim soItem As RALBETOOrderItem = Assert.Single(soFound.OrderItems)
        Assert.Equal(TurkeyID, soItem.ProductID)
        Assert.Equal(25D, soItem.Price)
    End Sub

    <Fact>
    Public Sub PopulateProductIDs_ResolvesCodes_ReportsItemsWithoutCode()
        ' This item carries no product code at all.
        Dim soNoCode As New RALBETOOrderItem With {.Qty = 1D}
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("TURKEY1", 1D), Item("NOSUCH", 1D), soNoCode)
        Dim irResult As RALBETOImport.ImportResult

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            ' With the last argument False, an order that has an item without a code throws. With
            ' True, the same kind of order returns a result instead.
            Assert.Throws(Of RALBETOImportProductsNotFoundException)(Function() RALBETOImport.PopulateProductIDs(scR, Nothing, scX, Nothing, NewOrder(1, New RALBETOOrderItem), False))
            irResult = RALBETOImport.PopulateProductIDs(scR, Nothing, scX, Nothing, soOrder, True)
        End Using

        ' Only the item with no code is reported. "NOSUCH" has a code that simply does not
        ' resolve, yet it also ends with ProductID -1.
        Assert.Equal(New List(Of RALBETOOrderItem) From {soNoCode}, irResult.FailedItems)
        Assert.Equal({TurkeyID, -1, -1}, soOrder.OrderItems.Select(Function(i) i.ProductID).ToArray())
        ' Resolving codes stores no order under this number.
        Assert.Equal(0, CountOrders(soOrder.OrderNumber))
    End Sub

End Class
