' Stand-in for Stripe.net (Stripe billing), with only the members StripePayment.ascx.vb uses.
' Payment intents live in this process's memory, never at Stripe. A new intent has status
' "requires_payment_method" and no charge, so every payment reads as unpaid; only a test's own call
' to AddTestCharge adds a charge.
Option Strict On

Public Class PaymentIntentService

    Private Shared ms_dicIntents As New Dictionary(Of String, PaymentIntent)

    Public Function Create(options As PaymentIntentCreateOptions, Optional requestOptions As RequestOptions = Nothing) As PaymentIntent
        Dim strID As String = "pi_" & Guid.NewGuid().ToString("N").Substring(0, 24)
        Dim piIntent As New PaymentIntent With {
            .Id = strID,
            .ClientSecret = strID & "_secret_" & Guid.NewGuid().ToString("N").Substring(0, 24),
            .Status = "requires_payment_method"}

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

    ''' <summary>
    ''' Test-only: adds a charge with the given status ("succeeded", "pending" or "failed") to an
    ''' intent made by Create, as if the customer's card had been charged.
    ''' </summary>
    Public Shared Sub AddTestCharge(id As String, status As String, Optional failureCode As String = Nothing, Optional failureMessage As String = Nothing)
        SyncLock ms_dicIntents
            Dim piIntent As PaymentIntent = ms_dicIntents(id)

            piIntent.Charges.Data.Add(New Charge With {.Status = status, .FailureCode = failureCode, .FailureMessage = failureMessage})
            Select Case status
                Case "succeeded"
                    piIntent.Status = "succeeded"
                Case "pending"
                    piIntent.Status = "processing"
                Case Else
                    piIntent.Status = "requires_payment_method"
            End Select
        End SyncLock
    End Sub

End Class
