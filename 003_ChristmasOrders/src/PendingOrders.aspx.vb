''' <summary>
''' Admin list of the orders that OrderHeader.LoadFiltered returns when only its third filter is set
''' to False. A button runs one upload cycle through Upload.ProcessUpload, adds a success banner
''' once the call returns and rebinds the list. Visitors who are not logged in are sent to the login
''' page.
''' </summary>
Public Class PendingOrders
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If State.LoggedInUser Is Nothing Then
            Response.Redirect("~/admin/Login.aspx")
            Response.End()
            Return
        End If

        If Not IsPostBack Then
            PopulateList()
        End If
    End Sub

    Private Sub butUploadNow_Click(sender As Object, e As EventArgs) Handles butUploadNow.Click
        Upload.ProcessUpload()
        BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Upload cycle was executed", BannerAlertRenderer.AlertSeverityEnum.SeveritySuccess))
        PopulateList()
    End Sub

    Private Sub PopulateList()
        lvOrders.DataSource = OrderHeader.LoadFiltered(Nothing, Nothing, False)
        lvOrders.DataBind()

    End Sub

End Class
