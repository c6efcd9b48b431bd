Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>Products, settings, order lists and pending e-mails (Send now is in EmailTests).</summary>
Public Class AdminPageTests

    <Fact>
    Public Sub Products_InsertEditDelete_KeepSortOrderWithoutGaps()
        Dim s = LoggedIn()
        ' The code is T plus ten hex digits, so it does not clash with existing products.
        Dim code = UniqueName()
        s.Get("/admin/Products.aspx")
        s.SetField("txtCategory", "Tests")
        s.SetField("txtCode", code)
        s.SetField("txtName", "Test product")
        s.SetField("txtPrice", "4.50")
        ' The checkbox name is built from txtCode's full name, because both share the same row
        ' prefix; "on" is what a browser posts for a ticked box.
        s.Fields(s.FieldNames("txtCode")(0).Replace("txtCode", "chkTaxable")) = "on"
        ' The insert row is found by the Code box's placeholder, since it holds no product code
        ' yet.
        s.Click(RowButton(s, "placeholder=""Code""", "Add"))

        ' The count is taken after the insert, so with sort orders 0-based and gapless the new
        ' product is last: 12 products give SortOrder 11.
        Dim count = CInt(Site.Scalar("SELECT COUNT(*) FROM [Product]"))
        Assert.Equal(count - 1, CInt(Site.Scalar("SELECT [SortOrder] FROM [Product] WHERE [Code] = @p0 AND [Tax] = 1", code)))

        ' After Edit, RowField finds the row's text boxes by the end of their full names.
        s.Click(RowButton(s, code, "Edit"))
        s.Fields(RowField(s, code, "txtName")) = "Renamed product"
        s.Fields(RowField(s, code, "txtPrice")) = "7.25"
        s.Click(RowButton(s, code, "Save"))
        Assert.Contains("Renamed product", Row(s, code))
        Assert.Equal(7.25D, CDec(Site.Scalar("SELECT [Price] FROM [Product] WHERE [Code] = @p0", code)))

        ' After the delete, 11 of those 12 products remain, so the highest SortOrder must be 10,
        ' leaving no gap.
        s.Click(RowButton(s, code, "Delete"))
        Assert.DoesNotContain(code, s.Html)
        Assert.Equal(0, CInt(Site.Scalar("SELECT COUNT(*) FROM [Product] WHERE [Code] = @p0", code)))
        Assert.Equal(count - 2, CInt(Site.Scalar("SELECT MAX([SortOrder]) FROM [Product]")))
    End Sub

    <Fact>
    Public Sub Settings_AreShownAndSaved_AndBlankSecretBoxesKeepTheirValues()
        Dim s = LoggedIn()
        s.Get("/admin/Settings.aspx")
        Assert.Equal(ConfigValue("CompanyName"), s.InputValue("txtCompanyName"))
        Dim oldPrefix = s.InputValue("txtRALBETOOrderNoPrefix")
        ' The dropdown's posted value is read through its full field name, as with the checkbox
        ' above.
        Dim oldLevel = s.Fields(s.FieldNames("cmbLogLocalLevel")(0))
        ' The old key comes from the config because the page never shows it; it is checked as
        ' empty below.
        Dim oldKey = ConfigValue("StripeClientApiKey")
        Dim prefix = UniqueName()
        Dim key = "pk_test_" & UniqueName()

        s.SetField("txtRALBETOOrderNoPrefix", prefix)
        s.SetField("cmbLogLocalLevel", "Fatal")
        s.SetField("txtStripeClientApiKey", key)
        s.Click("butSave")
        Assert.Equal("/admin/Default.aspx", s.Path)

        s.Get("/admin/Settings.aspx")
        Assert.Equal(prefix, s.InputValue("txtRALBETOOrderNoPrefix"))
        Assert.Equal("Fatal", s.Fields(s.FieldNames("cmbLogLocalLevel")(0)))
        Assert.Null(s.InputValue("txtStripeClientApiKey"))
        ' Saving again with the secret box left blank must keep the key saved before, which the
        ' config check after this save confirms.
        s.SetField("txtRALBETOOrderNoPrefix", oldPrefix)
        s.SetField("cmbLogLocalLevel", oldLevel)
        s.Click("butSave")

        Assert.Equal(oldPrefix, ConfigValue("RALBETOOrderNoPrefix"))
        Assert.Equal(key, ConfigValue("StripeClientApiKey"))
        s.Get("/admin/Settings.aspx")
        ' The test's key is replaced with the old one in a separate save so the site keeps its
        ' real key.
        s.SetField("txtStripeClientApiKey", oldKey)
        s.Click("butSave")
    End Sub

    <Fact>
    Public Sub PendingOrders_ListsOrdersNotUploaded_AndUploadNowRunsACycle()
        Dim pending = UniqueName().ToUpperInvariant()
        Dim uploaded = UniqueName().ToUpperInvariant()
        ' The pending order is incomplete, with no upload ID; the uploaded one is complete, with
        ' status 2 and an upload ID.
        NewOrder(pending, False, 0, 0D, Nothing)
        NewOrder(uploaded, True, 2, 0D, 4242)
        Dim s = LoggedIn()

        s.Get("/admin/PendingOrders.aspx")
        Assert.Contains(pending, s.Html)
        Assert.DoesNotContain(uploaded, s.Html)
        s.Click("butUploadNow")
        Assert.Contains("Upload cycle was executed", s.Alerts())

        s.Get("/admin/UploadedOrders.aspx")
        Assert.Contains(uploaded, s.Html)
        Assert.DoesNotContain(pending, s.Html)
    End Sub

    <Fact>
    Public Sub UnpaidOrders_PayNowTakesTheOrderToDeposit()
        Dim name = UniqueName().ToUpperInvariant()
        Dim processing = UniqueName().ToUpperInvariant()
        ' The status 0 order is the one to pay; the status 1 order is there to check that its Pay
        ' now button is disabled.
        Dim id = NewOrder(name, True, 0, 0D, Nothing)
        NewOrder(processing, True, 1, 0D, Nothing)
        Dim s = LoggedIn()

        s.Get("/admin/UnpaidOrders.aspx")
        ' The regex takes only the Pay now input tag of that row, so "disabled" must be on that
        ' button itself.
        Assert.Matches("disabled", Regex.Match(Row(s, processing), "<input[^>]*value=""Pay now""[^>]*>").Value)
        s.Click(RowButton(s, name, "Pay now"))

        ' Paying redirects first to the deposit page and sets the HeaderID cookie to the order's
        ' ID.
        Assert.Equal("/Deposit.aspx", s.Redirects(0))
        Assert.Equal(id.ToString(), s.Cookies.GetCookies(New Uri(Site.BaseUrl))("HeaderID").Value)

        ' The shop's pages leave the admin signed in.
        s.Get("/admin/UnpaidOrders.aspx")
        Assert.Empty(s.Redirects)
    End Sub

    <Fact>
    Public Sub IncompleteOrders_LoadOrderResumesTheOrder()
        Dim name = UniqueName().ToUpperInvariant()
        ' An incomplete order is the kind the Incomplete list offers to load.
        Dim id = NewOrder(name, False, 0, 0D, Nothing)
        Dim s = LoggedIn()

        s.Get("/admin/IncompleteOrders.aspx")
        s.Click(RowButton(s, name, "Load order"))

        ' Loading the order sends the browser to order entry with the order's ID in the HeaderID
        ' cookie.
        Assert.Equal("/EnterOrder.aspx", s.Redirects(0))
        Assert.Equal(id.ToString(), s.Cookies.GetCookies(New Uri(Site.BaseUrl))("HeaderID").Value)
    End Sub

    <Fact>
    Public Sub PendingEmails_DeleteEmailTakesTheMailOutOfTheQueue()
        Dim address = UniqueName().ToLowerInvariant() & "@example.com"
        ' The mail is queued directly with no send time and no tries, as an unsent mail, under a
        ' unique address that finds its row.
        Site.Scalar("INSERT INTO [EmailQueue] ([ID], [EmailFrom], [EmailTo], [Subject], [Body], [SubmitTimestampUTC], [SendTimestampUTC], [SendTryCount], [LastSendError]) " &
                    "VALUES (@p0, 'shop@example.com', @p1, 'Test mail', '<p>Hello</p>', @p2, NULL, 0, NULL)", Guid.NewGuid(), address, Date.UtcNow)
        Dim s = LoggedIn()
        s.Get("/admin/PendingEmails.aspx")

        s.Click(RowButton(s, address, "Delete"))

        Assert.Contains("Deleted e-mail.", s.Alerts())
        Assert.DoesNotContain(address, s.Html)
        Assert.Equal(0, CInt(Site.Scalar("SELECT COUNT(*) FROM [EmailQueue] WHERE [EmailTo] = @p0", address)))
    End Sub
End Class
