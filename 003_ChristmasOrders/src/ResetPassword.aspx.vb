''' <summary>
''' Completes a password reset for the account found by a reset key. The key is read from the query
''' string and copied into a hidden field so postbacks still find the account, and the lookup is
''' cached per request. Load redirects when no account matches. The button saves the new password
''' only when both entries agree, then clears the key, unlocks the account and zeroes its login
''' attempts.
''' </summary>
Public Class ResetPassword
    Inherits System.Web.UI.Page

    Private m_uaUser As UserAccount

    Private ReadOnly Property SelectedUser As UserAccount
        Get
            If (m_uaUser Is Nothing) Then
                Dim strResetKey As String
                If (Not Request.QueryString("key") Is Nothing) Then
                    strResetKey = Request.QueryString("key")
                    hfResetKey.Value = strResetKey
                ElseIf (Not String.IsNullOrEmpty(hfResetKey.Value)) Then
                    strResetKey = hfResetKey.Value
                Else
                    strResetKey = Nothing
                End If
                If (strResetKey IsNot Nothing) Then
                    m_uaUser = UserAccount.LoadByPasswordResetKey(strResetKey)
                End If
            End If
            Return m_uaUser
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (SelectedUser Is Nothing) Then
            Response.Redirect("~/admin/")
            Return
        End If

        lblEmail.Text = SelectedUser.Email
    End Sub

    Private Sub butResetPassword_Click(sender As Object, e As EventArgs) Handles butResetPassword.Click
        If (Not Page.IsValid) Then
            Return
        ElseIf (SelectedUser Is Nothing) Then
            Return
        ElseIf (txtPassword1.Text <> txtPassword2.Text) Then
            phFinishError.Visible = True
            phFinishSuccess.Visible = False
        Else
            SelectedUser.SetPassword(txtPassword1.Text)
            SelectedUser.PasswordResetKey = Nothing
            SelectedUser.LockedOut = False
            SelectedUser.LoginAttempts = 0
            SelectedUser.Save()

            txtPassword1.Enabled = False
            txtPassword2.Enabled = False
            butResetPassword.Enabled = False

            phFinishError.Visible = False
            phFinishSuccess.Visible = True
        End If
    End Sub

End Class
