''' <summary>
''' Public start page: on first load it fills both tagline labels from configuration, replacing
''' %COMPANYNAME% with the company name, and sets the title; the begin button moves on to the
''' customer page.
''' </summary>
Public Class _Default
    Inherits System.Web.UI.Page

    Private Sub _Default_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            lblFirstLine.Text = Config.MainScreenTagline1.Replace("%COMPANYNAME%", Config.CompanyName)
            lblSecondLine.Text = Config.MainScreenTagline2.Replace("%COMPANYNAME%", Config.CompanyName)
            Title = Config.MainScreenPageTitle
        End If
    End Sub

    Private Sub butBegin_Click(sender As Object, e As EventArgs) Handles butBegin.Click
        Response.Redirect("~\Customer.aspx")
    End Sub

End Class
