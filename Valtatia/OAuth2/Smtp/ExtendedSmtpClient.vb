Option Strict On

Imports System.Net.Mail
Imports System.Threading.Tasks
Imports MailKit.Security
Imports MimeKit

Namespace OAuth2.Smtp

    ''' <summary>
    ''' Sends a System.Net.Mail message over SMTP with a pluggable AUTH (user/password or XOAUTH2),
    ''' which System.Net.Mail.SmtpClient cannot do. Each send opens its own connection.
    ''' </summary>
    Public Class ExtendedSmtpClient

        Private m_strHost As String
        Private m_intPort As Integer

        ''' <summary>
        ''' True: the connection is upgraded with STARTTLS before AUTH. False: plain text throughout.
        ''' </summary>
        Public Property EnableSsl As Boolean
        ''' <summary>
        ''' Nothing sends without AUTH.
        ''' </summary>
        Public Property AuthProvider As SmtpAuthProvider

        Public Sub New(strHost As String, intPort As Integer)
            m_strHost = strHost
            m_intPort = intPort
        End Sub

        ''' <summary>
        ''' Sends to every To, Cc and Bcc address; the Bcc header is not transmitted. Attachments
        ''' keep their Content-ID and inline disposition.
        ''' </summary>
        Public Async Function SendAsync(mmMessage As MailMessage) As Task
            Using mmMime As MimeMessage = MimeMessage.CreateFromMailMessage(mmMessage)
                Using scClient As New MailKit.Net.Smtp.SmtpClient()
                    Await scClient.ConnectAsync(m_strHost, m_intPort, If(EnableSsl, SecureSocketOptions.StartTls, SecureSocketOptions.None)).ConfigureAwait(False)
                    If AuthProvider IsNot Nothing Then Await AuthProvider.AuthenticateAsync(scClient).ConfigureAwait(False)
                    Await scClient.SendAsync(mmMime).ConfigureAwait(False)
                    Await scClient.DisconnectAsync(True).ConfigureAwait(False)
                End Using
            End Using
        End Function

    End Class

End Namespace
