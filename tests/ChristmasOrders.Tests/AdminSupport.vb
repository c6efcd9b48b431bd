Imports System.Text.RegularExpressions

''' <summary>
''' Set-up shared by the admin tests: accounts made the way the seed admin is (a row with a reset key
''' and no password) and given a password through ResetPassword.aspx, logged-in browsers, orders and
''' the buttons of one list row.
''' </summary>
Friend Module AdminSupport
    Public Const Password As String = "Secret-123"

    Public Function UniqueName() As String
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    ''' <summary>Inserts an enabled account with the given reset key and no password; returns its e-mail.</summary>
    Public Function NewAccountRow(key As String) As String
        Dim email = UniqueName().ToLowerInvariant() & "@example.com"
        Site.Scalar("INSERT INTO [UserAccounts] ([ID], [DisplayName], [Email], [PasswordSalt], [PasswordHash], [Enabled], [LockedOut], [LoginAttempts], [PasswordResetKey], [IsAdmin]) " &
                    "VALUES (@p0, @p1, @p2, NULL, NULL, 1, 0, 0, @p3, 1)", Guid.NewGuid(), "Test Admin", email, If(key, CObj(DBNull.Value)))
        Return email
    End Function

    ''' <summary>Sets the password through ResetPassword.aspx?key=…, as the reset e-mail's link does.</summary>
    Public Sub SetPassword(key As String, newPassword As String)
        Dim s As New Site()
        s.Get("/admin/ResetPassword.aspx?key=" & Uri.EscapeDataString(key))
        s.SetField("txtPassword1", newPassword)
        s.SetField("txtPassword2", newPassword)
        s.Click("butResetPassword")
    End Sub

    ''' <summary>A new account with Password set; returns its e-mail.</summary>
    Public Function NewAccount() As String
        Dim key = Guid.NewGuid().ToString("N")
        Dim email = NewAccountRow(key)
        SetPassword(key, Password)
        Return email
    End Function

    Public Sub LogIn(s As Site, email As String, pass As String)
        s.Get("/admin/Login.aspx")
        s.SetField("txtUsername", email)
        s.SetField("txtPassword", pass)
        s.Click("butLogIn")
    End Sub

    ''' <summary>A browser logged in with an account of its own.</summary>
    Public Function LoggedIn() As Site
        Dim s As New Site()
        LogIn(s, NewAccount(), Password)
        Xunit.Assert.Equal("/admin/Default.aspx", s.Path)
        Return s
    End Function

    ''' <summary>An order as the customer pages leave it: header and lines (priced at 10.00 in the shop).</summary>
    Public Function NewOrder(firstName As String, complete As Boolean, status As Integer, deposit As Decimal, ralbetoOrderID As Integer?, ParamArray lines()() As Object) As Guid
        Dim id = Guid.NewGuid()
        Site.Scalar("INSERT INTO [OrderHeader] ([ID], [FirstName], [LastName], [CompanyName], [Email], [Address1], [Address2], [City], [State], [Postcode], [Phone], [Deposit], [Entered], [DeliveryDate], [Notes], [Complete], [PaymentStatus], [PaymentReference], [RALBETOOrderID]) " &
                    "VALUES (@p0, @p1, 'Tester', '', @p2, '1 Main St', '', 'Hobart', 'TAS', '7000', '0400000000', @p3, @p4, @p5, 'Leave at the door', @p6, @p7, NULL, @p8)",
                    id, firstName, firstName.ToLowerInvariant() & "@example.com", deposit, Date.Now, Date.Today.AddDays(10), complete, status,
                    If(ralbetoOrderID.HasValue, CObj(ralbetoOrderID.Value), DBNull.Value))
        For Each l In lines
            Site.Scalar("INSERT INTO [OrderLine] ([ID], [HeaderID], [ProductID], [Quantity], [Unit], [Notes], [Taxable], [UnitPriceIncTax], [LineTotalIncTax]) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0, 10, @p6)",
                        Guid.NewGuid(), id, l(0), l(1), l(2), l(3), CDec(l(1)) * 10D)
        Next
        Return id
    End Function

    ''' <summary>The table row of the current page that contains text.</summary>
    Public Function Row(s As Site, text As String) As String
        Dim m = Regex.Matches(s.Html, "<tr\b.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().FirstOrDefault(Function(r) r.Value.Contains(text))
        If m Is Nothing Then Throw New Xunit.Sdk.XunitException("no row with " & text & " on " & s.Path)
        Return m.Value
    End Function

    ''' <summary>The full name of the submit button labelled label in the row that contains text.</summary>
    Public Function RowButton(s As Site, text As String, label As String) As String
        Dim m = Regex.Match(Row(s, text), "<input\b[^>]*\bname=""([^""]+)""[^>]*\bvalue=""" & Regex.Escape(label) & """[^>]*>|<input\b[^>]*\bvalue=""" & Regex.Escape(label) & """[^>]*\bname=""([^""]+)""[^>]*>")
        If Not m.Success Then Throw New Xunit.Sdk.XunitException("no " & label & " button in the row with " & text)
        Return If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value)
    End Function

    ''' <summary>The full name of the field whose name ends with nameEnd in the row that contains text.</summary>
    Public Function RowField(s As Site, text As String, nameEnd As String) As String
        Dim m = Regex.Match(Row(s, text), "\bname=""([^""]*\$" & Regex.Escape(nameEnd) & ")""")
        If Not m.Success Then Throw New Xunit.Sdk.XunitException("no " & nameEnd & " in the row with " & text)
        Return m.Groups(1).Value
    End Function
End Module
