''' <summary>
''' Redirects anonymous visitors to login; otherwise it binds orders from LoadFiltered with only the
''' third filter set to True, on every request including postbacks.
''' </summary>
Public Class UploadedOrders
    Inherits System.Web.UI.Page

	Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		If (State.LoggedInUser Is Nothing) Then
			Response.Redirect("~/admin/Login.aspx")
			Response.End()
			Return
		End If

		lvOrders.DataSource = OrderHeader.LoadFiltered(Nothing, Nothing, True)
		lvOrders.DataBind()
    End Sub

End Class
