' Lists orders whose payment is Unpaid or Processing, unpaid ones first. Only unpaid orders can be
' sent to the deposit page, by making them the current order. Anonymous visitors are redirected to
' login.
Imports System.Web.UI.WebControls

Public Class UnpaidOrders
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		If (State.LoggedInUser Is Nothing) Then
			Response.Redirect("~/admin/Login.aspx")
			Response.End()
			Return
		End If

		If (Not IsPostBack) Then
            Dim lstFound As New List(Of OrderHeader)
            lstFound.AddRange(OrderHeader.LoadFiltered(Nothing, PaymentStatusEnum.Unpaid, Nothing))
            lstFound.AddRange(OrderHeader.LoadFiltered(Nothing, PaymentStatusEnum.Processing, Nothing))

            lvOrders.DataSource = lstFound
	        lvOrders.DataBind()
		End If
	End Sub

	Private Sub lvOrders_ItemCommand(sender As Object, e As ListViewCommandEventArgs) Handles lvOrders.ItemCommand
        Dim guiOrderID As Guid
        ' Commands with another name, or an argument that is not a GUID, are ignored.
        If (e.CommandName = "PayNow" AndAlso Guid.TryParse(e.CommandArgument, guiOrderID)) Then
            Dim ohOrder As OrderHeader = OrderHeader.LoadByID(guiOrderID)
            ' The order is reloaded so that a missing order, or one whose status has changed since
            ' the page was rendered, is silently skipped.
            If (ohOrder Is Nothing) Then
            ElseIf (ohOrder.PaymentStatus <> PaymentStatusEnum.Unpaid) Then
            Else
                State.CurrentOrder = ohOrder
                Response.Redirect("~/Deposit.aspx")
                Response.End()
            End If
        End If
    End Sub

    Private Sub lvOrders_ItemDataBound(sender As Object, e As ListViewItemEventArgs) Handles lvOrders.ItemDataBound
        Dim butPayNow As Button = DirectCast(e.Item.FindControl("butPayNow"), Button)
        Dim ohOrder As OrderHeader = DirectCast(e.Item.DataItem, OrderHeader)
        ' Processing rows are listed but their pay button is disabled.
        butPayNow.Enabled = (ohOrder.PaymentStatus = PaymentStatusEnum.Unpaid)
    End Sub

End Class
