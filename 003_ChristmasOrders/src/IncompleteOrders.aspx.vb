' Admin list of incomplete orders, newest Entered first, from which a logged-in user can resume
' one; choosing an order puts it in State.CurrentOrder and redirects to the order entry page.
Imports System.Web.UI.WebControls

Public Class IncompleteOrders
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If State.LoggedInUser Is Nothing Then
            Response.Redirect("~/admin/Login.aspx")
            Response.End()
            ' Return stops the rest of Page_Load from running if Response.End does not abort the
            ' thread.
            Return
        End If

        If Not IsPostBack Then
            Dim orders As List(Of OrderHeader) = OrderHeader.LoadFiltered(False, Nothing, Nothing)
            orders = orders.OrderByDescending(Function(record) record.Entered).ToList()
            lvOrders.DataSource = orders
            lvOrders.DataBind()
        End If
    End Sub

    Private Sub lvOrders_ItemCommand(sender As Object, e As ListViewCommandEventArgs) Handles lvOrders.ItemCommand
        If e.CommandName = "LoadOrder" Then
            Dim orderId As Guid
            If Guid.TryParse(e.CommandArgument, orderId) Then
                Dim theOrder As OrderHeader = OrderHeader.LoadByID(orderId)
                ' The order is loaded again on the server because the bound list can be stale.
                ' Only an order that exists, is not complete and is still unpaid is resumed. Any
                ' other case leaves the click with no effect.
                If theOrder IsNot Nothing AndAlso Not theOrder.Complete AndAlso theOrder.PaymentStatus = PaymentStatusEnum.Unpaid Then
                    State.CurrentOrder = theOrder
                    Response.Redirect("~/EnterOrder.aspx")
                    Response.End()
                End If
            End If
        End If
    End Sub

End Class
