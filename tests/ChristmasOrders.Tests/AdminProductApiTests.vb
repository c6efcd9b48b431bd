Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The product API, behind the admin login.</summary>
Public Class AdminProductApiTests

    ''' <summary>
    ''' The handler shares the Site's cookie container, so each request carries that browser's
    ''' login; the body is buffered so it can still be read after the client is disposed.
    ''' </summary>
    Private Shared Function Send(s As Site, method As HttpMethod, path As String, Optional json As String = Nothing) As HttpResponseMessage
        Using handler As New HttpClientHandler With {.CookieContainer = s.Cookies}
            Using client As New HttpClient(handler)
                Dim req As New HttpRequestMessage(method, Site.BaseUrl & path)
                If json IsNot Nothing Then req.Content = New StringContent(json, Encoding.UTF8, "application/json")
                Dim resp = client.SendAsync(req).Result
                resp.Content.LoadIntoBufferAsync().Wait()
                Return resp
            End Using
        End Using
    End Function

    Private Shared Function Body(resp As HttpResponseMessage) As String
        Return resp.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>
    ''' The product starts with SortOrder 0 and is found again by its unique code to get the ID the
    ''' database gave it.
    ''' </summary>
    Private Shared Function NewProduct() As Integer
        Dim code = UniqueName()
        Site.Scalar("INSERT INTO [Product] ([Category], [Code], [Name], [WeightBased], [Tax], [Price], [SortOrder]) VALUES ('Tests', @p0, 'API product', 0, 1, 3.5, 0)", code)
        Return CInt(Site.Scalar("SELECT [ID] FROM [Product] WHERE [Code] = @p0", code))
    End Function

    Private Shared Function SortOrders() As Dictionary(Of Integer, Integer)
        Dim result As New Dictionary(Of Integer, Integer)
        Using c As New SqlClient.SqlConnection(Site.ConnectionString)
            c.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT [ID], [SortOrder] FROM [Product]", c)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        ' A null SortOrder is counted as 0.
                        result(r.GetInt32(0)) = If(r.IsDBNull(1), 0, r.GetInt32(1))
                    End While
                End Using
            End Using
        End Using
        Return result
    End Function

    <Fact>
    Public Sub ProductApi_AnswersTheList_OneProduct_And404ForAnUnknownID()
        Dim id = NewProduct()
        Dim s = LoggedIn()

        Dim list = Send(s, HttpMethod.Get, "/api/product")
        Assert.Equal(HttpStatusCode.OK, list.StatusCode)
        Assert.Matches("""ID"":" & id & ",""Category"":""Tests""", Body(list))

        Dim one = Send(s, HttpMethod.Get, "/api/product/" & id)
        Assert.Equal(HttpStatusCode.OK, one.StatusCode)
        Assert.Matches("^\{""ID"":" & id & ",.*""Name"":""API product""", Body(one))

        ' 987654321 serves as an ID that no product has.
        Assert.Equal(HttpStatusCode.NotFound, Send(s, HttpMethod.Get, "/api/product/987654321").StatusCode)
    End Sub

    <Fact>
    Public Sub SetOrder_PlacesListedIDsFirst_SkipsUnknownAndRepeatedOnes_AndTheRestFollow()
        Dim a = NewProduct()
        Dim b = NewProduct()
        ' Product IDs in their current order, posted again at the end of the test to restore it.
        Dim before = SortOrders().OrderBy(Function(kv) kv.Value).Select(Function(kv) kv.Key).ToList()
        Dim s = LoggedIn()

        ' The list [b, unknown, a, b] must give b 0 and a 1: the unknown ID and the repeated b are
        ' skipped.
        Dim resp = Send(s, HttpMethod.Post, "/api/product/setOrder", "[" & b & ",987654321," & a & "," & b & "]")
        Assert.Equal(HttpStatusCode.OK, resp.StatusCode)

        Dim after = SortOrders()
        Assert.Equal(0, after(b))
        Assert.Equal(1, after(a))
        ' The sort orders must run 0 to count-1 with no gaps or repeats; with 20 products that is
        ' 0 to 19.
        Assert.Equal(Enumerable.Range(0, after.Count), after.Values.OrderBy(Function(v) v))
        Send(s, HttpMethod.Post, "/api/product/setOrder", "[" & String.Join(",", before) & "]")
    End Sub

    <Fact>
    Public Sub ProductApi_Answers401WithoutALogin()
        Dim s As New Site()
        ' Without a login the API must answer 401 rather than redirect to the login page.
        Assert.Equal(HttpStatusCode.Unauthorized, Send(s, HttpMethod.Get, "/api/product").StatusCode)
    End Sub
End Class
