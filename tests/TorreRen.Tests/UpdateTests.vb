Imports System.Data.SqlClient
Imports TorreRen.Data
Imports Xunit

<Collection("Database")>
Public Class UpdateTests

    ' Stores ham and turkey, then sends the order again with a new ham quantity, price and note,
    ' the turkey gone, a pudding added and a new delivery city.
    Private Shared Function Changed(intOrderID As Integer, strOrderNumber As String, ParamArray aExtra() As RALBETOOrderItem) As RALBETOOrder
        ' Both built orders use company 1. Quantity 3, price 11 and the note are the new ham
        ' values the tests check.
        Dim soChanged As RALBETOOrder = NewOrder(1, Item("HAM1", 3D, 11D), Item("PUDDING1", 1D, 9D))
        soChanged.OrderItems(0).ItemNotes = "Sliced"
        soChanged.DeliveryDetails.City = "Launceston"
        ' Extra items go after ham and pudding, so each test can add its own line.
        soChanged.OrderItems.AddRange(aExtra)
        ' Copying the stored OrderID and OrderNumber is what makes Update act on the existing
        ' order rather than a new one.
        soChanged.OrderID = intOrderID
        soChanged.OrderNumber = strOrderNumber
        Return soChanged
    End Function

    <Fact>
    Public Sub Update_RewritesChangedLines_KeepsAStoredPriceSentAsUnset_DeletesDroppedAndAddsNew()
        ' The stored deposit line has price 5.00, which the update must keep.
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("HAM1", 1D, 12D), Item("TURKEY1", 1D, 25D), Item("DEPOSIT", 1D, 5D))

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            RALBETOImport.Import(scR, scX, soOrder)
            RALBETOImport.Update(scR, scX, Changed(soOrder.OrderID, soOrder.OrderNumber, Item("DEPOSIT", 2D, 0.004D)))
        End Using

        Dim dicLines As Dictionary(Of Integer, DataRow) = Lines(soOrder.OrderID)
        ' Turkey is absent from the keys, so a line dropped from the resent order is deleted;
        ' pudding is present as a new line.
        Assert.Equal({HamID, PuddingID, DepositID}, dicLines.Keys.OrderBy(Function(i) i).ToArray())
        Assert.Equal({2D, 5D}, {CDec(dicLines(DepositID)("ItemQuantity")), CDec(dicLines(DepositID)("ItemUnitPrice"))})
        Assert.Equal(3D, CDec(dicLines(HamID)("ItemQuantity")))
        Assert.Equal(11D, CDec(dicLines(HamID)("ItemUnitPrice")))
        Assert.Equal("Sliced", CStr(dicLines(HamID)("OrderItemNote")))
        ' The delivery city change must reach OrdersDelivery, not only the item rows.
        Assert.Equal("Launceston", CStr(Query(RalbetoConnectionString, "SELECT [City] FROM [OrdersDelivery] WHERE [OrderID] = @OrderID", New SqlParameter("@OrderID", soOrder.OrderID)).Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub UpdateIgnoreMissing_UpdatesTheRest_ReturnsFailedItems()
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("HAM1", 1D, 12D))
        Dim soMissing As RALBETOOrderItem = Item("NOSUCH", 1D, 1D)
        Dim irResult As RALBETOImport.ImportResult

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            RALBETOImport.Import(scR, scX, soOrder)
            ' The unresolved "NOSUCH" item does not stop the update. It comes back in FailedItems,
            ' and the ham line is still rewritten to quantity 3.
            irResult = RALBETOImport.UpdateIgnoreMissing(scR, scX, Changed(soOrder.OrderID, soOrder.OrderNumber, soMissing))
        End Using

        Assert.Equal(soOrder.OrderID, irResult.OrderID)
        Assert.Equal(New List(Of RALBETOOrderItem) From {soMissing}, irResult.FailedItems)
        Assert.Equal(3D, CDec(Lines(soOrder.OrderID)(HamID)("ItemQuantity")))
    End Sub

End Class
