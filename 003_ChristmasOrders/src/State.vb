' Keeps per-request state for the web application: the login session, the signed-in user and the
' order being built. CurrentSession finds the UserSession named by the UserSessionID cookie, or
' creates and saves a new one. LoggedInUser reads that session's UserID and caches the loaded
' account in HttpContext.Items for the rest of the request. CurrentOrder works the same way from
' the HeaderID cookie. Every member uses HttpContext.Current, so they only work while a request is
' being handled.
Imports TorreRen
Imports System.Web

Public NotInheritable Class State
    Private Sub New()
    End Sub

    ' Retrieves the currently logged-in user account, or Nothing if not logged in.
    ' The account is reloaded if it is no longer cached for this request.
    ' Setting this property to Nothing clears the user account and will force a login, setting it to an
    ' actual user account will mark that user as logged on.
    Private Const LOGIN_EXPIRY_MINUTES As Integer = 60
    Public Shared Property LoggedInUser() As UserAccount
        Get
            Dim lgID As Guid? = State.CurrentSession.UserID
            Dim acAccount As UserAccount = DirectCast(HttpContext.Current.Items("User"), UserAccount)

            ' Reloads when nothing is cached but the session names a user, or when the cached
            ' account differs from the session's user; for example, a cached account with ID A
            ' while the session holds B triggers LoadByID(B).
            If (acAccount Is Nothing AndAlso lgID IsNot Nothing) OrElse (acAccount IsNot Nothing AndAlso lgID IsNot Nothing AndAlso acAccount.ID <> lgID.Value) Then
                acAccount = UserAccount.LoadByID(lgID.Value)

                ' A disabled account is treated as not logged in, so the getter returns Nothing
                ' for it.
                If acAccount IsNot Nothing AndAlso Not acAccount.Enabled Then
                    acAccount = Nothing
                End If

                HttpContext.Current.Items("User") = acAccount
            End If

            Return acAccount
        End Get
        Set(value As UserAccount)
            Dim usSession As UserSession = State.CurrentSession
            If value Is Nothing Then
                HttpContext.Current.Items("User") = Nothing

                ' Clearing both fields and saving logs the user out in the stored session, not
                ' just for this request.
                usSession.UserID = Nothing
                usSession.ExpiryUtc = Nothing
                usSession.Save()

            Else
                HttpContext.Current.Items("User") = value

                usSession.UserID = value.ID
                ' Starts a sliding window: CurrentSession pushes ExpiryUtc forward by the same 60
                ' minutes whenever it loads this session on a later request.
                usSession.ExpiryUtc = Date.UtcNow.AddMinutes(LOGIN_EXPIRY_MINUTES)
                usSession.Save()
            End If
        End Set
    End Property

    ' Retrieves the current OrderHeader from the HeaderID cookie, or Nothing if there is none.
    Public Shared Property CurrentOrder As OrderHeader
        Get
            Dim ohHeader As OrderHeader = DirectCast(HttpContext.Current.Items("OrderHeader"), OrderHeader)
            Dim hdrID As Guid
            ' A missing or unparseable cookie skips loading entirely, so whatever is already
            ' cached in Items for this request is returned unchanged.
            If HttpContext.Current.Request.Cookies("HeaderID") IsNot Nothing AndAlso Guid.TryParse(HttpContext.Current.Request.Cookies("HeaderID").Value, hdrID) Then
                ' If the cached header's ID differs from the cookie's, the cached one is dropped
                ' and the order the cookie names is loaded instead.
                If ohHeader IsNot Nothing AndAlso ohHeader.ID <> hdrID Then
                    ohHeader = Nothing
                    HttpContext.Current.Items("OrderHeader") = Nothing
                End If

                If ohHeader Is Nothing Then
                    ohHeader = OrderHeader.LoadByID(hdrID)

                    HttpContext.Current.Items("OrderHeader") = ohHeader
                End If
            End If

            Return ohHeader
        End Get
        Set(value As OrderHeader)
            HttpContext.Current.Items("OrderHeader") = value
            If value Is Nothing AndAlso HttpContext.Current.Request.Cookies("HeaderID") IsNot Nothing Then
                ' Giving the response cookie a past expiry makes the browser delete it; this is
                ' done only when the request actually carried the cookie.
                HttpContext.Current.Response.Cookies("HeaderID").Expires = DateTime.Now.AddYears(-1)
            ElseIf value IsNot Nothing Then
                ' No expiry is set, so this is a browser-session cookie.
                HttpContext.Current.Response.Cookies.Add(New HttpCookie("HeaderID", value.ID.ToString))
            End If
        End Set
    End Property

    Public Shared ReadOnly Property CurrentSession As UserSession
        Get
            Dim usSession As UserSession = DirectCast(HttpContext.Current.Items("UserSession"), UserSession)
            If usSession Is Nothing Then
                Dim sesid As Guid
                ' Needs both a cookie that is present and a valid Guid; otherwise, or if Load
                ' finds nothing, a new session is created below.
                If HttpContext.Current.Request.Cookies.AllKeys.Contains("UserSessionID") AndAlso Guid.TryParse(HttpContext.Current.Request.Cookies("UserSessionID").Value, sesid) Then
                    usSession = UserSession.Load(sesid)
                End If

                If usSession IsNot Nothing Then
                    ' Only a logged-in session that has an expiry is extended and saved; an
                    ' anonymous session is returned without saving.
                    If usSession.UserID IsNot Nothing AndAlso usSession.ExpiryUtc IsNot Nothing Then
                        usSession.ExpiryUtc = Date.UtcNow.AddMinutes(LOGIN_EXPIRY_MINUTES)
                        usSession.Save()
                    End If

                Else
                    ' The session is saved before its ID goes into the cookie, so the next request
                    ' can load it by that ID.
                    usSession = New UserSession
                    usSession.Save()

                    HttpContext.Current.Items("UserSession") = usSession
                    HttpContext.Current.Response.Cookies.Add(New HttpCookie("UserSessionID", usSession.ID.ToString))
                End If
            End If

            Return usSession
        End Get
    End Property

End Class
