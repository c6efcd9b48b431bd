Option Strict On

Imports System.Threading.Tasks

Namespace OAuth2.Smtp

    ''' <summary>
    ''' How ExtendedSmtpClient signs in to the server after connecting.
    ''' </summary>
    Public MustInherit Class SmtpAuthProvider

        Friend MustOverride Function AuthenticateAsync(scClient As MailKit.Net.Smtp.SmtpClient) As Task

    End Class

End Namespace
