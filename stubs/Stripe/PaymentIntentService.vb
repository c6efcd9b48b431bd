' Stand-in for Stripe.net (Stripe billing), with only the members StripePayment.ascx.vb uses.
' Payment intents live in this process's memory, never at Stripe. A new intent has no charge, so
' every payment reads as unpaid.
Option Strict On

Public Class PaymentIntentService

    Private Shared ms_dicIntents As New Dictionary(Of String, PaymentIntent)

    Public Function Create(options As PaymentIntentCreateOptions, Optional requestOptions As RequestOptions = Nothing) As PaymentIntent
        Dim strID As String = "pi_" & Guid.NewGuid().ToString("N").Substring(0, 24)
        Dim piIntent As New PaymentIntent With {
            .Id = strID,
            .ClientSecret = strID & "_secret_" & Guid.NewGuid().ToString("N").Substring(0, 24)}

        SyncLock ms_dicIntents
            ms_dicIntents.Add(strID, piIntent)
        End SyncLock

        Return piIntent
    End Function

    Public Function [Get](id As String, Optional options As PaymentIntentGetOptions = Nothing, Optional requestOptions As RequestOptions = Nothing) As PaymentIntent
        SyncLock ms_dicIntents
            If id Is Nothing OrElse Not ms_dicIntents.ContainsKey(id) Then Throw New ArgumentException("No such payment_intent: '" & id & "'")
            Return ms_dicIntents(id)
        End SyncLock
    End Function

End Class
