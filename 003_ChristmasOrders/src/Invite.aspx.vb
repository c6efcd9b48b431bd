''' <summary>
''' Lets a logged-in admin invite a new user by e-mail. An address that already belongs to an
''' account is refused with an error banner. Otherwise a new account is built from the display name
''' and e-mail, given a password reset key and saved, and only then is the invitation sent. Any
''' exception in these steps shows up as an error banner with its message and does not propagate.
''' </summary>
Public Class Invite
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If State.LoggedInUser Is Nothing Then
            Response.Redirect("~/admin/Login.aspx")
            Response.End()
        End If
    End Sub

    Private Sub butInvite_Click(sender As Object, e As EventArgs) Handles butInvite.Click
        Try
            Dim newUser As UserAccount = UserAccount.LoadByEmail(txtEmail.Text)
            If newUser IsNot Nothing Then
                BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("E-mail address already exists as a user.", BannerAlertRenderer.AlertSeverityEnum.SeverityError))
                Exit Sub
            End If

            newUser = New UserAccount(txtDisplayName.Text, txtEmail.Text)
            newUser.CreatePasswordResetKey()
            newUser.Save()
            EmailProcessor.SendInvitation(newUser)
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("User invitation sent.", BannerAlertRenderer.AlertSeverityEnum.SeveritySuccess))
        Catch ex As Exception
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Error inviting user: " & ex.Message, BannerAlertRenderer.AlertSeverityEnum.SeverityError))
        End Try
    End Sub

End Class
