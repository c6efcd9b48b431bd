<%@ Page Title="Reset Password" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../ResetPassword.aspx.vb" Inherits="ChristmasOrders.ResetPassword" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Reset Password</h1>
    <asp:HiddenField ID="hfResetKey" runat="server" />
    <asp:Panel runat="server" DefaultButton="butResetPassword" CssClass="col-md-6 px-0">
        <div class="form-group">
            <label>Account</label>
            <asp:Label ID="lblEmail" runat="server" CssClass="form-control-plaintext" />
        </div>
        <div class="form-group">
            <label for="<%= txtPassword1.ClientID %>">New password</label>
            <asp:TextBox ID="txtPassword1" runat="server" CssClass="form-control" TextMode="Password" />
            <asp:RequiredFieldValidator runat="server" ControlToValidate="txtPassword1" Display="Dynamic" CssClass="text-danger" ErrorMessage="Enter a new password." />
        </div>
        <div class="form-group">
            <label for="<%= txtPassword2.ClientID %>">Confirm new password</label>
            <asp:TextBox ID="txtPassword2" runat="server" CssClass="form-control" TextMode="Password" />
        </div>
        <asp:Button ID="butResetPassword" runat="server" Text="Set Password" CssClass="btn btn-primary" />
    </asp:Panel>
    <asp:PlaceHolder ID="phFinishSuccess" runat="server" Visible="false">
        <div class="alert alert-success mt-3" role="alert">Your password has been set. You can now <a href="Login.aspx">log in</a>.</div>
    </asp:PlaceHolder>
    <asp:PlaceHolder ID="phFinishError" runat="server" Visible="false">
        <div class="alert alert-danger mt-3" role="alert">The two passwords do not match. Please try again.</div>
    </asp:PlaceHolder>
</asp:Content>
