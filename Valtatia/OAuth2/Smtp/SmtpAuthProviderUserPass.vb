Option Strict On

Imports System.Threading.Tasks
Imports MailKit.Security

Namespace OAuth2.Smtp

    ''' <summary>
    ''' User name and password: AUTH PLAIN when the server offers it, otherwise AUTH LOGIN. With no
    ''' user name the client sends no AUTH at all.
    ''' </summary>
    Public Class SmtpAuthProviderUserPass
        Inherits SmtpAuthProvider

        Private m_strUsername As String
        Private m_strPassword As String

        Public Sub New(strUsername As String, strPassword As String)
            m_strUsername = strUsername
            m_strPassword = strPassword
        End Sub

        Friend Overrides Function AuthenticateAsync(scClient As MailKit.Net.Smtp.SmtpClient) As Task
            If String.IsNullOrEmpty(m_strUsername) Then Return Task.FromResult(0)

            If scClient.AuthenticationMechanisms.Contains("PLAIN") Then
                Return scClient.AuthenticateAsync(New SaslMechanismPlain(m_strUsername, If(m_strPassword, String.Empty)))
            Else
                Return scClient.AuthenticateAsync(New SaslMechanismLogin(m_strUsername, If(m_strPassword, String.Empty)))
            End If
        End Function

    End Class

End Namespace
