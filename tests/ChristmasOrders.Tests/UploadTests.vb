Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' Paid orders go into RALBETO (the SQL stand-in's RALBETO database, with its sample data) through
''' TorreRen.RALBETOImport, started by /Sync.ashx, api/sync/uploadOrders and PendingOrders "Upload now" (tested with the admin pages).
''' Each test makes its own orders (rows in the shop's tables, under a unique first name) and looks only
''' at those, since every batch uploads every paid order in the database.
''' </summary>
Public Class UploadTests
    ''' <summary>
    ''' Open() swaps this in for the exact text "Initial Catalog=ChristmasOrders" in the site's
    ''' connection string, so that text must appear there for the RALBETO queries to reach RALBETO
    ''' instead of the shop database.
    ''' </summary>
    Private Const Ralbeto As String = "Initial Catalog=RALBETO"

    <Fact>
    Public Sub SyncAshx_UploadsAPaidOrder()
        ' The unique, upper-cased name keeps this order apart from the other orders that the same
        ' batch uploads, and it is also the name that appears in the uploaded OrderNo and delivery
        ' fields.
        Dim name = UniqueName().ToUpperInvariant()
        ' The order has a deposit of 20 and one line of 2 kilos of ham.
        Dim id = NewPaidOrder(name, 20D, Line(Ham, 2D, "KILO"))

        Dim s As New Site()
        s.Get("/Sync.ashx")

        Assert.Equal(200, s.Status)
        ' UploadedID first requires the shop to have recorded a RALBETO OrderID, and the count
        ' then checks that RALBETO really holds an order under that ID.
        Assert.Equal(1, RalbetoCount("SELECT COUNT(*) FROM [Orders] WHERE [OrderID] = @p0", UploadedID(id)))
    End Sub

    <Fact>
    Public Sub ApiUploadOrders_AnswersSuccessAndUploadsAPaidOrder()
        Dim name = UniqueName().ToUpperInvariant()
        Dim id = NewPaidOrder(name, 20D, Line(Ham, 2D, "KILO"))

        Dim s As New Site()
        s.Get("/api/sync/uploadOrders")

        Assert.Equal(200, s.Status)
        ' The body is compared as an exact string, so any change in spacing or key order in the
        ' JSON fails the test.
        Assert.Equal("{""Status"":""Success""}", s.Html)
        Assert.Equal(1, RalbetoCount("SELECT COUNT(*) FROM [Orders] WHERE [OrderID] = @p0", UploadedID(id)))
    End Sub

    <Fact>
    Public Sub OnlyPaidCompleteOrdersNotYetUploadedGo()
        ' Each of these four orders differs from NewPaidOrder's arguments (True, 2, Nothing) in
        ' exactly one place, so each one isolates a single reason for being skipped.
        Dim unpaid = NewOrder(UniqueName().ToUpperInvariant(), True, 0, 20D, Nothing, Line(Ham, 1D, "KILO"))
        Dim processing = NewOrder(UniqueName().ToUpperInvariant(), True, 1, 20D, Nothing, Line(Ham, 1D, "KILO"))
        Dim incomplete = NewOrder(UniqueName().ToUpperInvariant(), False, 2, 20D, Nothing, Line(Ham, 1D, "KILO"))
        Dim uploadedName = UniqueName().ToUpperInvariant()
        ' The preset 987654 in the RALBETO-ID slot marks this order as already uploaded.
        Dim uploaded = NewOrder(uploadedName, True, 2, 20D, 987654, Line(Ham, 1D, "KILO"))

        RunUpload()

        For Each id In {unpaid, processing, incomplete}
            ' DBNull means the shop recorded no RALBETO OrderID, so the batch skipped this order.
            Assert.IsType(Of DBNull)(Site.Scalar("SELECT [RALBETOOrderID] FROM [OrderHeader] WHERE [ID] = @p0", id))
        Next
        ' The preset ID must survive the batch unchanged, so an uploaded order is neither re-sent
        ' nor re-stamped.
        Assert.Equal(987654, CInt(Site.Scalar("SELECT [RALBETOOrderID] FROM [OrderHeader] WHERE [ID] = @p0", uploaded)))
        ' OrderNo ends in " " plus the first name (see po in the next test), so this LIKE finds
        ' any RALBETO copy of the already-uploaded order, and there must be none.
        Assert.Equal(0, RalbetoCount("SELECT COUNT(*) FROM [Orders] WHERE [OrderNo] LIKE @p0", "% " & uploadedName))
    End Sub

    <Fact>
    Public Sub UploadedOrder_WritesHeaderDeliveryAndItemsIntoRalbeto()
        Dim name = UniqueName().ToUpperInvariant()
        ' The pudding line is priced by RALBETO (shop price 0), so the expected 8.50 must come
        ' from the upload's own pricing step and not from the shop.
        Dim id = NewPaidOrder(name, 20D, Line(Ham, 2.5D, "KILO", "Sliced"), Line(PuddingPricedByRalbeto, 3D, "EACH"))
        ' The expected OrderNo is the shop's order number padded to five digits, then a space and
        ' the name: order number 42 for name "ABC" gives "00042 ABC".
        Dim po = CInt(Site.Scalar("SELECT [OrderNo] FROM [OrderHeader] WHERE [ID] = @p0", id)).ToString("00000") & " " & name

        RunUpload()
        Dim orderID = UploadedID(id)

        Using c = Open(), cmd As New SqlCommand("SELECT [CompanyID], [SalesRepID], [EmployeeID], [OrderNo], [OrderNote], [OrderSource], [OrderCreatedSource], [OrderInactive], [OrderAccountID], [OrderCheckoutDate] FROM [Orders] WHERE [OrderID] = @p0", c)
            cmd.Parameters.AddWithValue("@p0", orderID)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(1, r.GetInt32(0))
                Assert.Equal(1, r.GetInt32(1))
                Assert.Equal(1, r.GetInt32(2))
                Assert.Equal(po, r.GetString(3))
                ' OrderNote joins last name, first name, phone, "city state postcode" and the
                ' delivery instruction with " - ".
                Assert.Equal("Tester, " & name & " - 0400000000 - Hobart TAS 7000 - Leave at the door", r.GetString(4))
                Assert.Equal("ChristmasOrders", r.GetString(5))
                Assert.Equal("ChristmasOrdersKiosk", r.GetString(6))
                Assert.False(r.GetBoolean(7))
                ' OrderAccountID is "INV" followed by the new RALBETO OrderID, so it can only be
                ' checked once the ID is known.
                Assert.Equal("INV" & orderID, r.GetString(8))
                Assert.Equal(Date.Today.AddDays(10), r.GetDateTime(9))
            End Using
        End Using

        Using c = Open(), cmd As New SqlCommand("SELECT [Email], [FirstName], [LastName], [City], [State], [Postcode], [Country], [Phone], [AllowMarketing] FROM [OrdersDelivery] WHERE [OrderID] = @p0", c)
            cmd.Parameters.AddWithValue("@p0", orderID)
            Using r = cmd.ExecuteReader()
                Assert.True(r.Read())
                ' The eight text columns are compared as one array; AllowMarketing is a bit
                ' column, so it is checked separately.
                Assert.Equal({name.ToLowerInvariant() & "@example.com", name, "Tester", "Hobart", "TAS", "7000", "Australia", "0400000000"},
                             Enumerable.Range(0, 8).Select(Function(i) r.GetString(i)).ToArray())
                Assert.True(r.GetBoolean(8))
            End Using
        End Using

        ' Sample data: HAM1 = 101 (weighed), PUDDING1 = 103 (RALBETO prices it at 8.50 for company 1), DEPOSIT = 104.
        Assert.Equal({"101 KILO 2.5 11.00 Sliced True", "103 EACH 3 8.50  False", "104 EACH -1 20.00 Deposit, do not pick False"}, Items(orderID))
    End Sub

    <Fact>
    Public Sub NoDeposit_AddsNoDepositLine()
        ' With a deposit of 0, only the ham line may reach RALBETO.
        Dim id = NewPaidOrder(UniqueName().ToUpperInvariant(), 0D, Line(Ham, 1D, "KILO"))

        RunUpload()

        ' The double space comes from the empty note between the price and the weight flag.
        Assert.Equal({"101 KILO 1 11.00  True"}, Items(UploadedID(id)))
    End Sub

    <Fact>
    Public Sub FailingOrder_IsLoggedAndLeftNotUploaded_WhileTheBatchGoesOn()
        ' The order is built with the same arguments NewPaidOrder uses, but its only line is a
        ' product RALBETO does not know, so its upload fails.
        Dim failing = NewOrder(UniqueName().ToUpperInvariant(), True, 2, 20D, Nothing, Line(UnknownToRalbeto, 1D, "EACH"))
        Dim fine = NewPaidOrder(UniqueName().ToUpperInvariant(), 20D, Line(Ham, 1D, "KILO"))
        ' The batch takes orders by Entered: the failing one goes first.
        Site.Scalar("UPDATE [OrderHeader] SET [Entered] = @p0 WHERE [ID] = @p1", Date.Now.AddMinutes(-1), failing)

        RunUpload()

        Assert.IsType(Of DBNull)(Site.Scalar("SELECT [RALBETOOrderID] FROM [OrderHeader] WHERE [ID] = @p0", failing))
        Assert.Equal(1, RalbetoCount("SELECT COUNT(*) FROM [Orders] WHERE [OrderID] = @p0", UploadedID(fine)))
        ' The upload writes its log under the repository root in .state/logs, in files named
        ' website-*.log.
        Dim logs = Directory.GetFiles(Path.Combine(Site.RepositoryRoot(), ".state", "logs"), "website-*.log")
        ' Each log file is read through ReadShared because the site may still hold it open for
        ' writing.
        Assert.Contains(logs, Function(f) ReadShared(f).Contains("Error uploading order to RALBETO. ID=" & failing.ToString()))
    End Sub

    ' --- set-up ---

    ' Shop products with the sample data's RALBETO codes (and one RALBETO does not know). The shop
    ' price is what the upload sends; a price of 0 leaves the price to RALBETOPricing.
    Private Shared ReadOnly Property Ham As Integer
        Get
            ' Each read of the property calls ShopProduct, which inserts only when no product has
            ' this name, so every read returns the same product ID.
            Return ShopProduct("HAM1", "Upload test ham", True, 11D)
        End Get
    End Property

    Private Shared ReadOnly Property PuddingPricedByRalbeto As Integer
        Get
            Return ShopProduct("PUDDING1", "Upload test pudding at RALBETO's price", False, 0D)
        End Get
    End Property

    Private Shared ReadOnly Property UnknownToRalbeto As Integer
        Get
            Return ShopProduct("NOT-IN-RALBETO", "Upload test unknown product", False, 5D)
        End Get
    End Property

    Private Shared Function ShopProduct(code As String, name As String, weightBased As Boolean, price As Decimal) As Integer
        ' The product is matched by Name, not Code, so an existing row with the same name is kept
        ' as it is, even if its code, weight flag or price differ.
        Site.Scalar("INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], [Tax], [Price], [SortOrder]) SELECT 'Upload tests', @p0, @p1, @p2, 0, @p3, 950 WHERE NOT EXISTS (SELECT 1 FROM [Product] WHERE [Name] = @p1)",
                    code, name, weightBased, price)
        Return CInt(Site.Scalar("SELECT [ID] FROM [Product] WHERE [Name] = @p0", name))
    End Function

    ''' <summary>
    ''' With the default notes, an uploaded line's note is empty, which shows up as a double space
    ''' in Items' output.
    ''' </summary>
    Private Shared Function Line(productID As Integer, quantity As Decimal, unit As String, Optional notes As String = "") As Object()
        Return {productID, quantity, unit, notes}
    End Function

    ''' <summary>
    ''' The fixed arguments True, 2 and Nothing are the ones OnlyPaidCompleteOrdersNotYetUploadedGo
    ''' shows the batch accepts.
    ''' </summary>
    Private Shared Function NewPaidOrder(firstName As String, deposit As Decimal, ParamArray lines()() As Object) As Guid
        Return NewOrder(firstName, True, 2, deposit, Nothing, lines)
    End Function

    Private Shared Sub RunUpload()
        Dim s As New Site()
        s.Get("/api/sync/uploadOrders")
        ' A failed request stops the test here, before any database check can give a misleading
        ' failure.
        Assert.Equal(200, s.Status)
    End Sub

    ''' <summary>The RALBETO OrderID the shop recorded for the order (fails when it was not uploaded).</summary>
    Private Shared Function UploadedID(id As Guid) As Integer
        Dim v = Site.Scalar("SELECT [RALBETOOrderID] FROM [OrderHeader] WHERE [ID] = @p0", id)
        Assert.IsNotType(Of DBNull)(v)
        ' CInt only runs once the assertion has ruled out DBNull.
        Return CInt(v)
    End Function

    Private Shared Function Open() As SqlConnection
        Dim c As New SqlConnection(Site.ConnectionString.Replace("Initial Catalog=ChristmasOrders", Ralbeto))
        c.Open()
        Return c
    End Function

    Private Shared Function RalbetoCount(sql As String, ParamArray params() As Object) As Integer
        Using c = Open(), cmd As New SqlCommand(sql, c)
            For i = 0 To params.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, params(i))
            Next
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>The order's OrdersDetails rows as "ProductID Unit Qty Price Note WeightBased", by ProductID.</summary>
    Private Shared Function Items(orderID As Integer) As List(Of String)
        Dim result As New List(Of String)
        ' ORDER BY ProductID keeps the output order fixed, for example 101, 103 then 104, so tests
        ' can compare whole arrays.
        Using c = Open(), cmd As New SqlCommand("SELECT [ProductID], [OrderItemType], [ItemQuantity], [ItemUnitPrice], [OrderItemNote], [OrderItemWeightBased] FROM [OrdersDetails] WHERE [OrderID] = @p0 ORDER BY [ProductID]", c)
            cmd.Parameters.AddWithValue("@p0", orderID)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    ' The quantity drops trailing zeros and the price keeps two places: 2.5 kilos
                    ' at 11 gives "2.5" and "11.00", and 3 each gives "3".
                    result.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1} {2:0.###} {3:0.00} {4} {5}", r.GetInt32(0), r.GetString(1), r.GetDecimal(2), r.GetDecimal(3), r.GetString(4), r.GetBoolean(5)))
                End While
            End Using
        End Using
        Return result
    End Function

    Private Shared Function ReadShared(file As String) As String
        ' ReadWrite and Delete sharing let this read open a log that the site still has open for
        ' writing.
        Using f As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete), r As New StreamReader(f)
            Return r.ReadToEnd()
        End Using
    End Function
End Class
