<%@ Page Title="Thank you" Language="VB" MasterPageFile="~/Layout.Master" AutoEventWireup="false" CodeBehind="Complete.aspx.vb" Inherits="ChristmasOrders.Complete" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <div class="jumbotron mt-4 text-center">
        <h1 class="display-4">Thank you</h1>
        <p class="lead">Your order has been placed. A confirmation will be e-mailed to you.</p>
        <a class="btn btn-primary" href="<%= ResolveUrl("~/") %>">Place another order</a>
    </div>
</asp:Content>
