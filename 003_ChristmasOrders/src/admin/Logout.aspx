<%@ Page Title="Log Out" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../Logout.aspx.vb" Inherits="ChristmasOrders.Logout" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
</asp:Content>
