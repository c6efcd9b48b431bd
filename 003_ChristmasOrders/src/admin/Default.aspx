<%@ Page Title="Admin" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../AdminDefault.aspx.vb" Inherits="ChristmasOrders.AdminDefault" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Administration</h1>
    <div class="list-group mt-3">
        <a class="list-group-item list-group-item-action" href="PendingOrders.aspx">Pending orders</a>
        <a class="list-group-item list-group-item-action" href="UnpaidOrders.aspx">Unpaid orders</a>
        <a class="list-group-item list-group-item-action" href="IncompleteOrders.aspx">Incomplete orders</a>
        <a class="list-group-item list-group-item-action" href="UploadedOrders.aspx">Uploaded orders</a>
        <a class="list-group-item list-group-item-action" href="Products.aspx">Products</a>
        <a class="list-group-item list-group-item-action" href="PendingEmails.aspx">Pending e-mails</a>
        <a class="list-group-item list-group-item-action" href="Settings.aspx">Settings</a>
        <a class="list-group-item list-group-item-action" href="Invite.aspx">Invite a user</a>
    </div>
</asp:Content>
