<%@ Page Title="Pending Orders" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../PendingOrders.aspx.vb" Inherits="ChristmasOrders.PendingOrders" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Pending Orders</h1>
    <p>Orders that have not been uploaded yet. Paid, complete orders are uploaded on the next upload cycle.</p>
    <asp:Button ID="butUploadNow" runat="server" Text="Upload now" CssClass="btn btn-primary" />
    <asp:ListView ID="lvOrders" runat="server">
        <LayoutTemplate>
            <table class="table table-sm table-striped mt-3">
                <thead>
                    <tr>
                        <th>Order</th>
                        <th>Name</th>
                        <th>E-mail</th>
                        <th>Phone</th>
                        <th>Entered</th>
                        <th>Delivery</th>
                        <th class="text-right">Total</th>
                        <th class="text-right">Deposit</th>
                        <th>Payment</th>
                    </tr>
                </thead>
                <tbody>
                    <tr id="itemPlaceholder" runat="server"></tr>
                </tbody>
            </table>
        </LayoutTemplate>
        <ItemTemplate>
            <tr>
                <td><%# Eval("PONumber") %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("FirstName") & " " & Eval("LastName")) %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("Email")) %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("Phone")) %></td>
                <td><%# Eval("Entered", "{0:yyyy-MM-dd HH:mm}") %></td>
                <td><%# Eval("DeliveryDate", "{0:yyyy-MM-dd}") %></td>
                <td class="text-right"><%# Eval("TotalIncTax", "{0:N2}") %></td>
                <td class="text-right"><%# Eval("Deposit", "{0:N2}") %></td>
                <td><%# Eval("PaymentStatus") %></td>
            </tr>
        </ItemTemplate>
        <EmptyDataTemplate>
            <p class="text-muted">There are no orders to show.</p>
        </EmptyDataTemplate>
    </asp:ListView>
</asp:Content>
