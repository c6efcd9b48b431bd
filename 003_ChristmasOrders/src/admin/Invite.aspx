<%@ Page Title="Invite User" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../Invite.aspx.vb" Inherits="ChristmasOrders.Invite" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Invite User</h1>
    <p>The new user receives an e-mail with a link to set a password.</p>
    <asp:Panel runat="server" DefaultButton="butInvite" CssClass="col-md-6 px-0">
        <div class="form-group">
            <label for="<%= txtDisplayName.ClientID %>">Name</label>
            <asp:TextBox ID="txtDisplayName" runat="server" CssClass="form-control" />
        </div>
        <div class="form-group">
            <label for="<%= txtEmail.ClientID %>">E-mail</label>
            <asp:TextBox ID="txtEmail" runat="server" CssClass="form-control" />
        </div>
        <asp:Button ID="butInvite" runat="server" Text="Send Invitation" CssClass="btn btn-primary" />
    </asp:Panel>
</asp:Content>
