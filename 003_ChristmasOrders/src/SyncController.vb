Imports System.Web.Http

Public Class SyncController
    Inherits ApiController

    ''' <summary>
    ''' Invoked on a schedule to process any new uploaded orders.
    ''' </summary>
    <HttpGet()>
    <Route("api/sync/uploadOrders")>
    Public Function UploadOrders() As IHttpActionResult
        ' Any exception from the import is returned to the scheduler as a Fail status with the
        ' exception's message.
        Try
            Upload.ProcessUpload()

            Return Json(New With {.Status = "Success"})
        Catch Ex As Exception
            Return Me.InternalError(New With {.Status = "Fail", .Message = "There was an error uploading orders: " & Ex.Message})
        End Try
    End Function

    ''' <summary>
    ''' Invoked on a schedule to process any unsent e-mails.
    ''' </summary>
    <Route("api/sync/sendEmails")>
    <HttpGet()>
    Public Async Function SendEmails() As Task(Of IHttpActionResult)
        Try
            ' This is awaited inside the Try so that failures raised while mail is being sent are
            ' caught here as well.
            Await EmailProcessor.ProcessAllMailAsync()

            Return Json(New With {.Status = "Success"})
        Catch Ex As Exception
            Return Me.InternalError(New With {.Status = "Fail", .Message = "There was an error processing e-mails: " & Ex.Message})
        End Try
    End Function
End Class
