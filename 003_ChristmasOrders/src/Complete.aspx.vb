''' <summary>
''' On load, expires the HeaderID cookie and abandons the session so the next request starts fresh.
''' </summary>
Public Class Complete
  Inherits System.Web.UI.Page

  Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    If Response.Cookies("HeaderID") IsNot Nothing Then
      ' An expiry date in the past tells the browser to delete the cookie.
      Response.Cookies("HeaderID").Expires = DateTime.Now.AddDays(-1R)
    End If
    Session.Abandon()
  End Sub
End Class
