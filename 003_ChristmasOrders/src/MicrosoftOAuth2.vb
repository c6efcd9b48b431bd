' Gets an access token for sending mail over SMTP from the Microsoft identity platform, using a
' username and password. AcquireEmailTokenAsync builds the public client application on first use
' and awaits the token request. ProcessResult then copies the account name, token and UTC expiry
' into fields that the read-only properties return. Writes and reads take the same lock, so a
' single property read never overlaps an update.
Imports System.Threading.Tasks
Imports Microsoft.Identity.Client

Public Class MicrosoftOAuth2
    Private Const CLIENT_ID As String = "YOUR_CLIENT_ID"
    Private Const REDIRECT_URI As String = "myapp://christmasorders"
    ''' <summary>
    ''' The "organizations" authority accepts work or school accounts from any tenant; the final
    ''' True passed to WithAuthority asks for the authority to be validated.
    ''' </summary>
    Private Const TENNANT_ID As String = "organizations"
    Private Const SCOPE As String = "https://outlook.office.com/SMTP.Send"

    Private m_objSyncRoot As New Object

    ' These variables will always be accessed from within a SyncLock m_objSyncRoot block.
    Private m_strUsername As String
    Private m_strToken As String
    Private m_dTokenExpiryUtc As Date

    Private m_pcaApplication As IPublicClientApplication

    Public ReadOnly Property Username As String
        Get
            SyncLock m_objSyncRoot
                Return m_strUsername
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property Token As String
        Get
            SyncLock m_objSyncRoot
                Return m_strToken
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property TokenExpiryUtc As Date
        Get
            SyncLock m_objSyncRoot
                Return m_dTokenExpiryUtc
            End SyncLock
        End Get
    End Property


    ''' <summary>
    ''' Created on the first token request and then reused, so later calls share one client
    ''' application and its token cache.
    ''' </summary>
    Private ReadOnly Property ThisApplication As IPublicClientApplication
        Get
            If m_pcaApplication Is Nothing Then
                m_pcaApplication = PublicClientApplicationBuilder.Create(CLIENT_ID).WithRedirectUri(REDIRECT_URI).WithAuthority(AzureCloudInstance.AzurePublic, TENNANT_ID, True).Build
            End If

            Return m_pcaApplication
        End Get
    End Property

    Private Sub ProcessResult(arResult As AuthenticationResult)
        SyncLock m_objSyncRoot
            m_strUsername = arResult.Account.Username
            m_strToken = arResult.AccessToken
            ' ExpiresOn is a DateTimeOffset; UtcDateTime turns it into a Date in UTC, matching the
            ' name TokenExpiryUtc.
            m_dTokenExpiryUtc = arResult.ExpiresOn.UtcDateTime
        End SyncLock
    End Sub

    Public Async Function AcquireEmailTokenAsync(strUsername As String, strPassword As String) As Task
        ' Requests only the SMTP.Send scope. If the request fails, the exception propagates out of
        ' the Await, ProcessResult is not reached, and the previous username, token and expiry
        ' stay as they were.
        Dim arResult As AuthenticationResult = Await ThisApplication.AcquireTokenByUsernamePassword(New String() {SCOPE}, strUsername, strPassword).ExecuteAsync
        ProcessResult(arResult)
    End Function

End Class
