<%@ Page Title="" Language="VB" MasterPageFile="~/Layout.Master" AutoEventWireup="false" CodeBehind="Default.aspx.vb" Inherits="ChristmasOrders._Default" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <div class="jumbotron mt-4 text-center">
        <h1 class="display-4"><asp:Label ID="lblFirstLine" runat="server" /></h1>
        <p class="lead"><asp:Label ID="lblSecondLine" runat="server" /></p>
        <asp:Button ID="butBegin" runat="server" Text="Begin" CssClass="btn btn-primary btn-lg" />
    </div>
</asp:Content>
