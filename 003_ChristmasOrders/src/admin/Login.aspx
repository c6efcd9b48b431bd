<%@ Page Title="Log In" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../login.aspx.vb" Inherits="ChristmasOrders.Login" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Log In</h1>
    <asp:Panel runat="server" DefaultButton="butLogIn" CssClass="col-md-6 px-0">
        <div class="form-group">
            <label for="<%= txtUsername.ClientID %>">E-mail</label>
            <asp:TextBox ID="txtUsername" runat="server" CssClass="form-control" />
        </div>
        <div class="form-group">
            <label for="<%= txtPassword.ClientID %>">Password</label>
            <asp:TextBox ID="txtPassword" runat="server" CssClass="form-control" TextMode="Password" />
        </div>
        <asp:Label ID="lblError" runat="server" CssClass="text-danger d-block mb-2" EnableViewState="false" />
        <asp:Button ID="butLogIn" runat="server" Text="Log In" CssClass="btn btn-primary" />
        <a class="btn btn-link" href="ForgotPassword.aspx">Forgot password?</a>
    </asp:Panel>
</asp:Content>
