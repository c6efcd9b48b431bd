Imports System.Threading
Imports System.Web.Http.Controllers
Imports System.Web.Http.Filters

''' <summary>
''' Lets a Web API request through only when an admin is signed in (State.LoggedInUser);
''' otherwise it answers 401 with an empty JSON body and the action does not run.
''' </summary>
Public Class AuthenticatedAttribute
    Inherits AuthorizationFilterAttribute

    Public Overrides Sub OnAuthorization(actionContext As HttpActionContext)
        If State.LoggedInUser Is Nothing Then
            actionContext.Response = ApiControllerExtensions.Unauthorized(DirectCast(actionContext.ControllerContext.Controller, ApiController)).ExecuteAsync(CancellationToken.None).Result
        End If
    End Sub

End Class
