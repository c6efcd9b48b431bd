Imports Xunit

''' <summary>
''' Set-up shared by the customer-flow tests: two test products (a weighed ham at 20.00/kg and a
''' pudding at 12.50 each) and a browser walked through Customer and EnterOrder.
''' </summary>
Friend Module OrderSupport
    Public ReadOnly Property HamID As Integer
        Get
            Return ProductID("TST-HAM", "Test Meat", "Test ham", True, 20D, 900)
        End Get
    End Property

    Public ReadOnly Property PuddingID As Integer
        Get
            Return ProductID("TST-PUD", "Test Desserts", "Test pudding", False, 12.5D, 901)
        End Get
    End Property

    ' The product with this code, inserted first when it is missing.
    Private Function ProductID(code As String, category As String, name As String, weightBased As Boolean, price As Decimal, sortOrder As Integer) As Integer
        Site.Scalar("INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], [Tax], [Price], [SortOrder]) SELECT @p0, @p1, @p2, @p3, 0, @p4, @p5 WHERE NOT EXISTS (SELECT 1 FROM [Product] WHERE [Code] = @p1)",
                    category, code, name, weightBased, price, sortOrder)
        Return CInt(Site.Scalar("SELECT [ID] FROM [Product] WHERE [Code] = @p0", code))
    End Function

    Public Function UniqueEmail() As String
        Return "c" & Guid.NewGuid().ToString("N").Substring(0, 10) & "@example.com"
    End Function

    ''' <summary>Fills Customer.aspx with valid details and clicks Next.</summary>
    Public Sub EnterCustomer(s As Site, email As String)
        s.Get("/Customer.aspx")
        s.SetField("txtFirstName", "Ann")
        s.SetField("txtLastName", "Tester")
        s.SetField("txtEmail", email)
        s.SetField("txtCity", "Hobart")
        s.SetField("cmbState", "TAS")
        s.SetField("txtPostcode", "7000")
        s.SetField("txtPhone", "0400 000 000")
        s.SetField("dpDeliveryDate", Date.Today.AddDays(7).ToString("yyyy-MM-dd"))
        s.Click("butNext")
    End Sub

    ''' <summary>Sets the quantity box of one product on EnterOrder.aspx (found by its hidden product ID).</summary>
    Public Sub SetQuantity(s As Site, productID As Integer, quantity As String)
        Dim hidden = s.FieldNames("hfProductID").Single(Function(n) s.Fields(n) = productID.ToString())
        s.Fields(hidden.Substring(0, hidden.Length - "hfProductID".Length) & "txtQuantity") = quantity
    End Sub

    Public Function QuantityShown(s As Site, productID As Integer) As String
        Dim hidden = s.FieldNames("hfProductID").Single(Function(n) s.Fields(n) = productID.ToString())
        Return s.Fields(hidden.Substring(0, hidden.Length - "hfProductID".Length) & "txtQuantity")
    End Function

    ''' <summary>A new browser with an order of the given ham (kg) and puddings, standing on Deposit.aspx.</summary>
    Public Function OrderAtDeposit(ham As String, puddings As String, Optional email As String = Nothing) As Site
        Dim h = HamID, p = PuddingID
        Dim s As New Site()
        EnterCustomer(s, If(email, UniqueEmail()))
        SetQuantity(s, h, ham)
        SetQuantity(s, p, puddings)
        s.Click("butNext")
        Assert.Equal("/Deposit.aspx", s.Path)
        Return s
    End Function

    ''' <summary>The ID of the browser's current order (HeaderID cookie).</summary>
    Public Function OrderID(s As Site) As Guid
        Return Guid.Parse(s.Cookies.GetCookies(New Uri(Site.BaseUrl))("HeaderID").Value)
    End Function

    Public Function OrderValue(id As Guid, column As String) As Object
        Return Site.Scalar("SELECT [" & column & "] FROM [OrderHeader] WHERE [ID] = @p0", id)
    End Function

    Public Function ConfigValue(key As String) As String
        Return CStr(Site.Scalar("SELECT [Value] FROM [Config] WHERE [Key] = @p0", key))
    End Function
End Module
