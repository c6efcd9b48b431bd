Imports System.Data.SqlClient
Imports TorreRen.Data
Imports Xunit

''' <summary>
''' Sharing the "Database" collection makes xUnit run these tests one at a time, never in parallel
''' with the other database tests.
''' </summary>
<Collection("Database")>
Public Class ImportTests

    <Fact>
    Public Sub Import_StoresHeaderDeliveryAndLines_PricingUnpricedLines()
        ' Company 1 has a price exception of 8.50 on the pudding.
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("HAM1", 2D, 12D), Item("PUDDING1", 1D))
        Dim intOrderID As Integer

        ' Import takes two open connections, one to RALBETO and one to IXRORIO.
        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            intOrderID = RALBETOImport.Import(scR, scX, soOrder)
        End Using

        ' Import also writes the new ID back into soOrder.OrderID.
        Assert.Equal(intOrderID, soOrder.OrderID)
        Dim drHeader As DataRow = Query(RalbetoConnectionString, "SELECT [CompanyID], [EmployeeID], [OrderNo], [OrderInactive], [OrderAccountID] FROM [Orders] WHERE [OrderID] = @OrderID", New SqlParameter("@OrderID", intOrderID)).Rows(0)
        Assert.Equal(1, CInt(drHeader("CompanyID")))
        Assert.Equal(1, CInt(drHeader("EmployeeID")))
        Assert.Equal(soOrder.OrderNumber, CStr(drHeader("OrderNo")))
        Assert.False(CBool(drHeader("OrderInactive")))
        Assert.Equal("INV" & intOrderID, CStr(drHeader("OrderAccountID")))
        Assert.Equal("jo@example.com", CStr(Query(RalbetoConnectionString, "SELECT [Email] FROM [OrdersDelivery] WHERE [OrderID] = @OrderID", New SqlParameter("@OrderID", intOrderID)).Rows(0)("Email")))
        Dim dicLines As Dictionary(Of Integer, DataRow) = Lines(intOrderID)
        Assert.Equal(2, dicLines.Count)
        Assert.Equal(2D, CDec(dicLines(HamID)("ItemQuantity")))
        ' The ham was given a price of 12, which is stored unchanged.
        Assert.Equal(12D, CDec(dicLines(HamID)("ItemUnitPrice")))
        ' The pudding was given no price (Item defaults to 0), and Import filled in company 1's
        ' 8.50.
        Assert.Equal(8.5D, CDec(dicLines(PuddingID)("ItemUnitPrice")))
    End Sub

    <Fact>
    Public Sub Import_UnderCallersTransaction_RolledBackLeavesNothing()
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("TURKEY1", 1D, 25D))

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            ' Each connection gets its own transaction, and Import's overload takes both.
            Using stR As SqlTransaction = scR.BeginTransaction(), stX As SqlTransaction = scX.BeginTransaction()
                Assert.True(RALBETOImport.Import(scR, stR, scX, stX, soOrder) > 0)
                stX.Rollback()
                ' Rolling back both transactions after a successful Import must undo everything it
                ' wrote.
                stR.Rollback()
            End Using
        End Using

        ' The order number is a fresh GUID, so any stored row would have to come from this test.
        Assert.Equal(0, CountOrders(soOrder.OrderNumber))
    End Sub

    <Fact>
    Public Sub Import_InactiveProduct_FoundUnlessIgnored()
        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            ' With the last argument True, PRAWNS1 counts as missing and Import throws; with
            ' False, the same code is found and an order is stored.
            Assert.Throws(Of RALBETOImportProductsNotFoundException)(Function() RALBETOImport.Import(scR, scX, NewOrder(1, Item("PRAWNS1", 1D, 30D)), True))
            Assert.True(RALBETOImport.Import(scR, scX, NewOrder(1, Item("PRAWNS1", 1D, 30D)), False) > 0)
        End Using
    End Sub

    <Fact>
    Public Sub Import_UnknownCustomer_ThrowsCustomerNotFound_StoresNothing()
        ' Customer 999 is absent from the sample data.
        Dim soOrder As RALBETOOrder = NewOrder(999, Item("HAM1", 1D, 12D))

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            Assert.Throws(Of RALBETOImportCustomerNotFoundException)(Function() RALBETOImport.Import(scR, scX, soOrder))
        End Using

        ' The customer check fails before anything is stored, so no header exists under this order
        ' number.
        Assert.Equal(0, CountOrders(soOrder.OrderNumber))
    End Sub

    <Fact>
    Public Sub Import_UnknownProduct_ThrowsProductsNotFoundWithTheItem()
        Dim soMissing As RALBETOOrderItem = Item("NOSUCH", 1D, 1D)
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("HAM1", 1D, 12D), soMissing)

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            Dim ex = Assert.Throws(Of RALBETOImportProductsNotFoundException)(Function() RALBETOImport.Import(scR, scX, soOrder))
            ' The exception lists only the missing item, not the ham line that was found.
            Assert.Equal(New List(Of RALBETOOrderItem) From {soMissing}, ex.OrderItems)
        End Using

        ' A missing product stops the whole order, so even the valid ham line is not stored.
        Assert.Equal(0, CountOrders(soOrder.OrderNumber))
    End Sub

    <Fact>
    Public Sub ImportIgnoreMissing_StoresTheRest_ReturnsFailedItems()
        Dim soMissing As RALBETOOrderItem = Item("NOSUCH", 1D, 1D)
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("HAM1", 1D, 12D), soMissing)
        Dim irResult As RALBETOImport.ImportResult

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            ' ImportIgnoreMissing stores whatever it can and reports the rest in its result,
            ' instead of throwing.
            irResult = RALBETOImport.ImportIgnoreMissing(scR, scX, soOrder)
        End Using

        Assert.Equal(New List(Of RALBETOOrderItem) From {soMissing}, irResult.FailedItems)
        ' Only the ham line was stored, under the OrderID the result returns.
        Assert.Equal({HamID}, Lines(irResult.OrderID).Keys.ToArray())
    End Sub

End Class
