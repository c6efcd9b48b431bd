Option Strict On

Imports System.Threading.Tasks
Imports MailKit.Security

Namespace OAuth2.Smtp

    ''' <summary>
    ''' An OAuth 2 access token: AUTH XOAUTH2 with "user=…^Aauth=Bearer …^A^A".
    ''' </summary>
    Public Class SmtpAuthProviderXOAuth2
        Inherits SmtpAuthProvider

        Private m_strUsername As String
        Private m_strAccessToken As String

        Public Sub New(strUsername As String, strAccessToken As String)
            m_strUsername = strUsername
            m_strAccessToken = strAccessToken
        End Sub

        ''' <summary>
        ''' MailKit's SaslMechanismOAuth2 builds the XOAUTH2 string from these two values. Nothing
        ''' here checks the token's age or refreshes it, so an expired token is found only when the
        ''' server refuses the authentication.
        ''' </summary>
        Friend Overrides Function AuthenticateAsync(scClient As MailKit.Net.Smtp.SmtpClient) As Task
            Return scClient.AuthenticateAsync(New SaslMechanismOAuth2(m_strUsername, m_strAccessToken))
        End Function

    End Class

End Namespace
