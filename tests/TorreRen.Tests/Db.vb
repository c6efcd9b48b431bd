Imports System.Data.SqlClient
Imports TorreRen.Data

''' <summary>
''' The database tests expect the SQL stand-in on 127.0.0.1:14330 (or the port in SQL_STUB_PORT,
''' as for stubs/SqlServer/service.sh) with 001_TorreRen/sql's four scripts loaded. Each test makes its own orders under a fresh order number, so no test relies
''' on another. They share one collection, so they run one after the other.
''' </summary>
Friend Module Db

    Private ReadOnly s_strPort As String = If(Environment.GetEnvironmentVariable("SQL_STUB_PORT"), "14330")
    Friend ReadOnly RalbetoConnectionString As String = "Data Source=tcp:127.0.0.1," & s_strPort & ";Initial Catalog=RALBETO;User ID=sa;Password=sa;Encrypt=False"
    Friend ReadOnly IxrorioConnectionString As String = "Data Source=tcp:127.0.0.1," & s_strPort & ";Initial Catalog=IXRORIO;User ID=sa;Password=sa;Encrypt=False"

    ' Sample products (RALBETO ProductID by code).
    Friend Const HamID As Integer = 101
    Friend Const TurkeyID As Integer = 102
    Friend Const PuddingID As Integer = 103
    Friend Const DepositID As Integer = 104

    Friend Function Open(strConnectionString As String) As SqlConnection
        Dim scConnection As New SqlConnection(strConnectionString)
        scConnection.Open()
        Return scConnection
    End Function

    Friend Function NewOrder(intCustomerID As Integer, ParamArray aItems() As RALBETOOrderItem) As RALBETOOrder
        Dim soOrder As New RALBETOOrder With {
            .CustomerID = intCustomerID, .Active = True, .OrderDate = New Date(2024, 12, 1), .DespatchDate = New Date(2024, 12, 23),
            .OrderNumber = Guid.NewGuid().ToString("N"), .OrderNote = "Test order", .OrderSource = "Tests", .OrderCreationSource = "TorreRen.Tests",
            .DeliveryDetails = New RALBETOOrderDelivery With {.Email = "jo@example.com", .FirstName = "Jo", .LastName = "Citizen", .City = "Hobart"}}
        soOrder.OrderItems.AddRange(aItems)
        Return soOrder
    End Function

    Friend Function Item(strProductCode As String, decQty As Decimal, Optional decPrice As Decimal = 0D, Optional strItemType As String = "EACH") As RALBETOOrderItem
        Return New RALBETOOrderItem With {.ProductCode = strProductCode, .Qty = decQty, .Price = decPrice, .ItemType = strItemType}
    End Function

    ' The stored lines of an order by ProductID, with ItemQuantity, ItemUnitPrice, OrderItemType
    ' and OrderItemNote.
    Friend Function Lines(intOrderID As Integer) As Dictionary(Of Integer, DataRow)
        Dim dicLines As New Dictionary(Of Integer, DataRow)
        For Each drLine As DataRow In Query(RalbetoConnectionString, "SELECT [ProductID], [ItemQuantity], [ItemUnitPrice], [OrderItemType], [OrderItemNote] FROM [OrdersDetails] WHERE [OrderID] = @OrderID", New SqlParameter("@OrderID", intOrderID)).Rows
            dicLines.Add(CInt(drLine("ProductID")), drLine)
        Next
        Return dicLines
    End Function

    Friend Function Query(strConnectionString As String, strSql As String, ParamArray aspParams() As SqlParameter) As DataTable
        Using scConnection As SqlConnection = Open(strConnectionString), cmd As New SqlCommand(strSql, scConnection), da As New SqlDataAdapter(cmd)
            cmd.Parameters.AddRange(aspParams)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        End Using
    End Function

    Friend Function CountOrders(strOrderNumber As String) As Integer
        Return Query(RalbetoConnectionString, "SELECT [OrderID] FROM [Orders] WHERE [OrderNo] = @OrderNo", New SqlParameter("@OrderNo", strOrderNumber)).Rows.Count
    End Function

End Module
