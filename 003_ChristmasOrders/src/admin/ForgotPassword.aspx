<%@ Page Title="Forgot Password" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../ForgotPassword.aspx.vb" Inherits="ChristmasOrders.ForgotPassword" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Forgot Password</h1>
    <p>Enter the e-mail address of your account and we will send you a link to set a new password.</p>
    <asp:Panel runat="server" DefaultButton="butSendResetLink" CssClass="col-md-6 px-0">
        <div class="form-group">
            <label for="<%= txtEmail.ClientID %>">E-mail</label>
            <asp:TextBox ID="txtEmail" runat="server" CssClass="form-control" />
            <asp:RequiredFieldValidator runat="server" ControlToValidate="txtEmail" Display="Dynamic" CssClass="text-danger" ErrorMessage="Enter your e-mail address." />
        </div>
        <asp:Button ID="butSendResetLink" runat="server" Text="Send Reset Link" CssClass="btn btn-primary" />
    </asp:Panel>
    <asp:PlaceHolder ID="phBeginSuccess" runat="server" Visible="false">
        <div class="alert alert-success mt-3" role="alert">If the address belongs to an account, an e-mail with a link to reset the password is on its way.</div>
    </asp:PlaceHolder>
</asp:Content>
