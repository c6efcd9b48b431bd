Imports System.Web
Imports System.Web.Services

''' <summary>
''' HTTP handler that runs Upload.ProcessUpload on each request, then marks the response plain text.
''' </summary>
Public Class Sync
    Implements System.Web.IHttpHandler

    Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        ' Runs before the content type is set, so an exception here ends the request first.
        Upload.ProcessUpload()

        context.Response.ContentType = "text/plain"
    End Sub

    ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            ' False makes ASP.NET create a new handler instance for each request instead of
            ' pooling one.
            Return False
        End Get
    End Property

End Class
