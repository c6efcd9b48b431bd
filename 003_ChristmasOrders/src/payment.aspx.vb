Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Valtatia.Logging
Imports TorreRen

Imports Stripe

Partial Public Class Payment
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Order for this page instance, filled from State.CurrentOrder on the first read of Order and
    ''' reused after that.
    ''' </summary>
    Private m_ohOrder As OrderHeader
    ''' <summary>
    ''' If state holds no current order, the field stays Nothing and state is read again on every
    ''' access; Page_Load relies on that Nothing to redirect.
    ''' </summary>
    Public ReadOnly Property [Order] As OrderHeader
        Get
            If Me.m_ohOrder Is Nothing Then
                Me.m_ohOrder = State.CurrentOrder
            End If

            Return Me.m_ohOrder
        End Get
    End Property

    ''' <summary>
    ''' Enabled payment types bound to the dropdown; only LoadPaymentTypes sets it, on a first load,
    ''' so it stays Nothing on postbacks.
    ''' </summary>
    Private m_ptPaymentTypes As List(Of PaymentType)

    ''' <summary>
    ''' Read by the markup; returns the config flag each time it is read.
    ''' </summary>
    Public ReadOnly Property ShowOrderSummary As Boolean
        Get
            Return Config.ShowOrderSummaryOnPaymentScreen
        End Get
    End Property

    ''' <summary>
    ''' Gatekeeper: with no order it goes to Customer.aspx, with an incomplete order to
    ''' EnterOrder.aspx, and with an order already Processing or Paid to the site root. Only a
    ''' complete, unpaid order stays, and its controls are set up only on the first request, not on
    ''' postbacks.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.Order IsNot Nothing Then
            If Me.Order.Complete Then
                If Me.Order.PaymentStatus = PaymentStatusEnum.Unpaid Then
                    If Not Me.IsPostBack Then
                        butSkip.Visible = Config.EnablePaymentSkip
                        ' The Stripe control and the Rewardle label and button start hidden;
                        ' drpdwnPayments_SelectionChanged shows the one that is chosen.
                        spStripe.Visible = False
                        lblRewardle.Visible = False
                        btnRewardle.Visible = False
                        ' An order with no lines shows an error in place of the payment choices
                        ' and loads neither lines nor payment types.
                        If Me.Order.Lines.Count = 0 Then
                            lblPymntType.Visible = False
                            drpdwnPayments.Visible = False
                            lblResult.Text = "Oops, looks like your cart is empty, or you have not specified a deposit amount. Go back to the cart page to add some items before checking out."
                            lblResult.CssClass = "text-danger"
                            lblResult.Style.Add(HtmlTextWriterStyle.FontSize, "125%")
                        Else
                            ' Deposit is shown with two decimals in the current culture's currency
                            ' format.
                            lblDeposit.Text = Me.Order.Deposit.ToString("C2")
                            LoadOrder()
                            LoadPaymentTypes()
                        End If
                    End If
                Else
                    Response.Redirect("~\")
                End If
            Else
                Response.Redirect("~\EnterOrder.aspx")
            End If
        Else
            Response.Redirect("~\Customer.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Raised by the Stripe control on success: logs the payment, stores the charged amount as the
    ''' deposit along with the reference, marks the order Paid, saves it, then emails it.
    ''' </summary>
    Private Sub spStripe_PaymentSuccess(sender As Object, e As PaymentEventArgs) Handles spStripe.PaymentSuccess
        Dim ohOrder As OrderHeader = State.CurrentOrder
        Try
            Dim gTemp As Guid
            ' A parse failure gives Guid.Empty; the placeholder item's value also parses to
            ' Guid.Empty.
            Dim gPymntTypeId As Guid = If(Not Guid.TryParse(drpdwnPayments.SelectedValue, gTemp), Guid.Empty, gTemp)
            PaymentsLog.CreateLog(ID:=ohOrder.ID, FirstName:=ohOrder.FirstName, LastName:=ohOrder.LastName, Amount:=e.Amount, Reference:=e.Reference, Status:=e.Status, IsSuccess:=True, PaymentTypeId:=gPymntTypeId)
            ' The deposit is overwritten with the amount the event reports, so the stored deposit
            ' matches what was charged.
            ohOrder.Deposit = e.Amount
            ohOrder.PaymentReference = e.Reference
            ohOrder.PaymentStatus = PaymentStatusEnum.Paid
            ohOrder.Save()
            Log.LogInfo($"Payment processed, order complete. OrderID={ohOrder.ID.ToString()}, DepositAmount={e.Amount.ToString("C2")}, Reference={e.Reference}, Status={e.Status}")

            'Try to send email
            EmailProcessor.SendOrderEmail(State.CurrentOrder)
        Catch ex As Exception
            ' An exception from logging, saving or emailing lands here, and the user stays on this
            ' page. Steps that finished before the exception, such as the save, are not undone.
            Log.LogError($"An error occured while completing the order: {ex.Message}")
            lblResult.Text = "We're sorry, there was an error completing your order. Please contact us before trying again."
            lblResult.CssClass = "text-danger"
            Return
        End Try
        ' Reached only when every step above succeeded; the Return in the Catch skips it.
        Response.Redirect("~\Complete.aspx")
    End Sub

    ''' <summary>
    ''' Same steps as a success, but the status becomes Processing. With no Try block here, an
    ''' exception from saving or emailing leaves the event handler.
    ''' </summary>
    Private Sub spStripe_PaymentProcessing(sender As Object, e As PaymentEventArgs) Handles spStripe.PaymentProcessing
        Dim ohOrder As OrderHeader = State.CurrentOrder
        Dim gTemp As Guid
        Dim gPymntTypeId As Guid = If(Not Guid.TryParse(drpdwnPayments.SelectedValue, gTemp), Guid.Empty, gTemp)
        ' IsSuccess is True here too, so the log does not tell a processing payment from a
        ' completed one.
        PaymentsLog.CreateLog(ID:=ohOrder.ID, FirstName:=ohOrder.FirstName, LastName:=ohOrder.LastName, Amount:=e.Amount, Reference:=e.Reference, Status:=e.Status, IsSuccess:=True, PaymentTypeId:=gPymntTypeId)
        ohOrder.Deposit = e.Amount
        ohOrder.PaymentReference = e.Reference
        ohOrder.PaymentStatus = PaymentStatusEnum.Processing
        ohOrder.Save()
        Log.LogInfo($"Payment processing, order complete. OrderID={ohOrder.ID.ToString()}, DepositAmount={e.Amount.ToString("C2")}, Reference={e.Reference}, Status={e.Status}")

        'Try to send email
        EmailProcessor.SendOrderEmail(State.CurrentOrder)

        Response.Redirect("~\Complete.aspx")
    End Sub

    ''' <summary>
    ''' Logs the failure with IsSuccess False and leaves the order unchanged and unsaved, so it
    ''' stays Unpaid and the customer can try again.
    ''' </summary>
    Private Sub spStripe_PaymentFailed(sender As Object, e As PaymentFailedEventArgs) Handles spStripe.PaymentFailed
        Dim ohOrder As OrderHeader = State.CurrentOrder
        Dim gTemp As Guid
        Dim gPymntTypeId As Guid = If(Not Guid.TryParse(drpdwnPayments.SelectedValue, gTemp), Guid.Empty, gTemp)
        PaymentsLog.CreateLog(ID:=ohOrder.ID, FirstName:=ohOrder.FirstName, LastName:=ohOrder.LastName, Amount:=e.Amount, Reference:=e.Reference, Status:=e.Status, IsSuccess:=False, PaymentTypeId:=gPymntTypeId)
        ' The event's FailureMessage is appended to the message the customer sees.
        lblResult.Text = $"We're sorry, there was an error processing your payment. {e.FailureMessage}"
        lblResult.CssClass = "text-danger"
        ' Removes any inline style set earlier, such as the 125% font size of the empty-cart
        ' message.
        lblResult.Style.Clear()
        Log.LogInfo($"Payment failed. OrderID={ohOrder.ID.ToString()}, DepositAmount={e.Amount.ToString("C2")}, Reference={e.Reference}, Status={e.Status}")

        'Don't send email
    End Sub

    ''' <summary>
    ''' Deletes the current order and removes it from state before returning to the site root; with
    ''' no current order it only redirects.
    ''' </summary>
    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Dim o As OrderHeader = State.CurrentOrder
        If o IsNot Nothing Then
            o.Delete()
            ' Logged after Delete, using the ID the object still holds.
            Log.LogInfo("Cancelled order entry. ID=" & o.ID.ToString)
            State.CurrentOrder = Nothing
        End If
        Response.Redirect("~\")
    End Sub

    Private Sub butBack_Click(sender As Object, e As EventArgs) Handles butBack.Click
        Response.Redirect("~\Deposit.aspx")
    End Sub

    ''' <summary>
    ''' Completes the order without an online payment when the deposit is zero or less, or when
    ''' skipping is enabled in config. The Else branch only adds a banner alert and does not return,
    ''' so the redirect below runs in both cases.
    ''' </summary>
    Private Sub butSkip_Click(sender As Object, e As EventArgs) Handles butSkip.Click
        Dim ohOrder As OrderHeader = State.CurrentOrder
        Try
            ' Or evaluates both sides. For example, a deposit of 0 with skipping disabled still
            ' takes this branch, and so does a deposit of 50 with skipping enabled.
            If ohOrder.Deposit <= 0 Or Config.EnablePaymentSkip Then
                ' Marked Paid with no payments log entry and no reference.
                ohOrder.PaymentStatus = PaymentStatusEnum.Paid
                ohOrder.Save()
                Log.LogInfo($"Order completed with manual payment. OrderID={ohOrder.ID.ToString()}, DepositAmount={ohOrder.Deposit.ToString("C2")}")

                'Try to send email
                EmailProcessor.SendOrderEmail(ohOrder)
            Else
                BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Warning! Please pay the deposit amount before you complete.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            End If
        Catch ex As Exception
            Log.LogError($"An error occured while completing the order: {ex.Message}")
            lblResult.Text = "We're sorry, there was an error completing your order. Please try again."
            lblResult.CssClass = "text-danger"
            Return
        End Try
        Response.Redirect("~\Complete.aspx")
    End Sub

    ''' <summary>
    ''' The choice is matched on the item's display text, not its ID. Text containing "Stripe
    ''' Payment" configures the Stripe control, text containing "Rewardle Payment" shows the
    ''' Rewardle button, and any other item, the placeholder included, changes nothing.
    ''' </summary>
    Private Sub drpdwnPayments_SelectionChanged(sender As Object, e As EventArgs) Handles drpdwnPayments.SelectedIndexChanged
        If drpdwnPayments.SelectedItem.Text.Trim.Contains("Stripe Payment") Then
            lblRewardle.Visible = False
            btnRewardle.Visible = False
            spStripe.Visible = True
            ' The PO number, deposit and email come from the cached Order, so the Stripe charge
            ' uses the deposit as it was saved.
            spStripe.OrderID = Me.Order.PONumber
            spStripe.Amount = Me.Order.Deposit
            ' The currency code is fixed and written in lowercase.
            spStripe.Currency = "aud"
            spStripe.CustomerEmail = Me.Order.Email
            spStripe.Description = "Christmas order deposit for PO# " & Me.Order.PONumber
            'Create PaymentIntent for order
            Me.Order.PaymentReference = spStripe.GetPaymentReference()
            ' Each time Stripe is chosen, a reference is fetched and saved again, replacing the
            ' one already stored.
            Me.Order.Save()
        ElseIf drpdwnPayments.SelectedItem.Text.Trim.Contains("Rewardle Payment") Then
            spStripe.Visible = False
            ' Clearing the Stripe settings and the stored reference leaves no Stripe reference on
            ' the order once Rewardle is chosen.
            spStripe.OrderID = Nothing
            spStripe.Amount = 0
            spStripe.CustomerEmail = Nothing
            spStripe.Description = Nothing
            lblRewardle.Visible = True
            btnRewardle.Visible = True
            Me.Order.PaymentReference = Nothing
            Me.Order.Save()
        End If
    End Sub

    ''' <summary>
    ''' Completes the order as a Rewardle payment. It logs the full deposit with an empty reference
    ''' and the status "succeeded", clears the reference, marks the order Paid and saves it before
    ''' emailing.
    ''' </summary>
    Private Sub btnRewardle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRewardle.Click
        Dim ohOrder As OrderHeader = State.CurrentOrder
        Try
            Dim gTemp As Guid
            Dim gPymntTypeId As Guid = If(Not Guid.TryParse(drpdwnPayments.SelectedValue, gTemp), Guid.Empty, gTemp)
            PaymentsLog.CreateLog(ID:=ohOrder.ID, FirstName:=ohOrder.FirstName, LastName:=ohOrder.LastName, Amount:=ohOrder.Deposit, Reference:=String.Empty, Status:="succeeded", IsSuccess:=True, PaymentTypeId:=gPymntTypeId)
            ohOrder.PaymentReference = Nothing
            ohOrder.PaymentStatus = PaymentStatusEnum.Paid
            ohOrder.Save()
            ' The reference is logged after it has been cleared, so it prints empty, and Status
            ' prints the enum name Paid.
            Log.LogInfo($"Payment processed, order complete. OrderID={ohOrder.ID.ToString()}, DepositAmount={ohOrder.Deposit.ToString("C2")}, Reference={ohOrder.PaymentReference}, Status={ohOrder.PaymentStatus.ToString()}")
            'Try to send email
            EmailProcessor.SendOrderEmail(State.CurrentOrder)
        Catch ex As Exception
            Log.LogError($"An error occured while completing the order: {ex.Message}")
            lblResult.Text = "We're sorry, there was an error completing your order. Please try again."
            lblResult.CssClass = "text-danger"
            Return
        End Try
        Response.Redirect("~\Complete.aspx")
    End Sub

#Region " OrderLineDetails "

    ''' <summary>
    ''' One order line joined with its product, used as the row type bound to lvOrderLines.
    ''' </summary>
    Private Class OrderLineDetails
        Public Property Quantity As Decimal
        Public Property Code As String
        Public Property Category As String
        Public Property Name As String
        Public Property WeightBased As Boolean
        Public Property Taxable As Boolean
        Public Property Unit As String
        Public Property PricePerUnitIncTax As Decimal
        Public Property SortOrder As Int32
        Public Property LineTotalExTax As Decimal
        Public Property LineTotalTax As Decimal
        Public Property LineTotalIncTax As Decimal

        ''' <summary>
        ''' Weight-based products show three decimals and others none, and zero shows blank. For
        ''' example, 1.5 weight-based gives "1.500", and 2.6 counted rounds to "3".
        ''' </summary>
        Public ReadOnly Property DisplayQuantity() As String
            Get
                If Me.Quantity <> 0 Then
                    If WeightBased Then
                        Return Me.Quantity.ToString("N3")
                    Else
                        Return Me.Quantity.ToString("N0")
                    End If
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Price, code, name, category and sort order come from the product, while quantity, unit
        ''' and totals come from the line, so the price shown is the product's current price.
        ''' </summary>
        Public Sub New(pProduct As Product, olLine As OrderLine)
            Me.Quantity = olLine.Quantity
            Me.Code = pProduct.Code
            Me.Category = pProduct.Category
            Me.Name = pProduct.Name
            Me.WeightBased = pProduct.WeightBased
            Me.Taxable = pProduct.Tax
            Me.Unit = olLine.Unit
            Me.PricePerUnitIncTax = pProduct.Price
            Me.SortOrder = pProduct.SortOrder
            Me.LineTotalExTax = olLine.LineTotalExTax
            Me.LineTotalTax = olLine.LineTotalTax
            Me.LineTotalIncTax = olLine.LineTotalIncTax
        End Sub

        ''' <summary>
        ''' Loads every product keyed by ID and keeps only lines whose ProductID is found, so a line
        ''' for a missing product is dropped silently. The result is ordered by product SortOrder.
        ''' </summary>
        Public Shared Function LoadOrderLines(ohOrder As OrderHeader) As List(Of OrderLineDetails)
            Dim dctProds As New Dictionary(Of Int32, Product)
            Dim lst As New List(Of OrderLineDetails)

            dctProds = Product.Load()
            For Each l As OrderLine In ohOrder.Lines
                If dctProds.ContainsKey(l.ProductID) Then
                    lst.Add(New OrderLineDetails(dctProds.Item(l.ProductID), l))
                End If
            Next

            ' List.Sort is not stable, so lines with equal SortOrder can come out in any order.
            lst.Sort(Function(l, r) l.SortOrder.CompareTo(r.SortOrder))

            Return lst
        End Function

    End Class

#End Region

    ''' <summary>
    ''' Binds the joined and sorted line details to the list view; Page_Load calls it only on a
    ''' first load of an order that has lines.
    ''' </summary>
    Private Sub LoadOrder()
        lvOrderLines.DataSource = OrderLineDetails.LoadOrderLines(Me.[Order])
        lvOrderLines.DataBind()
    End Sub

    ''' <summary>
    ''' Fills the dropdown with enabled payment types and puts a placeholder at the top. When no
    ''' type is enabled, it logs a warning and adds the type whose name contains "Stripe Payment",
    ''' whether or not that type is enabled.
    ''' </summary>
    Private Sub LoadPaymentTypes()
        Me.m_ptPaymentTypes = PaymentType.LoadAll().FindAll(Function(pType As PaymentType) pType.Enabled = True)
        If Me.m_ptPaymentTypes.Count = 0 Then
            Log.LogWarning($"Warning: All payment types are disabled. Please enable atleast one payment type from the list.")
            Me.m_ptPaymentTypes.Add(PaymentType.LoadAll().Find(Function(pType As PaymentType) pType.Name.Trim.Contains("Stripe Payment")))
        End If
        ' The first DataBind uses each item's ToString as its text. The second DataBind, after the
        ' fields are set, rebuilds the items with Name as text and ID as value.
        drpdwnPayments.DataSource = Me.m_ptPaymentTypes
        drpdwnPayments.DataBind()
        drpdwnPayments.DataTextField = "Name"
        drpdwnPayments.DataValueField = "ID"
        drpdwnPayments.DataBind()
        ' The placeholder is inserted after binding so that it survives at index 0, and its
        ' Guid.Empty value is what the payment handlers parse when nothing is chosen.
        drpdwnPayments.Items.Insert(0, New Web.UI.WebControls.ListItem("--Select Payment Type--", Guid.Empty.ToString()))
    End Sub
End Class
