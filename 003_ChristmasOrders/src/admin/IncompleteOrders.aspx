<%@ Page Title="Incomplete Orders" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../IncompleteOrders.aspx.vb" Inherits="ChristmasOrders.IncompleteOrders" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Incomplete Orders</h1>
    <p>Orders the customer started but did not finish, newest first.</p>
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
                        <th></th>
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
                <td class="text-right"><asp:Button runat="server" CommandName="LoadOrder" CommandArgument='<%# Eval("ID") %>' Text="Load order" CssClass="btn btn-sm btn-primary" /></td>
            </tr>
        </ItemTemplate>
        <EmptyDataTemplate>
            <p class="text-muted">There are no orders to show.</p>
        </EmptyDataTemplate>
    </asp:ListView>
</asp:Content>
