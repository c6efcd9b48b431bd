' Admin view of queued e-mails that are still unsent, loaded with the configured send try limit. A
' user can send all of them, send one, or delete one. Each action reports its outcome in a banner
' alert and then rebinds the list, so it shows the queue as it now stands. The sends are
' asynchronous calls that the handlers block on until they finish.
Imports System.Web.UI.WebControls

Public Class PendingEmails
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If State.LoggedInUser Is Nothing Then
            Response.Redirect("~/admin/Login.aspx")
            Response.End()
            Return
        End If

        If Not IsPostBack Then
            PopulateEmails()
        End If
    End Sub

    Private Sub PopulateEmails()
        ' Runs on first load and again after every action, so the list is always rebuilt from
        ' storage and not from view state.
        lvEmails.DataSource = EmailQueue.LoadUnsent(Config.EmailSendTryLimit)
        lvEmails.DataBind()
    End Sub


    Private Sub butSendAllNow_Click(sender As Object, e As EventArgs) Handles butSendAllNow.Click
        Try
            ' GetAwaiter().GetResult() blocks until the send finishes. It rethrows the task's
            ' original exception, not an AggregateException, so the banner shows the real error
            ' message.
            EmailProcessor.ProcessAllMailAsync().GetAwaiter().GetResult()
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Successfully sent e-mails.", BannerAlertRenderer.AlertSeverityEnum.SeveritySuccess))
        Catch ex As Exception
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Error sending e-mails: " & ex.Message, BannerAlertRenderer.AlertSeverityEnum.SeverityError))
        End Try
        ' This call sits outside the Try, so the list refreshes whether sending succeeded or
        ' failed.
        PopulateEmails()
    End Sub

    Private Sub lvEmails_ItemCommand(sender As Object, e As ListViewCommandEventArgs) Handles lvEmails.ItemCommand
        If e.CommandName = "SendNow" Then
            Dim emailId As Guid
            ' CommandArgument carries the e-mail's ID. A value that does not parse makes the
            ' command do nothing and skips the refresh.
            If Guid.TryParse(e.CommandArgument, emailId) Then
                Try
                    ' Mono neither compiles VB pages with Async="true" nor waits for an Async Sub handler,
                    ' so the send is waited for here.
                    EmailProcessor.ProcessSingleEmailAsync(emailId).GetAwaiter().GetResult()
                    BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Successfully sent e-mail.", BannerAlertRenderer.AlertSeverityEnum.SeveritySuccess))
                Catch ex As Exception
                    BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Error sending e-mail: " & ex.Message, BannerAlertRenderer.AlertSeverityEnum.SeverityError))
                End Try
                PopulateEmails()
            End If
        ElseIf e.CommandName = "DeleteEmail" Then
            Dim emailId As Guid
            If Guid.TryParse(e.CommandArgument, emailId) Then
                Dim anEmail = EmailQueue.LoadByID(emailId)
                ' The ID can point at nothing, for example after a click on a stale list. That
                ' case gets an error banner and throws nothing.
                If anEmail IsNot Nothing Then
                    anEmail.Delete()
                    BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Deleted e-mail.", BannerAlertRenderer.AlertSeverityEnum.SeveritySuccess))
                Else
                    BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("E-mail ID not found.", BannerAlertRenderer.AlertSeverityEnum.SeverityError))
                End If
                PopulateEmails()
            End If
        End If
    End Sub

End Class
