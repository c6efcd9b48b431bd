Imports System.Configuration
Imports System.Data.SqlClient
Imports TorreRen.Data
Imports Xunit

' ImportRemote and ImportSpotlessRemote through the receiving-service stand-in, which
' imports into RALBETO on the SQL Server stand-in (both running, sample data loaded).
Public Class RemoteImportTests

    ''' <summary>
    ''' The suffix is appended straight to ReceiverUrl, so that setting must already end where the
    ''' endpoint name begins.
    ''' </summary>
    Private ReadOnly strGeneralUrl As String = ConfigurationManager.AppSettings("ReceiverUrl") & "General"
    Private ReadOnly strSpotlessUrl As String = ConfigurationManager.AppSettings("ReceiverUrl") & "Spotless"
    Private ReadOnly strPassword As String = ConfigurationManager.AppSettings("ReceiverPassword")

    <Fact>
    Public Sub ImportRemote_ReturnsAnOrderStoredInRalbeto()
        ' ImportRemote returns the RALBETO OrderID of the stored order, which the counts below
        ' look up.
        Dim intOrderID As Integer = RALBETOImport.ImportRemote(strGeneralUrl, strPassword, NewOrder("HAM1", "PUDDING1"))

        Assert.Equal(1, CountRows("SELECT COUNT(*) FROM [Orders] WHERE [OrderID] = @OrderID", intOrderID))
        ' Two rows, one for each product code passed to NewOrder.
        Assert.Equal(2, CountRows("SELECT COUNT(*) FROM [OrdersDetails] WHERE [OrderID] = @OrderID", intOrderID))
    End Sub

    <Fact>
    Public Sub ImportRemote_WrongPassword_ThrowsAuthenticationFailure()
        ' Appending "x" gives a password that differs from the configured one and can never match
        ' it.
        Dim ex = Assert.Throws(Of RALBETOImportException)(
            Sub() RALBETOImport.ImportRemote(strGeneralUrl, strPassword & "x", NewOrder("HAM1")))

        Assert.Equal("Failed to authenticate client for remote upload.", ex.Message)
    End Sub

    <Fact>
    Public Sub ImportRemote_UnknownProduct_ThrowsProductsNotFoundWithThatItem()
        Dim soOrder As RALBETOOrder = NewOrder("HAM1", "NOSUCHCODE")

        Dim ex = Assert.Throws(Of RALBETOImportProductsNotFoundException)(
            Sub() RALBETOImport.ImportRemote(strGeneralUrl, strPassword, soOrder))

        ' NOSUCHCODE is the second item (index 1), and Assert.Same requires the exception to carry
        ' that very item object, alone.
        Assert.Same(soOrder.OrderItems(1), Assert.Single(ex.OrderItems))
    End Sub

    <Fact>
    Public Sub ImportSpotlessRemote_ReturnsAnOrderStoredInRalbeto()
        ' Each call uses a fresh payload ID so that this test never collides with payloads
        ' processed before.
        Dim intOrderID As Integer = RALBETOImport.ImportSpotlessRemote(strSpotlessUrl, strPassword, NewOrder("TURKEY1"), NewPayloadID(), "BRANCH1", "AXIS1")

        Assert.Equal(1, CountRows("SELECT COUNT(*) FROM [Orders] WHERE [OrderID] = @OrderID", intOrderID))
        Assert.Equal(1, CountRows("SELECT COUNT(*) FROM [SpotlessProcessedOrders] WHERE [OrderID] = @OrderID", intOrderID))
    End Sub

    <Fact>
    Public Sub ImportSpotlessRemote_SamePayloadTwice_ThrowsPayloadAlreadyProcessed()
        Dim strPayloadID As String = NewPayloadID()
        ' The first call must succeed so that the second one, with the same payload ID, can be
        ' refused.
        RALBETOImport.ImportSpotlessRemote(strSpotlessUrl, strPassword, NewOrder("HAM1"), strPayloadID, "BRANCH1", "AXIS1")

        Dim ex = Assert.Throws(Of RALBETOImportException)(
            Sub() RALBETOImport.ImportSpotlessRemote(strSpotlessUrl, strPassword, NewOrder("HAM1"), strPayloadID, "BRANCH1", "AXIS1"))

        Assert.Equal("Payload has already been processed.", ex.Message)
    End Sub

    ''' <summary>An order of sample company 1 with one line per product code.</summary>
    Private Shared Function NewOrder(ParamArray astrCodes As String()) As RALBETOOrder
        Dim soOrder As New RALBETOOrder With {.CustomerID = 1, .OrderDate = DateTime.Now, .DespatchDate = DateTime.Today.AddDays(1),
                                              .OrderNumber = "REMOTE-TEST", .OrderNote = "remote import test", .Active = True}
        For i As Integer = 0 To astrCodes.Length - 1
            soOrder.OrderItems.Add(New RALBETOOrderItem With {.ProductCode = astrCodes(i), .ItemType = "EA", .Qty = 2, .SpotlessLineNum = i + 1})
        Next
        Return soOrder
    End Function

    Private Shared Function NewPayloadID() As String
        ' "TEST-" followed by a GUID's 32 hex digits gives an ID that differs on every call.
        Return "TEST-" & Guid.NewGuid().ToString("N")
    End Function

    Private Shared Function CountRows(strSql As String, intOrderID As Integer) As Integer
        ' Rows are counted through the configured "RALBETO" connection string, not through the
        ' receiving service.
        Using scRalbeto As New SqlConnection(ConfigurationManager.ConnectionStrings("RALBETO").ConnectionString)
            scRalbeto.Open()
            Using cmd As New SqlCommand(strSql, scRalbeto)
                cmd.Parameters.AddWithValue("@OrderID", intOrderID)
                Return Convert.ToInt32(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

End Class
