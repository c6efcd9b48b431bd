Public Class Layout
    Inherits System.Web.UI.MasterPage

    Protected ReadOnly Property VersionNumber As String
        Get
            Return System.Reflection.Assembly.GetExecutingAssembly().GetName.Version.ToString
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears the signed-in user whenever any page using this master loads.
        State.LoggedInUser = Nothing
    End Sub
End Class
