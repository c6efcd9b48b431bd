<%@ Page Title="Pending E-mails" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../PendingEmails.aspx.vb" Inherits="ChristmasOrders.PendingEmails" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Pending E-mails</h1>
    <p>E-mails in the queue that have not been sent yet.</p>
    <asp:Button ID="butSendAllNow" runat="server" Text="Send all now" CssClass="btn btn-primary" />
    <asp:ListView ID="lvEmails" runat="server">
        <LayoutTemplate>
            <table class="table table-sm table-striped mt-3">
                <thead>
                    <tr>
                        <th>Submitted (UTC)</th>
                        <th>To</th>
                        <th>Subject</th>
                        <th class="text-right">Tries</th>
                        <th>Last error</th>
                        <th></th>
                    </tr>
                </thead>
                <tbody>
                    <tr id="itemPlaceholder" runat="server"></tr>
                </tbody>
            </table>
        </LayoutTemplate>
        <ItemTemplate>
            <tr>
                <td><%# Eval("SubmitTimestampUTC", "{0:yyyy-MM-dd HH:mm}") %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("EmailTo")) %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("Subject")) %></td>
                <td class="text-right"><%# Eval("SendTryCount") %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("LastSendError")) %></td>
                <td class="text-right text-nowrap">
                    <asp:Button runat="server" CommandName="SendNow" CommandArgument='<%# Eval("ID") %>' Text="Send now" CssClass="btn btn-sm btn-primary" />
                    <asp:Button runat="server" CommandName="DeleteEmail" CommandArgument='<%# Eval("ID") %>' Text="Delete" CssClass="btn btn-sm btn-danger" OnClientClick="return confirm('Delete this e-mail?');" />
                </td>
            </tr>
        </ItemTemplate>
        <EmptyDataTemplate>
            <p class="text-muted">There are no e-mails waiting to be sent.</p>
        </EmptyDataTemplate>
    </asp:ListView>
</asp:Content>
