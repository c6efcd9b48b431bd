' Builds Web API replies for controllers. NotFound, Unauthorized and InternalError wrap a status
' code and an optional object in a CustomHttpActionResult, while NoContent returns the framework's
' StatusCodeResult. CustomHttpActionResult takes the controller's request when it is built. When
' the framework later calls ExecuteAsync, it serialises the object with Json.NET and returns a
' task that has already completed.
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Web.Http
Imports System.Web.Http.Results
Imports Newtonsoft.Json

Module ApiControllerExtensions

    ''' <summary>
    ''' Called on a controller as Me.NotFound(obj); with no object the reply is a bare 404 with no
    ''' body.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> Public Function NotFound(acController As ApiController, Optional objJson As Object = Nothing) As CustomHttpActionResult
        Return New CustomHttpActionResult(acController, HttpStatusCode.NotFound, objJson)
    End Function

    <Runtime.CompilerServices.Extension()> Public Function Unauthorized(acController As ApiController, Optional objJson As Object = Nothing) As CustomHttpActionResult
        Return New CustomHttpActionResult(acController, HttpStatusCode.Unauthorized, objJson)
    End Function

    ''' <summary>
    ''' A 204 never carries a body, so this uses the plain StatusCodeResult rather than
    ''' CustomHttpActionResult.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> Public Function NoContent(acController As ApiController) As StatusCodeResult
        Return New StatusCodeResult(HttpStatusCode.NoContent, acController)
    End Function

    <Runtime.CompilerServices.Extension()> Public Function InternalError(acController As ApiController, Optional objJson As Object = Nothing) As CustomHttpActionResult
        Return New CustomHttpActionResult(acController, HttpStatusCode.InternalServerError, objJson)
    End Function


    Public Class CustomHttpActionResult
        Implements IHttpActionResult

        Private m_hrmMessage As HttpRequestMessage
        Private m_hscCode As HttpStatusCode
        Private m_objJson As Object

        ''' <summary>
        ''' Reads acSource.Request here, so the controller must already have its request set when
        ''' the result is built; the object is only serialised later, in ExecuteAsync.
        ''' </summary>
        Public Sub New(acSource As ApiController, hscCode As HttpStatusCode, objJson As Object)
            m_hrmMessage = acSource.Request
            m_hscCode = hscCode
            m_objJson = objJson
        End Sub

        Public Function ExecuteAsync(cancellationToken As Threading.CancellationToken) As Threading.Tasks.Task(Of System.Net.Http.HttpResponseMessage) Implements IHttpActionResult.ExecuteAsync
            ' A body is labelled application/json. A null object gives no content at all, not the
            ' text "null": under Mono a zero-length content loses the status (the reply goes out as
            ' 200 with no headers).
            Dim hrmReply As HttpResponseMessage = New HttpResponseMessage(m_hscCode)

            If m_objJson IsNot Nothing Then
                hrmReply.Content = New StringContent(JsonConvert.SerializeObject(m_objJson), Encoding.UTF8, "application/json")
            End If
            ' Links the reply to the request it answers, which was taken from the controller when
            ' the result was built.
            hrmReply.RequestMessage = m_hrmMessage
            ' Nothing is awaited, so the finished response is wrapped in a completed task; the
            ' cancellation token is not consulted.
            Return Threading.Tasks.Task.FromResult(Of HttpResponseMessage)(hrmReply)
        End Function
    End Class
End Module
