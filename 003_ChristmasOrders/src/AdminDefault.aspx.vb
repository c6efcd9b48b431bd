''' <summary>
''' Admin landing page whose only logic sends a visitor with no logged-in user to the login page.
''' </summary>
Public Class AdminDefault
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If State.LoggedInUser Is Nothing Then
            Response.Redirect("~/admin/Login.aspx")
            Response.End()
        End If
    End Sub

End Class
