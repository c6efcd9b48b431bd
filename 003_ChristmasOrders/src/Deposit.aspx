<%@ Page Title="Deposit" Language="VB" MasterPageFile="~/Layout.Master" AutoEventWireup="false" CodeBehind="Deposit.aspx.vb" Inherits="ChristmasOrders.Deposit" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Deposit</h1>
    <dl class="row">
        <dt class="col-sm-3">Name</dt>
        <dd class="col-sm-9"><asp:Label ID="lblName" runat="server" /></dd>
        <dt class="col-sm-3">E-mail</dt>
        <dd class="col-sm-9"><asp:Label ID="lblEmail" runat="server" /></dd>
        <dt class="col-sm-3">Phone</dt>
        <dd class="col-sm-9"><asp:Label ID="lblPhone" runat="server" /></dd>
        <dt class="col-sm-3">Delivery date</dt>
        <dd class="col-sm-9"><asp:Label ID="lblDeliveryDate" runat="server" /></dd>
    </dl>
    <div id="dTotal" runat="server" class="row">
        <div class="col-sm-3 font-weight-bold">Order total</div>
        <div class="col-sm-9"><asp:Label ID="lblTotal" runat="server" /></div>
    </div>
    <div class="form-group mt-3 col-md-4 px-0">
        <label for="<%= txtDeposit.ClientID %>">Deposit ($)</label>
        <asp:TextBox ID="txtDeposit" runat="server" CssClass="form-control" />
    </div>
    <asp:Button ID="butCancel" runat="server" Text="Cancel" CssClass="btn btn-secondary" />
    <asp:Button ID="butBack" runat="server" Text="< Back" CssClass="btn btn-secondary" />
    <asp:Button ID="butNext" runat="server" Text="Finish" CssClass="btn btn-primary" />
</asp:Content>
