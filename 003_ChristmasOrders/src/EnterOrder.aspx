<%@ Page Title="Your order" Language="VB" MasterPageFile="~/Layout.Master" AutoEventWireup="false" CodeBehind="EnterOrder.aspx.vb" Inherits="ChristmasOrders.EnterOrder" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Your order</h1>
    <asp:Repeater ID="rptCategories" runat="server">
        <ItemTemplate>
            <h4 class="mt-4"><%# Server.HtmlEncode(Eval("Key")) %></h4>
            <table class="table table-sm">
                <asp:Repeater ID="rptProducts" runat="server" DataSource="<%# Container.DataItem %>">
                    <ItemTemplate>
                        <tr>
                            <td class="align-middle"><%# Server.HtmlEncode(Eval("Name")) %>
                                <asp:HiddenField ID="hfProductID" runat="server" Value='<%# Eval("ID") %>' />
                            </td>
                            <td class="align-middle text-right"><asp:Label ID="lblPrice" runat="server" /></td>
                            <td style="width: 8em"><asp:TextBox ID="txtQuantity" runat="server" CssClass="form-control form-control-sm" /></td>
                            <td style="width: 8em"><asp:DropDownList ID="cmbUnit" runat="server" CssClass="form-control form-control-sm" /></td>
                        </tr>
                    </ItemTemplate>
                </asp:Repeater>
            </table>
        </ItemTemplate>
    </asp:Repeater>
    <div class="form-group">
        <label for="<%= txtNotes.ClientID %>">Order notes</label>
        <asp:TextBox ID="txtNotes" runat="server" CssClass="form-control" TextMode="MultiLine" Rows="3" />
    </div>
    <asp:Button ID="butCancel" runat="server" Text="Cancel" CssClass="btn btn-secondary" />
    <asp:Button ID="butBack" runat="server" Text="< Back" CssClass="btn btn-secondary" />
    <asp:Button ID="butNext" runat="server" Text="Next >" CssClass="btn btn-primary" />
</asp:Content>
