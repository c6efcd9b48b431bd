<%@ Page Title="Payment" Language="VB" MasterPageFile="~/Layout.Master" AutoEventWireup="false" CodeBehind="payment.aspx.vb" Inherits="ChristmasOrders.Payment" %>
<%@ Register Src="~/StripePayment.ascx" TagPrefix="co" TagName="StripePayment" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Payment</h1>
    <p class="lead">Deposit to pay: <asp:Label ID="lblDeposit" runat="server" /></p>
    <% If ShowOrderSummary Then %>
    <asp:ListView ID="lvOrderLines" runat="server">
        <LayoutTemplate>
            <%-- No code blocks in here: with one, Mono's ListView renders only the first item. --%>
            <table class="table table-sm">
                <tbody><asp:PlaceHolder ID="itemPlaceholder" runat="server" /></tbody>
            </table>
        </LayoutTemplate>
        <ItemTemplate>
            <tr>
                <td><%# Eval("DisplayQuantity") %></td>
                <td><%# Eval("Unit") %></td>
                <td><%# Eval("Code") %></td>
                <td><%# Eval("Name") %></td>
                <td class="text-right"><%# If(ChristmasOrders.Config.ShowPrices, CDec(Eval("LineTotalIncTax")).ToString("C2"), "") %></td>
            </tr>
        </ItemTemplate>
    </asp:ListView>
    <% End If %>
    <div class="form-group col-md-6 px-0">
        <asp:Label ID="lblPymntType" runat="server" Text="Payment type" AssociatedControlID="drpdwnPayments" />
        <asp:DropDownList ID="drpdwnPayments" runat="server" AutoPostBack="true" CssClass="form-control" />
    </div>
    <co:StripePayment ID="spStripe" runat="server" />
    <div class="my-3">
        <asp:Label ID="lblRewardle" runat="server" CssClass="d-block mb-2" Text="Pay the deposit with your Rewardle points at the counter, then confirm here." />
        <asp:Button ID="btnRewardle" runat="server" Text="Pay with Rewardle" CssClass="btn btn-primary" />
    </div>
    <asp:Label ID="lblResult" runat="server" CssClass="d-block my-2" />
    <asp:Button ID="butCancel" runat="server" Text="Cancel" CssClass="btn btn-secondary" />
    <asp:Button ID="butBack" runat="server" Text="< Back" CssClass="btn btn-secondary" />
    <asp:Button ID="butSkip" runat="server" Text="Skip payment" CssClass="btn btn-outline-primary" />
</asp:Content>
