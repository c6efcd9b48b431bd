Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Queued e-mail, the order mail among it, is sent by /Email.ashx, GET /api/sync/sendEmails and
''' PendingEmails' "Send now" and "Send all now", through the SMTP stand-in, whose saved .eml files are
''' checked. The reset and invitation mails are checked with the admin account tests.
''' </summary>
Public Class EmailTests

    ''' <summary>
    ''' Returns the raw column value: a Date once the sender stamped the row, and DBNull.Value while
    ''' it is still unsent. Queue inserts the column as NULL, so the tests can tell the two apart
    ''' with IsType(Of Date) and Equal(DBNull.Value).
    ''' </summary>
    Private Shared Function SentTime(id As Guid) As Object
        Return Site.Scalar("SELECT [SendTimestampUTC] FROM [EmailQueue] WHERE [ID] = @p0", id)
    End Function

    <Fact>
    Public Sub EmailAshx_SendsQueuedMail_WithBasicAuth_AndStampsSendTime()
        ' A fresh address lets SentMail.WaitFor find exactly one mail, even though the mail folder
        ' keeps mails from earlier runs. WaitFor throws as soon as it sees two mails for the
        ' address.
        Dim address = EmailShop.NewAddress()
        Dim id = EmailShop.Queue(address)

        ' Only status 200 is checked here. The .eml file may appear later, so WaitFor polls up to
        ' 50 times, 100 ms apart, about five seconds in all.
        EmailShop.RunEmailAshx()

        Dim mail = SentMail.WaitFor(address)
        Assert.Equal("Queued test mail", mail.Subject)
        Assert.Contains("Queued test mail", mail.Text)
        Assert.Matches("^(PLAIN|LOGIN) " & Regex.Escape(ConfigValue("SmtpUser")) & "$", mail.Auth)
        Assert.IsType(Of Date)(SentTime(id))
    End Sub

    <Fact>
    Public Sub SyncSendEmails_AnswersSuccess_AndSends()
        Dim address = EmailShop.NewAddress()
        Dim id = EmailShop.Queue(address)

        Dim s As New Site()
        s.Get("/api/sync/sendEmails")

        Assert.Equal(200, s.Status)
        ' The trimmed body must equal this JSON text exactly, so an extra property or any added
        ' spacing inside it fails the test.
        Assert.Equal("{""Status"":""Success""}", s.Html.Trim())
        SentMail.WaitFor(address)
        Assert.IsType(Of Date)(SentTime(id))
    End Sub

    <Fact>
    Public Sub PendingEmails_SendNow_SendsThatMail()
        Dim admin = AdminSupport.LoggedIn()
        Dim address = EmailShop.NewAddress()
        Dim id = EmailShop.Queue(address)

        admin.Get("/admin/PendingEmails.aspx")
        ' Click needs the end of a button name, so the name returned for the row showing this
        ' address picks that row's "Send now" and no other.
        admin.Click(AdminSupport.RowButton(admin, address, "Send now"))

        Assert.Contains("Successfully sent e-mail.", admin.Alerts())
        SentMail.WaitFor(address)
        Assert.IsType(Of Date)(SentTime(id))
    End Sub

    <Fact>
    Public Sub PendingEmails_SendAllNow_SendsTheQueue()
        Dim admin = AdminSupport.LoggedIn()
        Dim addresses = {EmailShop.NewAddress(), EmailShop.NewAddress()}
        For Each address In addresses
            EmailShop.Queue(address)
        Next

        admin.Get("/admin/PendingEmails.aspx")
        admin.Click("butSendAllNow")

        Assert.Contains("Successfully sent e-mails.", admin.Alerts())
        For Each address In addresses
            SentMail.WaitFor(address)
            ' admin.Html is the page returned after the postback, so neither sent address may
            ' still be listed there.
            Assert.DoesNotContain(address, admin.Html)
        Next
    End Sub

    <Fact>
    Public Sub FailedSend_CountsTry_KeepsError_AndTryLimitStopsRetries()
        Dim limit = CInt(ConfigValue("EmailSendTryLimit"))
        ' The SMTP stand-in refuses recipients in reject.invalid, so this send fails.
        Dim failing = EmailShop.Queue(EmailShop.NewAddress("reject.invalid"), tries:=limit - 1)
        ' Worked case with a limit of 3: the failing row starts at 2 and this row starts at 3. The
        ' first run must try the failing row once and skip this one.
        Dim spent = EmailShop.NewAddress()
        Dim atLimit = EmailShop.Queue(spent, tries:=limit)

        EmailShop.RunEmailAshx()

        ' One failed attempt adds exactly one try, so with a limit of 3 the count goes from 2 to 3
        ' and lands on the limit.
        Assert.Equal(limit, CInt(Site.Scalar("SELECT [SendTryCount] FROM [EmailQueue] WHERE [ID] = @p0", failing)))
        ' LastSendError holds the exception text, so the refused recipient shows up as the
        ' exception type's name.
        Assert.Contains("SmtpCommandException", CStr(Site.Scalar("SELECT [LastSendError] FROM [EmailQueue] WHERE [ID] = @p0", failing)))
        Assert.Equal(DBNull.Value, SentTime(failing))

        ' Both rows are now at the limit: another run leaves them alone.
        EmailShop.RunEmailAshx()
        ' An unchanged count shows the second run made no further attempt on the failing row.
        Assert.Equal(limit, CInt(Site.Scalar("SELECT [SendTryCount] FROM [EmailQueue] WHERE [ID] = @p0", failing)))
        Assert.Equal(DBNull.Value, SentTime(atLimit))
        Assert.Empty(SentMail.ForAddress(spent))
    End Sub

    <Fact>
    Public Sub OrderEmailBcc_IsAddedToTheEnvelopeOnly()
        Dim admin = AdminSupport.LoggedIn()
        Dim bcc = EmailShop.NewAddress()
        Dim address = EmailShop.NewAddress()
        ' Settings are shared by every test, and the tests run one at a time. The Finally
        ' therefore clears the Bcc again even when queuing or sending throws.
        EmailShop.ChangeSettings(admin, New Dictionary(Of String, String) From {{"txtOrderEmailBcc", bcc}})
        Try
            EmailShop.Queue(address)
            EmailShop.RunEmailAshx()
        Finally
            EmailShop.ChangeSettings(admin, New Dictionary(Of String, String) From {{"txtOrderEmailBcc", ""}})
        End Try

        Dim mail = SentMail.WaitFor(address)
        Assert.Contains(bcc, mail.RcptTo)
        Assert.DoesNotContain(bcc, mail.Header("To"))
        ' Header returns "" for a missing header, so this check means the Bcc address went into
        ' the envelope only and no Bcc header was written.
        Assert.Equal("", mail.Header("Bcc"))
    End Sub

    <Fact>
    Public Sub MicrosoftOAuth2_SendsWithXOAuth2()
        Dim admin = AdminSupport.LoggedIn()
        Dim address = EmailShop.NewAddress()
        EmailShop.ChangeSettings(admin, New Dictionary(Of String, String) From {{"cmbServiceType", "MicrosoftOAuth2"}})
        Try
            EmailShop.Queue(address)
            EmailShop.RunEmailAshx()
        Finally
            EmailShop.ChangeSettings(admin, New Dictionary(Of String, String) From {{"cmbServiceType", "Basic"}})
        End Try

        Assert.StartsWith("XOAUTH2 ", SentMail.WaitFor(address).Auth)
    End Sub

    ''' <summary>
    ''' Finishes an order on Deposit.aspx (Stripe off: Paid, order mail queued) and returns the mail.
    ''' The order and its product are made in the database and removed again afterwards.
    ''' </summary>
    Private Shared Function OrderMail() As SentMail
        ' A per-call code keeps the product insert from colliding with another test's product, and
        ' lets the product be found again by Code.
        Dim code = "MAILTEST" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Site.Scalar("INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], [Tax], [Price], [SortOrder]) VALUES (@p0, @p1, @p2, 0, 0, 10.5, 999)", "Mail test", code, "Mail test pudding")
        Dim productId = CInt(Site.Scalar("SELECT [ID] FROM [Product] WHERE [Code] = @p0", code))
        Dim orderId = Guid.NewGuid()
        Dim address = EmailShop.NewAddress()
        ' The order is inserted already Complete with PaymentStatus 0, which is the state
        ' Deposit.aspx is expected to accept. The fresh address ties the queued mail to this one
        ' order.
        Site.Scalar("INSERT INTO [OrderHeader] ([ID], [FirstName], [LastName], [CompanyName], [Email], [Address1], [Address2], [City], [State], [Postcode], [Phone], [Deposit], [Entered], [DeliveryDate], [Notes], [Complete], [PaymentStatus], [PaymentReference], [RALBETOOrderID]) " &
                    "VALUES (@p0, 'Mia', 'Mailtest', '', @p1, '', '', 'Perth', 'WA', '6000', '0400000000', 0, @p2, @p3, '', 1, 0, NULL, NULL)",
                    orderId, address, Date.Now, Date.Today.AddDays(10))
        ' The line total is 2 × 10.5 = 21, which is the deposit typed below, so the deposit equals
        ' the order total.
        Site.Scalar("INSERT INTO [OrderLine] ([ID], [HeaderID], [ProductID], [Quantity], [Unit], [Notes], [Taxable], [UnitPriceIncTax], [LineTotalIncTax]) VALUES (@p0, @p1, @p2, 2, 'EACH', '', 0, 10.5, 21)",
                    Guid.NewGuid(), orderId, productId)
        Try
            Dim customer As New Site()
            ' Setting the HeaderID cookie for the site's host lets a new browser open the inserted
            ' order without walking through Customer and EnterOrder.
            customer.Cookies.Add(New Cookie("HeaderID", orderId.ToString(), "/", New Uri(Site.BaseUrl).Host))
            customer.Get("/Deposit.aspx")
            customer.SetField("txtDeposit", "21")
            customer.Click("butNext")
            Assert.Equal("/Complete.aspx", customer.Path)
            ' Sending and waiting happen inside the Try, so the rows still exist while the page
            ' and the sender use them. The Finally then deletes the lines before the header and
            ' product they point to.
            EmailShop.RunEmailAshx()
            Return SentMail.WaitFor(address)
        Finally
            Site.Scalar("DELETE FROM [OrderLine] WHERE [HeaderID] = @p0", orderId)
            Site.Scalar("DELETE FROM [OrderHeader] WHERE [ID] = @p0", orderId)
            Site.Scalar("DELETE FROM [Product] WHERE [ID] = @p0", productId)
        End Try
    End Function

    <Fact>
    Public Sub OrderMail_TemplateFollowsShowPrices()
        Dim admin = AdminSupport.LoggedIn()
        Dim occasion = ConfigValue("OrderEmailOccasion")
        ' These values are read before anything changes. "on" or Nothing matches how
        ' ChangeSettings sets and clears check boxes, so the Finally can put the Stripe box back
        ' as it was.
        Dim stripe = If(CBool(ConfigValue("EnableStripePayments")), "on", Nothing)

        ' With Stripe payments off, Deposit's Finish marks the order Paid and queues its mail.
        EmailShop.ChangeSettings(admin, New Dictionary(Of String, String) From {{"chkShowPrices", Nothing}, {"chkEnableStripePayments", Nothing}})
        Dim plain, priced As SentMail
        Try
            plain = OrderMail()
            EmailShop.ChangeSettings(admin, New Dictionary(Of String, String) From {{"chkShowPrices", "on"}})
            priced = OrderMail()
        Finally
            EmailShop.ChangeSettings(admin, New Dictionary(Of String, String) From {{"chkShowPrices", Nothing}, {"chkEnableStripePayments", stripe}})
        End Try

        For Each sent In {plain, priced}
            Assert.Contains("Your " & occasion & " order", sent.Subject)
            Assert.Contains("Mail test pudding", sent.Text)
        Next
        Assert.DoesNotContain("$10.50", plain.Text)
        ' The priced mail shows the unit price 10.50 and the line total of 2 × 10.50 = 21.00. The
        ' plain mail must not show the unit price.
        Assert.Contains("$10.50", priced.Text)
        Assert.Contains("$21.00", priced.Text)
    End Sub
End Class
