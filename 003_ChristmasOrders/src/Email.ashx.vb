' Web handler that awaits EmailProcessor.ProcessAllMailAsync on each request, then returns an
' empty plain-text response.
Imports System.Threading.Tasks
Imports System.Web

Public Class Email
    Inherits HttpTaskAsyncHandler

    Public Overrides Async Function ProcessRequestAsync(context As HttpContext) As Task

        Await EmailProcessor.ProcessAllMailAsync()

        context.Response.ContentType = "text/plain"

    End Function

End Class
