' Admin-area master page that brands the navbar with the configured main page title plus " Admin",
' and exposes the running assembly's version for its markup.
Imports System.Reflection

Public Class Admin
    Inherits System.Web.UI.MasterPage

    Protected ReadOnly Property VersionNumber As String
        Get
            Return Assembly.GetExecutingAssembly().GetName().Version.ToString()
        End Get
    End Property

    Private Sub Admin_Load(sender As Object, e As EventArgs) Handles Me.Load
        bnNavbar.Brand = Config.MainScreenPageTitle & " Admin"
    End Sub
End Class
