''' <summary>
''' Starts a password reset. When the e-mail belongs to an account, a reset key is created and saved
''' before the reset e-mail goes out. Other exceptions are swallowed, so the same success panel
''' appears whether or not the address exists; a ThreadAbortException, as raised by a redirect, is
''' rethrown.
''' </summary>
Public Class ForgotPassword
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub butSendResetLink_Click(sender As Object, e As EventArgs) Handles butSendResetLink.Click
        If Not Page.IsValid Then Exit Sub

        Try
            Dim existingUser As UserAccount = UserAccount.LoadByEmail(txtEmail.Text)
            If existingUser IsNot Nothing Then
                existingUser.CreatePasswordResetKey()
                existingUser.Save()
                EmailProcessor.SendPasswordReset(existingUser)
            End If
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch
        End Try

        butSendResetLink.Enabled = False
        phBeginSuccess.Visible = True
    End Sub

End Class
