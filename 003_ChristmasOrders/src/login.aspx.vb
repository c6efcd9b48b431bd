Public Class Login
    Inherits System.Web.UI.Page

    Private Sub butLogIn_Click(sender As Object, e As EventArgs) Handles butLogIn.Click
        ' Response.Redirect ends the request by raising ThreadAbortException. The bare Catch
        ' cannot keep it, because the runtime re-raises it, so the lines after the redirect do not
        ' run.
        Try
            ' do basic validation to identify invalid logins early
            If String.IsNullOrEmpty(txtUsername.Text) = False AndAlso String.IsNullOrEmpty(txtPassword.Text) = False Then
                ' fetch the user account to check
                Dim account As UserAccount = UserAccount.LoadByEmail(txtUsername.Text)

                ' check the account exists, that it is enabled and that the password matches
                If account IsNot Nothing AndAlso account.Enabled AndAlso account.VerifyPassword(txtPassword.Text) Then
                    ' password verified, save user to session and redirect to the last point they were after
                    State.LoggedInUser = account

                    ' Anything that fails the local check falls back to the admin default.
                    If Request.Params("return") IsNot Nothing AndAlso IsLocalReturnUrl(Request.Params("return")) Then
                        Response.Redirect(Request.Params("return"))
                    Else
                        ' no return path, go to the default location
                        Response.Redirect("~/admin/Default.aspx")
                    End If
                    Response.End()
                    Return
                End If
            End If
        Catch
            ' ignore exceptions, user will just get an unhelpful message
        End Try

        ' if we got here, no success
        lblError.Text = "Login failed. Check your username and password, then try again."
    End Sub

    ''' <summary>
    ''' Accepts only paths on this site, such as "/x" or "~/x". "//host" and "/\host" are refused,
    ''' as browsers read them as another host.
    ''' </summary>
    Private Shared Function IsLocalReturnUrl(url As String) As Boolean
        If String.IsNullOrEmpty(url) Then Return False
        If url(0) = "/"c Then
            Return url.Length = 1 OrElse (url(1) <> "/"c AndAlso url(1) <> "\"c)
        End If
        If url.Length > 1 AndAlso url(0) = "~"c AndAlso url(1) = "/"c Then
            Return url.Length = 2 OrElse (url(2) <> "/"c AndAlso url(2) <> "\"c)
        End If
        Return False
    End Function
End Class
