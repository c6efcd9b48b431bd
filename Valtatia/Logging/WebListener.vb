Option Strict On

Imports System.Globalization
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Threading.Tasks

Namespace Logging

    ''' <summary>
    ''' Posts each entry to a URL as an HTML form (application/x-www-form-urlencoded) with the fields
    ''' AppID, Level, Timestamp (local time, ISO 8601), Machine, Message and Exception. The post runs
    ''' on a background task; a failed post is dropped and never reaches the caller.
    ''' </summary>
    Public Class WebListener
        Inherits LogListener

        Private Shared ms_hcClient As New HttpClient() With {.Timeout = TimeSpan.FromSeconds(30)}

        Private m_strUrl As String
        Private m_gAppID As Guid

        Public Sub New(llLevel As LogLevel, strUrl As String, gAppID As Guid)
            MyBase.New(llLevel)
            m_strUrl = strUrl
            m_gAppID = gAppID
        End Sub

        Protected Overrides Sub WriteEntry(dTimestamp As Date, llLevel As LogLevel, strMessage As String, exError As Exception)
            Dim strBody As String = String.Join("&", {
                "AppID=" & WebUtility.UrlEncode(m_gAppID.ToString()),
                "Level=" & WebUtility.UrlEncode(llLevel.ToString()),
                "Timestamp=" & WebUtility.UrlEncode(dTimestamp.ToString("o", CultureInfo.InvariantCulture)),
                "Machine=" & WebUtility.UrlEncode(Environment.MachineName),
                "Message=" & WebUtility.UrlEncode(If(strMessage, String.Empty)),
                "Exception=" & WebUtility.UrlEncode(If(exError Is Nothing, String.Empty, exError.ToString()))})

            Task.Run(Async Function()
                         Try
                             Using scContent As New StringContent(strBody, Encoding.UTF8, "application/x-www-form-urlencoded")
                                 Using hrmReply = Await ms_hcClient.PostAsync(m_strUrl, scContent).ConfigureAwait(False)
                                 End Using
                             End Using
                         Catch ex As Exception
                             ' The log receiver being down must not affect the site.
                         End Try
                     End Function)
        End Sub

    End Class

End Namespace
