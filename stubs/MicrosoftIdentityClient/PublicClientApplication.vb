' Stand-in for Microsoft.Identity.Client (MSAL, Microsoft sign-in), with only the members
' MicrosoftOAuth2.vb uses. Nothing is sent to Azure AD: the username/password token call issues a
' random opaque access token for the given user, valid for one hour.
Option Strict On

Imports System.Threading.Tasks

Public Enum AzureCloudInstance
    None = 0
    AzurePublic = 1
End Enum

Public Class PublicClientApplicationBuilder

    Private Sub New()
    End Sub

    Public Shared Function Create(clientId As String) As PublicClientApplicationBuilder
        Return New PublicClientApplicationBuilder()
    End Function

    Public Function WithRedirectUri(redirectUri As String) As PublicClientApplicationBuilder
        Return Me
    End Function

    ''' <summary>
    ''' The cloud instance and tenant are ignored here, unlike MSAL, which builds the sign-in
    ''' authority from them.
    ''' </summary>
    Public Function WithAuthority(azureCloudInstance As AzureCloudInstance, tenant As String, Optional validateAuthority As Boolean = True) As PublicClientApplicationBuilder
        Return Me
    End Function

    Public Function Build() As IPublicClientApplication
        Return New PublicClientApplication()
    End Function

End Class

Public Interface IPublicClientApplication
    Function AcquireTokenByUsernamePassword(scopes As IEnumerable(Of String), username As String, password As String) As AcquireTokenByUsernamePasswordParameterBuilder
End Interface

Friend Class PublicClientApplication
    Implements IPublicClientApplication

    ''' <summary>
    ''' Scopes and password are ignored, so any password gets a token, whereas MSAL's call fails for
    ''' a wrong password.
    ''' </summary>
    Public Function AcquireTokenByUsernamePassword(scopes As IEnumerable(Of String), username As String, password As String) As AcquireTokenByUsernamePasswordParameterBuilder Implements IPublicClientApplication.AcquireTokenByUsernamePassword
        Return New AcquireTokenByUsernamePasswordParameterBuilder(username)
    End Function

End Class

Public Class AcquireTokenByUsernamePasswordParameterBuilder

    Private m_strUsername As String

    Friend Sub New(strUsername As String)
        m_strUsername = strUsername
    End Sub

    Public Function ExecuteAsync() As Task(Of AuthenticationResult)
        Dim abytToken(31) As Byte

        Using rng As New Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(abytToken)
        End Using

        Return Task.FromResult(New AuthenticationResult(New Account(m_strUsername), Convert.ToBase64String(abytToken), DateTimeOffset.UtcNow.AddHours(1)))
    End Function

End Class

Public Class AuthenticationResult

    Public ReadOnly Property Account As IAccount
    Public ReadOnly Property AccessToken As String
    Public ReadOnly Property ExpiresOn As DateTimeOffset

    Friend Sub New(aAccount As IAccount, strAccessToken As String, dtoExpiresOn As DateTimeOffset)
        Account = aAccount
        AccessToken = strAccessToken
        ExpiresOn = dtoExpiresOn
    End Sub

End Class

Public Interface IAccount
    ReadOnly Property Username As String
End Interface

Friend Class Account
    Implements IAccount

    Public ReadOnly Property Username As String Implements IAccount.Username

    Friend Sub New(strUsername As String)
        Username = strUsername
    End Sub

End Class
