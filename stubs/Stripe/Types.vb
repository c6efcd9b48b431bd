' Stand-in for Stripe.net (Stripe billing): the option, result and error types that
' StripePayment.ascx.vb uses, with only the members it uses.
Option Strict On

Public Class RequestOptions
    Public Property ApiKey As String
    Public Property IdempotencyKey As String
End Class

Public Class PaymentIntentCreateOptions
    ''' <summary>
    ''' In the smallest currency unit (cents).
    ''' </summary>
    Public Property Amount As Long?
    Public Property Currency As String
    Public Property Description As String
    Public Property ReceiptEmail As String
    Public Property Metadata As Dictionary(Of String, String)
End Class

Public Class PaymentIntentGetOptions
End Class

Public Class PaymentIntent
    Public Property Id As String
    Public Property ClientSecret As String
    Public ReadOnly Property Charges As New StripeList(Of Charge)
End Class

Public Class StripeList(Of T)
    Public ReadOnly Property Data As New List(Of T)
End Class

Public Class Charge
    Public Property Status As String
    Public Property FailureCode As String
    Public Property FailureMessage As String
End Class

''' <summary>
''' The error the browser script reports ({"code": …, "message": …}), read with Newtonsoft.Json.
''' </summary>
Public Class StripeError
    Public Property Code As String
    Public Property Message As String
End Class
