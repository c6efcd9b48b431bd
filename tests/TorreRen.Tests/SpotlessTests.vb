Imports System.Data.SqlClient
Imports TorreRen.Data
Imports Xunit

<Collection("Database")>
Public Class SpotlessTests

    <Fact>
    Public Sub ImportSpotless_MapsUnits_RecordsPayload_RefusesItTwice()
        ' A fresh payload ID means only the second call in this test can collide with it.
        Dim strPayloadID As String = Guid.NewGuid().ToString("N")
        Dim soOrder As RALBETOOrder = NewOrder(1, Item("HAM1", 2D, 12D, "KG"), Item("PUDDING1", 1D, 9D, "EA"))
        soOrder.OrderItems(0).SpotlessLineNum = 1
        soOrder.OrderItems(1).SpotlessLineNum = 2
        Dim intOrderID As Integer

        Using scR As SqlConnection = Open(RalbetoConnectionString), scX As SqlConnection = Open(IxrorioConnectionString)
            intOrderID = RALBETOImport.ImportSpotless(scR, scX, soOrder, strPayloadID, "BR1", "AXIS1")
            ' The same payload ID with a different order is refused, which shows the duplicate
            ' check keys on the payload.
            Assert.Throws(Of RALBETOImportPayloadAlreadyProcessedException)(Function() RALBETOImport.ImportSpotless(scR, scX, NewOrder(1, Item("HAM1", 1D, 12D)), strPayloadID, "BR1", "AXIS1"))
        End Using

        ' Lines returns the order's rows keyed by ProductID.
        Dim dicLines As Dictionary(Of Integer, DataRow) = Lines(intOrderID)
        Assert.Equal("KILO", CStr(dicLines(HamID)("OrderItemType")))
        Assert.Equal("EACH", CStr(dicLines(PuddingID)("OrderItemType")))
        Dim drProcessed As DataRow = Query(RalbetoConnectionString, "SELECT [OrderID], [BuyerOrderID], [SpotlessBranchID], [MincomAxis] FROM [SpotlessProcessedOrders] WHERE [PayloadID] = @PayloadID", New SqlParameter("@PayloadID", strPayloadID)).Rows(0)
        Assert.Equal(intOrderID, CInt(drProcessed("OrderID")))
        Assert.Equal(soOrder.OrderNumber, CStr(drProcessed("BuyerOrderID")))
        Assert.Equal("AXIS1", CStr(drProcessed("MincomAxis")))
        Dim dtItems As DataTable = Query(RalbetoConnectionString, "SELECT [ProductID], [LineNumber] FROM [SpotlessProcessedOrdersItems] WHERE [OrderID] = @OrderID ORDER BY [ProductID]", New SqlParameter("@OrderID", intOrderID))
        ' Rows are ordered by ProductID and joined as "id:line" strings, so the expected array
        ' assumes HamID sorts below PuddingID.
        Assert.Equal({HamID & ":1", PuddingID & ":2"}, dtItems.Rows.Cast(Of DataRow).Select(Function(dr) dr("ProductID") & ":" & dr("LineNumber")).ToArray())
    End Sub

End Class
