Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Web
Imports System.Web.Http.Controllers
Imports ChristmasOrders
Imports Xunit

Public Class AuthenticatedAttributeTests

    ''' <summary>
    ''' Runs the filter for GET api/product with the request's session already in
    ''' HttpContext.Items, so State needs no database.
    ''' </summary>
    Private Shared Function Authorize(usSession As UserSession, uaUser As UserAccount) As HttpResponseMessage
        HttpContext.Current = New HttpContext(New HttpRequest("", "http://127.0.0.1/api/product", ""), New HttpResponse(New StringWriter()))
        HttpContext.Current.Items("UserSession") = usSession
        HttpContext.Current.Items("User") = uaUser
        Try
            Dim hrmRequest As New HttpRequestMessage(HttpMethod.Get, "http://127.0.0.1/api/product")
            Dim acController As New AdminProductsController()
            Dim hccContext As New HttpControllerContext With {.Request = hrmRequest, .Controller = acController}
            acController.ControllerContext = hccContext
            Dim hacAction As New HttpActionContext With {.ControllerContext = hccContext}

            Call New AuthenticatedAttribute().OnAuthorization(hacAction)

            Return hacAction.Response
        Finally
            HttpContext.Current = Nothing
        End Try
    End Function

    <Fact>
    Public Sub NotLoggedIn_Answers401()
        Dim hrmResponse = Authorize(New UserSession(), Nothing)

        Assert.NotNull(hrmResponse)
        Assert.Equal(HttpStatusCode.Unauthorized, hrmResponse.StatusCode)
    End Sub

    <Fact>
    Public Sub LoggedIn_LetsTheRequestThrough()
        Dim uaUser As New UserAccount("Admin", "admin@example.com")

        Assert.Null(Authorize(New UserSession() With {.UserID = uaUser.ID}, uaUser))
    End Sub

End Class
