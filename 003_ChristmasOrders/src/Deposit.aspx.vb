' Lets a customer set the deposit on the order held in State before that order is finished.
' Page_Load sends the user elsewhere unless the order exists, is complete with at least one line,
' and is still Unpaid. On first load it sets or clamps the deposit, saves it and shows the order
' details. butNext_Click checks the entered amount against the same minimum, then either marks the
' order Paid and emails it, or hands off to Payment.aspx. Cancel deletes the order and clears it
' from State.
Imports Valtatia.Logging

Public Class Deposit
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim ohOrder As OrderHeader = State.CurrentOrder

        If ohOrder Is Nothing Then
            Response.Redirect("~\")
            Exit Sub
        ElseIf Not (ohOrder.Complete AndAlso ohOrder.Lines.Count > 0) Then
            Response.Redirect("~\EnterOrder.aspx")
            Exit Sub
        ElseIf ohOrder.PaymentStatus <> PaymentStatusEnum.Unpaid Then
            ' Any status other than Unpaid means the deposit step is over, so the order is
            ' released from State before the redirect.
            State.CurrentOrder = Nothing
            Response.Redirect("~\Customer.aspx")
            Exit Sub
        End If

        dTotal.Visible = Config.ShowPrices
        butNext.Text = If(Config.EnableStripePayments, "Next >", "Finish")

        If IsPostBack = False Then

            ' A deposit of zero or less is treated as not yet chosen.
            If ohOrder.Deposit <= 0 Then
                ohOrder.Deposit = GetDefaultDepositAmount(ohOrder)
                ' The result is ignored because the order is saved either way; the ByRef argument
                ' clamps ohOrder.Deposit in place.
                CheckDepositAmount(ohOrder, ohOrder.Deposit)
                ohOrder.Save()
            Else
                ' A False result means the stored deposit was moved into range, so only then is
                ' the order saved.
                If Not CheckDepositAmount(ohOrder, ohOrder.Deposit) Then
                    ohOrder.Save()
                End If
            End If

            lblTotal.Text = ohOrder.TotalIncTax.ToString("C2")
            txtDeposit.Text = ohOrder.Deposit
            lblName.Text = ohOrder.FirstName & " " & ohOrder.LastName
            lblEmail.Text = ohOrder.Email
            lblPhone.Text = ohOrder.Phone
            lblDeliveryDate.Text = ohOrder.DeliveryDate.ToString("dd-MM-yyyy")

        End If

    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click

        Dim ohOrder As OrderHeader = State.CurrentOrder

        If ohOrder IsNot Nothing Then

            ohOrder.Delete()
            Log.LogInfo("Cancelled order deposit. ID=" & ohOrder.ID.ToString)
            State.CurrentOrder = Nothing

        End If

        Response.Redirect("~\")

    End Sub

    Private Sub butBack_Click(sender As Object, e As EventArgs) Handles butBack.Click

        Response.Redirect("~\EnterOrder.aspx")

    End Sub

    Private Sub butNext_Click(sender As Object, e As EventArgs) Handles butNext.Click

        Dim ohOrder As OrderHeader = State.CurrentOrder

        Try

            'validate amount
            Dim decAmount As Decimal
            Decimal.TryParse(txtDeposit.Text, decAmount)

            ' The minimum is capped at the order total, e.g. a minimum of 50 on a 30 order gives
            ' 30; below DepositRequiredMinOrderAmount no deposit is required, as in CheckDepositAmount.
            Dim decMin As Decimal = If(ohOrder.TotalIncTax >= Config.DepositRequiredMinOrderAmount, Math.Min(Config.DepositMinAmount, ohOrder.TotalIncTax), 0D)
            If decAmount < decMin Or (decAmount > ohOrder.TotalIncTax AndAlso Config.LimitDepositMaxToOrderTotal) Then
                BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert(String.Format("Warning! Deposit amount must be between {0} and {1}.", decMin, ohOrder.TotalIncTax), BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
                Exit Sub
            End If

            ohOrder.Deposit = decAmount

            ' A zero deposit is only accepted when decMin is 0, and the order is then completed
            ' without payment.
            If decAmount = 0 Then

                ohOrder.PaymentStatus = PaymentStatusEnum.Paid
                ohOrder.Save()
                Log.LogInfo("Order completed with no deposit. OrderID=" & ohOrder.ID.ToString)
                EmailProcessor.SendOrderEmail(ohOrder)
                Response.Redirect("~\Complete.aspx")

            ElseIf Config.EnableStripePayments Then

                ' The status stays Unpaid here, so Payment.aspx is left to take the payment.
                ohOrder.Save()
                Response.Redirect("~\Payment.aspx")

            Else

                'no Stripe, so just assume the payment is ok to proceed
                ohOrder.PaymentStatus = PaymentStatusEnum.Paid
                ohOrder.Save()
                Log.LogInfo("Order completed with manual payment. OrderID=" & ohOrder.ID.ToString & ", DepositAmount=" & ohOrder.Deposit.ToString("C2"))

                EmailProcessor.SendOrderEmail(ohOrder)
                Response.Redirect("~\Complete.aspx")

            End If


        Catch ex As Threading.ThreadAbortException
            ' Response.Redirect ends the request by throwing ThreadAbortException, so it is
            ' rethrown rather than logged as a failure.
            Throw
        Catch ex As Exception
            ' Other errors are only logged, and the user stays on this page with no alert.
            Log.LogError("Failed to submit order.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' The default is capped at the order total and is 0 below DepositRequiredMinOrderAmount, e.g.
    ''' a default of 50 on a 120 order gives 50, but on a 30 order gives 30.
    ''' </summary>
    Private Function GetDefaultDepositAmount(ByVal ohOrder As OrderHeader) As Decimal

        If ohOrder.TotalIncTax >= Config.DepositRequiredMinOrderAmount Then
            Return Math.Min(Config.DepositDefaultAmount, ohOrder.TotalIncTax)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Clamps decAmount ByRef into the range decMin to TotalIncTax and returns True only when no
    ''' change was needed, e.g. with min 20 and total 100, an amount of 150 becomes 100 and returns
    ''' False. The upper bound applies here whatever LimitDepositMaxToOrderTotal is set to.
    ''' </summary>
    Private Function CheckDepositAmount(ByVal ohOrder As OrderHeader, ByRef decAmount As Decimal) As Boolean

        Dim decMin As Decimal
        If ohOrder.TotalIncTax >= Config.DepositRequiredMinOrderAmount Then
            decMin = Math.Min(Config.DepositMinAmount, ohOrder.TotalIncTax)
        Else
            decMin = 0
        End If

        Dim decMax As Decimal = ohOrder.TotalIncTax

        If decAmount < decMin Then

            decAmount = decMin

            Return False

        ElseIf decAmount > decMax Then

            decAmount = decMax

            Return False

        End If

        Return True

    End Function

End Class
