Imports Xunit

''' <summary>Log in and out, forgot and reset password, invite, and the rules they rest on.</summary>
Public Class AdminAccountTests

    <Fact>
    Public Sub Login_RefusesAWrongPassword_AcceptsTheRightOne_AndLogoutEndsIt()
        ' Each test makes its own account, so failed-login counts and lockouts in one test never
        ' reach another.
        Dim email = NewAccount()
        Dim s As New Site()

        ' A wrong password must leave the browser on the login page with the failure text.
        LogIn(s, email, "wrong")
        Assert.Equal("/admin/Login.aspx", s.Path)
        Assert.Contains("Login failed.", s.Html)

        LogIn(s, email, Password)
        Assert.Equal("/admin/Default.aspx", s.Path)
        Assert.Contains("Logout.aspx", s.Html)

        ' Requesting Settings after logout proves the session has ended, not just that the page
        ' changed.
        s.Get("/admin/Logout.aspx")
        Assert.Equal("/admin/Login.aspx", s.Path)
        s.Get("/admin/Settings.aspx")
        Assert.Equal("/admin/Login.aspx", s.Path)
    End Sub

    <Fact>
    Public Sub Login_LocksTheAccountAfterFiveFailures()
        Dim email = NewAccount()
        Dim s As New Site()
        ' Five failures with different wrong passwords; the sixth try below uses the right one and
        ' must still fail because the account is now locked.
        For i = 1 To 5
            LogIn(s, email, "wrong" & i)
        Next

        LogIn(s, email, Password)

        Assert.Equal("/admin/Login.aspx", s.Path)
        Assert.Contains("Login failed.", s.Html)
        ' The lock is checked in the table as well as on the page, so a plain failed login cannot
        ' pass for a lockout.
        Assert.True(CBool(Site.Scalar("SELECT [LockedOut] FROM [UserAccounts] WHERE [Email] = @p0", email)))
    End Sub

    <Theory>
    <InlineData("/admin/Default.aspx")>
    <InlineData("/admin/Invite.aspx")>
    <InlineData("/admin/Products.aspx")>
    <InlineData("/admin/Settings.aspx")>
    <InlineData("/admin/PendingOrders.aspx")>
    <InlineData("/admin/UnpaidOrders.aspx")>
    <InlineData("/admin/IncompleteOrders.aspx")>
    <InlineData("/admin/UploadedOrders.aspx")>
    <InlineData("/admin/PendingEmails.aspx")>
    Public Sub AdminPage_SendsAnonymousVisitorsToLogin(page As String)
        ' A new Site has no login cookie, so every admin page must redirect it.
        Dim s As New Site()
        s.Get(page)
        Assert.Equal("/admin/Login.aspx", s.Path)
    End Sub

    <Fact>
    Public Sub ForgotPassword_SaysTheSameForAnyAddress_MailsTheResetLink_AndItsKeySetsThePassword()
        ' The row starts with no reset key, so any key read below must have been written by the
        ' forgot-password page.
        Dim email = NewAccountRow(Nothing)
        Dim known As New Site()
        known.Get("/admin/ForgotPassword.aspx")
        known.SetField("txtEmail", email)
        known.Click("butSendResetLink")
        Dim unknown As New Site()
        unknown.Get("/admin/ForgotPassword.aspx")
        ' The unknown address contains the known one, so the LIKE count at the assertion below
        ' would also catch any mail queued for it; a count of 1 shows that only one mail was
        ' queued.
        unknown.SetField("txtEmail", "nobody-" & email)
        unknown.Click("butSendResetLink")

        ' Both browsers must get the same message, whether or not the address has an account.
        Dim message = "an e-mail with a link to reset the password is on its way"
        Assert.Contains(message, known.Html)
        Assert.Contains(message, unknown.Html)
        Dim key = CStr(Site.Scalar("SELECT [PasswordResetKey] FROM [UserAccounts] WHERE [Email] = @p0", email))
        Assert.False(String.IsNullOrEmpty(key))
        Assert.Equal(1, CInt(Site.Scalar("SELECT COUNT(*) FROM [EmailQueue] WHERE [EmailTo] LIKE @p0", "%" & email & "%")))
        EmailShop.RunEmailAshx()
        Dim mail = SentMail.WaitFor(email)
        Assert.Contains("password", mail.Subject)
        Assert.Contains(Site.BaseUrl & "/admin/ResetPassword.aspx?key=" & key, mail.Text)
        ' Opening the mailed link with its key shows which account it resets.
        known.Get(Site.BaseUrl & "/admin/ResetPassword.aspx?key=" & key)
        Assert.Contains(email, known.Html)

        SetPassword(key, "New-pass-1")
        Dim s As New Site()
        LogIn(s, email, "New-pass-1")
        Assert.Equal("/admin/Default.aspx", s.Path)
    End Sub

    <Fact>
    Public Sub ResetPassword_KeyWorksOnce_AndUnlocksTheAccount()
        ' The key is made here so the row can be inserted with a value the test already knows.
        Dim key = Guid.NewGuid().ToString("N")
        Dim email = NewAccountRow(key)
        ' The account is locked directly in the table, so the test needs no failed logins.
        Site.Scalar("UPDATE [UserAccounts] SET [LockedOut] = 1, [LoginAttempts] = 5 WHERE [Email] = @p0", email)

        Dim s As New Site()
        s.Get("/admin/ResetPassword.aspx?key=" & key)
        Assert.Contains(email, s.Html)
        ' Passwords that differ are refused first; the same page then accepts a matching pair.
        s.SetField("txtPassword1", "One-pass-1")
        s.SetField("txtPassword2", "Other-pass-2")
        s.Click("butResetPassword")
        Assert.Contains("do not match", s.Html)
        s.SetField("txtPassword1", "One-pass-1")
        s.SetField("txtPassword2", "One-pass-1")
        s.Click("butResetPassword")
        Assert.Contains("Your password has been set", s.Html)

        ' Opening the same key again must land on another page, so the key works only once; the
        ' login that follows shows the lock was cleared.
        s.Get("/admin/ResetPassword.aspx?key=" & key)
        Assert.NotEqual("/admin/ResetPassword.aspx", s.Path)
        LogIn(s, email, "One-pass-1")
        Assert.Equal("/admin/Default.aspx", s.Path)
    End Sub

    <Fact>
    Public Sub Invite_CreatesTheAccountAndMailsTheInvitation()
        Dim s = LoggedIn()
        Dim email = UniqueName().ToLowerInvariant() & "@example.com"

        s.Get("/admin/Invite.aspx")
        s.SetField("txtDisplayName", "Invited Person")
        s.SetField("txtEmail", email)
        s.Click("butInvite")

        Assert.Contains("User invitation sent.", s.Alerts())
        Dim key = CStr(Site.Scalar("SELECT [PasswordResetKey] FROM [UserAccounts] WHERE [Email] = @p0 AND [DisplayName] = 'Invited Person'", email))
        Assert.False(String.IsNullOrEmpty(key))
        Assert.Equal(1, CInt(Site.Scalar("SELECT COUNT(*) FROM [EmailQueue] WHERE [EmailTo] LIKE @p0", "%" & email & "%")))
        EmailShop.RunEmailAshx()
        Dim mail = SentMail.WaitFor(email)
        Assert.Contains("invited", mail.Subject)
        Assert.Contains("Invited Person", mail.Text)
        Assert.Contains(Site.BaseUrl & "/admin/ResetPassword.aspx?key=" & key, mail.Text)

        ' A second click with the same address must be refused, and there must still be only one
        ' account row.
        s.Click("butInvite")
        Assert.Contains("E-mail address already exists as a user.", s.Alerts())
        Assert.Equal(1, CInt(Site.Scalar("SELECT COUNT(*) FROM [UserAccounts] WHERE [Email] = @p0", email)))
    End Sub
End Class
