''' <summary>
''' Clears the logged-in user, then redirects to the admin login page and ends the response.
''' </summary>
Public Class Logout
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        State.LoggedInUser = Nothing

        Response.Redirect("~/admin/Login.aspx")
        Response.End()
    End Sub

End Class
