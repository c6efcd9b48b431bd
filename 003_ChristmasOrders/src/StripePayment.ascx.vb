' Embeds a Stripe card payment in a page. When first needed, the control creates a PaymentIntent
' from its ViewState-backed settings and keeps only the intent's id in ViewState. Pre-render
' passes the client secret and publishable key to a client script, which posts back to this
' control. RaisePostBackEvent then either reports a client-side error or reloads the intent from
' Stripe and raises success, processing or failure from its charge status. OrderID, Amount,
' Currency, Description, CustomerEmail and IdempotencyKey must be set before the intent is first
' created, because later changes are not sent to Stripe.
Imports Newtonsoft.Json
Imports Stripe
Imports System.Web
Imports System.Web.UI


Public Class StripePayment
    Inherits UserControl
    Implements IPostBackEventHandler

    Public Event PaymentSuccess(sender As Object, e As PaymentEventArgs)
    Public Event PaymentProcessing(sender As Object, e As PaymentEventArgs)
    Public Event PaymentFailed(sender As Object, e As PaymentFailedEventArgs)

    ''' <summary>
    ''' Caches the intent for the current request only, and across postbacks only its id survives in
    ''' ViewState.
    ''' </summary>
    Private m_piIntent As PaymentIntent

    Public Property OrderID As String
        Set(value As String)
            ViewState("OrderID") = value
        End Set
        Get
            Return ViewState("OrderID")
        End Get
    End Property
    ''' <summary>
    ''' An unset amount reads as 0.
    ''' </summary>
    <ComponentModel.DefaultValue(GetType(Decimal), "0")>
    Public Property Amount As Decimal
        Set(value As Decimal)
            ViewState("Amount") = value
        End Set
        Get
            If ViewState("Amount") Is Nothing Then
                Return 0
            Else
                Return CDec(ViewState("Amount"))
            End If
        End Get
    End Property
    <ComponentModel.DefaultValue("aud")>
    Public Property Currency As String
        Set(value As String)
            ViewState("Currency") = value
        End Set
        Get
            If ViewState("Currency") Is Nothing Then
                Return "aud"
            Else
                Return ViewState("Currency")
            End If
        End Get
    End Property
    Public Property CustomerEmail As String
        Set(value As String)
            ViewState("CustomerEmail") = value
        End Set
        Get
            Return ViewState("CustomerEmail")
        End Get
    End Property
    Public Property Description As String
        Set(value As String)
            ViewState("Description") = value
        End Set
        Get
            Return ViewState("Description")
        End Get
    End Property
    ''' <summary>
    ''' This key is sent with every Stripe request from this control, so repeating a create with the
    ''' same key returns the intent from the first attempt rather than a second one.
    ''' </summary>
    Public Property IdempotencyKey As String
        Set(value As String)
            ViewState("IdempotencyKey") = value
        End Set
        Get
            Return ViewState("IdempotencyKey")
        End Get
    End Property

    ''' <summary>
    ''' The first read in a request creates a new intent at Stripe when no id is stored, or fetches
    ''' the stored one otherwise, and later reads in that request make no further call. Once
    ''' RaisePostBackEvent clears the stored id, the next read creates a fresh intent.
    ''' </summary>
    Protected ReadOnly Property PaymentIntent As PaymentIntent
        Get
            If m_piIntent Is Nothing Then
                If ViewState("PaymentIntentID") Is Nothing Then
                    m_piIntent = GeneratePaymentIntent()
                    ViewState("PaymentIntentID") = m_piIntent.Id
                Else
                    m_piIntent = LoadPaymentIntent(ViewState("PaymentIntentID"))
                End If
            End If

            Return m_piIntent
        End Get
    End Property

    Protected Overrides Sub OnPreRender(e As EventArgs)
        If Visible Then
            Page.ClientScript.RegisterClientScriptInclude(GetType(StripePayment), "stripeCdn", "https://js.stripe.com/v3/")
            Page.ClientScript.RegisterClientScriptInclude(GetType(StripePayment), "stripeJs", ResolveClientUrl("~/js/stripe.js"))
            ' JavaScriptStringEncode keeps quotes or backslashes in the key or secret from ending
            ' the JavaScript string early. UniqueID lets the client post back to this control,
            ' which ASP.NET routes to RaisePostBackEvent.
            ScriptManager.RegisterStartupScript(Me, GetType(StripePayment), "initStripe", "var myStripe = new ValtatiaStripe(""" & HttpUtility.JavaScriptStringEncode(Config.StripeClientApiKey) & """, """ & HttpUtility.JavaScriptStringEncode(PaymentIntent.ClientSecret) & """, ""#stripe_card_element"", """ & UniqueID & """);", True)
        End If

        MyBase.OnPreRender(e)
    End Sub

    ''' <summary>
    ''' Reading the reference creates the intent if none exists yet.
    ''' </summary>
    Public Overloads Function GetPaymentReference() As String
        Return PaymentIntent.Id
    End Function

    Public Overloads Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        ' A non-empty argument is a JSON error object from the client script. The stored intent id
        ' is kept, so another attempt reuses the same intent.
        If eventArgument IsNot Nothing AndAlso eventArgument.Length > 0 Then
            Dim err As StripeError = JsonConvert.DeserializeObject(Of StripeError)(eventArgument)
            RaiseEvent PaymentFailed(Me, New PaymentFailedEventArgs(Amount, Currency, ViewState("PaymentIntentID"), "error", err.Code, err.Message))
        Else
            ' An empty argument means the client has finished, so the intent is fetched from
            ' Stripe to see its current charges.
            Dim pi As PaymentIntent = LoadPaymentIntent(ViewState("PaymentIntentID"))

            If pi.Charges.Data.Count > 0 Then
                ' Takes the charge at the highest index, so with three charges it reads Data(2).
                Dim ch As Charge = pi.Charges.Data(pi.Charges.Data.Count - 1)
                'Later payments will be processed via a webhook, but there's nothing stopping us from also raising the event here. Problem is, we may receive the same success notifications twice. So set the ViewState("PaymentIntentID") to nothing on success, so that the web hook notification does not get processed twice.
                ViewState("PaymentIntentID") = Nothing

                ' A status other than these three raises no event, though the stored id has
                ' already been cleared.
                Select Case ch.Status
                    Case "succeeded"
                        RaiseEvent PaymentSuccess(Me, New PaymentEventArgs(Amount, Currency, pi.Id, ch.Status))
                    Case "pending"
                        RaiseEvent PaymentProcessing(Me, New PaymentEventArgs(Amount, Currency, pi.Id, ch.Status))
                    Case "failed"
                        RaiseEvent PaymentFailed(Me, New PaymentFailedEventArgs(Amount, Currency, pi.Id, ch.Status, ch.FailureCode, ch.FailureMessage))
                End Select
            Else
                RaiseEvent PaymentFailed(Me, New PaymentFailedEventArgs(Amount, Currency, pi.Id, "error", "unknown", "unknown"))
            End If
        End If
    End Sub

    Private Function GeneratePaymentIntent() As PaymentIntent
        Dim ro As New RequestOptions() With {.ApiKey = Config.StripeServerApiKey, .IdempotencyKey = IdempotencyKey}
        ' Amount is converted to the smallest currency unit Stripe expects, so 12.50 aud becomes
        ' 1250.
        Dim pc As New PaymentIntentCreateOptions() With {.Amount = Decimal.Multiply(Amount, 100), .Currency = Currency, .Description = Description, .ReceiptEmail = CustomerEmail, .Metadata = New Dictionary(Of String, String)}
        ' The intent carries the order it was created for as metadata.
        pc.Metadata.Add("OrderID", OrderID)
        Dim psIntent As New PaymentIntentService()
        Return psIntent.Create(pc, ro)
    End Function

    Private Function LoadPaymentIntent(strPaymentIntentID As String) As PaymentIntent
        Dim ro As New RequestOptions() With {.ApiKey = Config.StripeServerApiKey, .IdempotencyKey = IdempotencyKey}
        Dim psIntent As New PaymentIntentService()
        Return psIntent.Get(strPaymentIntentID, Nothing, ro)
    End Function
End Class

#Region "Event Args"
''' <summary>
''' Reports a successful or pending payment, with Reference holding the PaymentIntent id.
''' </summary>
Public Class PaymentEventArgs
    Inherits EventArgs

    Public ReadOnly Property Amount As Decimal
    Public ReadOnly Property Currency As String
    Public ReadOnly Property Reference As String
    Public ReadOnly Property Status As String

    Public Sub New(decAmount As Decimal, strCurrency As String, strReference As String, strStatus As String)
        Amount = decAmount
        Currency = strCurrency
        Reference = strReference
        Status = strStatus
    End Sub
End Class
''' <summary>
''' For a client-side error Status is "error" and the code and message come from the client's error
''' object. For a failed charge they come from the charge, and for an intent with no charges both
''' read "unknown".
''' </summary>
Public Class PaymentFailedEventArgs
    Inherits EventArgs

    Public ReadOnly Property Amount As Decimal
    Public ReadOnly Property Currency As String
    Public ReadOnly Property Status As String
    Public ReadOnly Property Reference As String
    Public ReadOnly Property FailureCode As String
    Public ReadOnly Property FailureMessage As String

    Public Sub New(decAmount As Decimal, strCurrency As String, strReference As String, strStatus As String, strFailureCode As String, strFailureMessage As String)
        Amount = decAmount
        Currency = strCurrency
        Reference = strReference
        Status = strStatus
        FailureCode = strFailureCode
        FailureMessage = strFailureMessage
    End Sub
End Class
#End Region
