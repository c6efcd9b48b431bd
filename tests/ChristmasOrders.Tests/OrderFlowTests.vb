Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The customer's way through the running web shop, and the rules those steps rest on.</summary>
Public Class OrderFlowTests

    <Fact>
    Public Sub StartUp_CreatesSchemaWritesConfigBackAndLogsToFile()
        ' Scalar returns Nothing when no row matches, so NotNull fails for any table that start-up
        ' did not create.
        For Each table In {"Config", "UserSessions", "UserAccounts", "OrderHeader", "OrderLine", "Product", "EmailQueue", "EmailQueueImage", "PaymentsLog", "PaymentType"}
            Assert.NotNull(Site.Scalar("SELECT [TABLE_NAME] FROM [INFORMATION_SCHEMA].[TABLES] WHERE [TABLE_NAME] = @p0", table))
        Next
        Assert.False(String.IsNullOrEmpty(ConfigValue("DatabaseVersion")))
        ' Keys in neither the table nor Web.config were written back with their defaults.
        Assert.NotNull(ConfigValue("MainScreenTagline1"))
        Assert.NotNull(ConfigValue("DepositMinAmount"))
        ' Web.config sets LogLocalPath to .state/logs (relative to the repository root).
        Dim root = Site.RepositoryRoot()
        ' Start-up logs "Server online" after scripts/web.sh has started the web server and written its pid file.
        Dim started = File.GetLastWriteTime(Path.Combine(root, ".state", "web", "fastcgi.pid")).AddSeconds(-1)
        ' Each log line begins with a 23-character timestamp: 10 for the date, 1 space and 12 for
        ' the time. Because AndAlso short-circuits, ParseExact only runs on lines that already end
        ' in " Server online".
        Assert.Contains(Directory.GetFiles(Path.Combine(root, ".state", "logs"), "website-*.log").SelectMany(AddressOf File.ReadAllLines),
                        Function(l) l.EndsWith(" Server online") AndAlso Date.ParseExact(l.Substring(0, 23), "yyyy-MM-dd HH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) >= started)
    End Sub

    <Fact>
    Public Sub Landing_ShowsTaglinesAndBeginsAnOrder()
        Dim s As New Site()
        s.Get("/")
        Dim company = ConfigValue("CompanyName")
        ' The page shows the taglines with %COMPANYNAME% replaced and then HTML-encoded, so the
        ' expected text is built the same way.
        Assert.Contains(Net.WebUtility.HtmlEncode(ConfigValue("MainScreenTagline1").Replace("%COMPANYNAME%", company)), s.Html)
        Assert.Contains(Net.WebUtility.HtmlEncode(ConfigValue("MainScreenTagline2").Replace("%COMPANYNAME%", company)), s.Html)
        Assert.Matches("<title>\s*" & Regex.Escape(Net.WebUtility.HtmlEncode(ConfigValue("MainScreenPageTitle"))) & "\s*</title>", s.Html)
        s.Click("butBegin")
        Assert.Equal("/Customer.aspx", s.Path)
    End Sub

    <Fact>
    Public Sub Customer_SavesTheOrderUnderTheHeaderIDCookie()
        Dim s As New Site()
        ' Switching to a longer top-level domain checks that the stored and redisplayed address is
        ' kept exactly as typed.
        Dim email = UniqueEmail().Replace(".com", ".online")
        EnterCustomer(s, email)
        Assert.Equal("/EnterOrder.aspx", s.Path)
        Assert.Equal(email, OrderValue(OrderID(s), "Email"))
        ' EnterCustomer posts a date seven days from today in yyyy-MM-dd form, and the stored
        ' DeliveryDate must be that same day.
        Assert.Equal(Date.Today.AddDays(7), CDate(OrderValue(OrderID(s), "DeliveryDate")))
        ' Back from EnterOrder, and a refused form, show the typed e-mail and phone again.
        s.Click("butBack")
        Assert.Equal({email, "0400 000 000"}, {s.InputValue("txtEmail"), s.InputValue("txtPhone")})
        s.SetField("txtCity", "")
        s.Click("butNext")
        ' All the other fields stay filled, so the cleared city gives the only banner.
        Assert.Equal({"City cannot be empty."}, s.Alerts())
        Assert.Equal({email, "0400 000 000"}, {s.InputValue("txtEmail"), s.InputValue("txtPhone")})
    End Sub

    <Fact>
    Public Sub Customer_ShowsABannerForEachProblem()
        Dim s As New Site()
        s.Get("/Customer.aspx")
        ' Clearing the delivery date, which the page otherwise fills in, makes all eight
        ' empty-field banners appear, in the order checked below.
        s.SetField("dpDeliveryDate", "")
        s.Click("butNext")
        Assert.Equal("/Customer.aspx", s.Path)
        Assert.Equal({"Firstname cannot be empty.", "Lastname cannot be empty.", "Email cannot be empty.", "City cannot be empty.", "State cannot be empty.",
                      "Postcode cannot be empty.", "Phonenumber cannot be empty.", "Date cannot be empty."}, s.Alerts())
        s.SetField("txtEmail", "not-an-address")
        ' A day/month/year string, unlike the yyyy-MM-dd form EnterCustomer uses, so the page
        ' refuses it as invalid.
        s.SetField("dpDeliveryDate", "24/12/2025")
        s.Click("butNext")
        Assert.Contains("Email input is invalid. Please provide a valid email.", s.Alerts())
        Assert.Contains("Date input is invalid. Please provide a valid date.", s.Alerts())
    End Sub

    <Fact>
    Public Sub EnterOrder_SavesLinesAndCompletesTheOrder()
        ' 1.5 kg of ham at 20.00/kg is 30.00, and 2 puddings at 12.50 each are 25.00, giving two
        ' lines.
        Dim s = OrderAtDeposit("1.5", "2")
        Dim id = OrderID(s)
        Assert.True(CBool(OrderValue(id, "Complete")))
        Assert.Equal(2, CInt(Site.Scalar("SELECT COUNT(*) FROM [OrderLine] WHERE [HeaderID] = @p0", id)))
        ' The ham is weight-based, so its line is stored in KILO. Its total is 1.5 × 20 = 30.
        Assert.Equal("KILO", Site.Scalar("SELECT [Unit] FROM [OrderLine] WHERE [HeaderID] = @p0 AND [ProductID] = @p1", id, HamID))
        Assert.Equal(30D, CDec(Site.Scalar("SELECT [LineTotalIncTax] FROM [OrderLine] WHERE [HeaderID] = @p0 AND [ProductID] = @p1", id, HamID)))
    End Sub

    <Fact>
    Public Sub EnterOrder_LineRules()
        Dim h = HamID, p = PuddingID
        Dim s As New Site()
        EnterCustomer(s, UniqueEmail())
        s.Click("butNext")
        Assert.Equal({"Please enter a quantity for at least one product."}, s.Alerts())
        SetQuantity(s, h, "-1")
        SetQuantity(s, p, "1.5")
        s.Click("butNext")
        ' Weighed products accept up to three decimals but not a negative amount, so -1 is
        ' refused. Counted products need a whole number, so 1.5 is refused.
        Assert.Equal({"Quantity for Test ham is invalid. Please enter a number with up to 3 decimals.",
                      "Quantity for Test pudding is invalid. Please enter a whole number."}, s.Alerts())
        SetQuantity(s, h, "1.25")
        SetQuantity(s, p, "3")
        s.Click("butNext")
        Assert.Equal("/Deposit.aspx", s.Path)
        ' Coming back shows the saved lines; a quantity set to 0 removes its line.
        s.Click("butBack")
        ' Going back re-reads the page, so the quantity boxes show the saved lines.
        Assert.Equal("1.25", QuantityShown(s, h))
        Assert.Equal("3", QuantityShown(s, p))
        SetQuantity(s, p, "0")
        s.Click("butNext")
        Assert.Equal("/Deposit.aspx", s.Path)
        ' Setting the pudding to 0 removed its line, leaving the ham line as the only one.
        Assert.Equal(CObj(h), Site.Scalar("SELECT [ProductID] FROM [OrderLine] WHERE [HeaderID] = @p0", OrderID(s)))
        Assert.Equal(1, CInt(Site.Scalar("SELECT COUNT(*) FROM [OrderLine] WHERE [HeaderID] = @p0", OrderID(s))))
    End Sub

    <Fact>
    Public Sub DepositFinish_MarksPaidAndQueuesTheOrderEmail()
        Dim email = UniqueEmail()
        Dim s = OrderAtDeposit("1", "1", email)
        s.Click("butNext")
        Assert.Equal("/Complete.aspx", s.Path)
        ' The order is looked up by its unique e-mail, because finishing drops the HeaderID cookie
        ' and OrderID(s) would then fail.
        Dim id = CType(Site.Scalar("SELECT [ID] FROM [OrderHeader] WHERE [Email] = @p0", email), Guid)
        Assert.Equal(2, CInt(OrderValue(id, "PaymentStatus")))
        Assert.Equal(1, CInt(Site.Scalar("SELECT COUNT(*) FROM [EmailQueue] WHERE [EmailTo] = @p0", email)))
    End Sub

    ''' <summary>
    ''' The default deposit is DepositDefaultAmount, raised to the minimum (DepositMinAmount, capped at
    ''' the total) when below it; Next refuses amounts outside [minimum, total].
    ''' </summary>
    <Fact>
    Public Sub Deposit_DefaultIsClampedAndNextChecksTheRange()
        Dim defaultAmount = Decimal.Parse(ConfigValue("DepositDefaultAmount")), minimum = Decimal.Parse(ConfigValue("DepositMinAmount"))
        Dim s = OrderAtDeposit("2", "2")     ' 40.00 + 25.00
        ' Worked case with the 65.00 total: a default of 50 and a minimum of 100 give Max(50, 65)
        ' = 65. A default of 20 and a minimum of 10 give 20.
        Assert.Equal(Math.Max(Math.Min(defaultAmount, 65D), Math.Min(minimum, 65D)), Decimal.Parse(s.InputValue("txtDeposit")))
        ' 65.01 is one cent above the total, so it lies outside [minimum, total].
        s.SetField("txtDeposit", "65.01")
        s.Click("butNext")
        Assert.Equal("/Deposit.aspx", s.Path)
        Dim m = Regex.Match(s.Alerts().Single(), "^Warning! Deposit amount must be between (\S+) and (\S+)\.$")
        Assert.Equal(Math.Min(minimum, 65D), Decimal.Parse(m.Groups(1).Value))
        Assert.Equal(65D, Decimal.Parse(m.Groups(2).Value))
    End Sub

    <Fact>
    Public Sub Deposit_OrderBelowTheDepositThresholdFinishesWithNoDeposit()
        ' 0.1 kg × 20.00 = 2.00, and no puddings are ordered.
        Dim s = OrderAtDeposit("0.1", "0")     ' 2.00, below DepositRequiredMinOrderAmount
        Dim id = OrderID(s)
        Assert.Equal(0D, Decimal.Parse(s.InputValue("txtDeposit")))
        s.Click("butNext")
        Assert.Equal("/Complete.aspx", s.Path)
        Assert.Equal(2, CInt(OrderValue(id, "PaymentStatus")))
    End Sub

    <Fact>
    Public Sub Payment_RewardleAndSkipMarkTheOrderPaid()
        ' Payment.aspx takes any complete, unpaid order, so it is opened directly (Stripe stays off).
        Dim s = OrderAtDeposit("1", "0")
        Dim id = OrderID(s)
        s.Get("/Payment.aspx")
        Assert.Contains("Stripe Payment", s.Html)
        Dim rewardle = CType(Site.Scalar("SELECT [ID] FROM [PaymentType] WHERE [Name] = 'Rewardle Payment'"), Guid)
        s.SetField("drpdwnPayments", rewardle.ToString())
        ' DoPostBack acts like the list's automatic postback, so the page comes back with the
        ' Rewardle button to click.
        s.DoPostBack("drpdwnPayments")
        s.Click("btnRewardle")
        Assert.Equal("/Complete.aspx", s.Path)
        Assert.Equal(2, CInt(OrderValue(id, "PaymentStatus")))
        ' The payment log must hold a successful row for this order, recorded with the Rewardle
        ' payment type.
        Assert.Equal(CObj(rewardle), Site.Scalar("SELECT [PaymentTypeID] FROM [PaymentsLog] WHERE [OrderID] = @p0 AND [Success] = 1", id))

        s = OrderAtDeposit("0", "1")
        id = OrderID(s)
        s.Get("/Payment.aspx")
        s.Click("butSkip")
        Assert.Equal("/Complete.aspx", s.Path)
        Assert.Equal(2, CInt(OrderValue(id, "PaymentStatus")))
    End Sub

    <Fact>
    Public Sub Complete_ForgetsTheOrder()
        Dim s = OrderAtDeposit("1", "1")
        s.Click("butNext")
        Assert.Equal("/Complete.aspx", s.Path)
        Assert.Contains("Thank you", s.Html)
        ' Once the HeaderID cookie has been removed, the container's indexer returns Nothing for
        ' it.
        Assert.Null(s.Cookies.GetCookies(New Uri(Site.BaseUrl))("HeaderID"))
        s.Get("/Deposit.aspx")
        ' With no order cookie, Deposit.aspx redirects to the landing page.
        Assert.Equal("/", s.Path)
    End Sub
End Class
