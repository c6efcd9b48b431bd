<%@ Page Title="Products" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../Products.aspx.vb" Inherits="ChristmasOrders.Products" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Products</h1>
    <asp:ListView ID="lvProducts" runat="server" InsertItemPosition="LastItem">
        <LayoutTemplate>
            <table class="table table-sm table-striped mt-3">
                <thead>
                    <tr>
                        <th>#</th>
                        <th>Category</th>
                        <th>Code</th>
                        <th>Name</th>
                        <th>Weight based</th>
                        <th>Taxable</th>
                        <th class="text-right">Price</th>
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
                <td><asp:HiddenField ID="hfProductID" runat="server" Value='<%# Eval("ID") %>' /><%# Eval("SortOrder") %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("Category")) %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("Code")) %></td>
                <td><%# HttpUtility.HtmlEncode(Eval("Name")) %></td>
                <td><%# If(CBool(Eval("WeightBased")), "Yes", "No") %></td>
                <td><%# If(CBool(Eval("Tax")), "Yes", "No") %></td>
                <td class="text-right"><%# Eval("Price", "{0:N2}") %></td>
                <td class="text-right">
                    <asp:Button runat="server" CommandName="Edit" Text="Edit" CssClass="btn btn-sm btn-secondary" />
                    <asp:Button runat="server" CommandName="Delete" Text="Delete" CssClass="btn btn-sm btn-danger" OnClientClick="return confirm('Delete this product?');" />
                </td>
            </tr>
        </ItemTemplate>
        <EditItemTemplate>
            <tr>
                <td><asp:HiddenField ID="hfProductID" runat="server" Value='<%# Eval("ID") %>' /><%# Eval("SortOrder") %></td>
                <td><asp:TextBox ID="txtCategory" runat="server" CssClass="form-control form-control-sm" Text='<%# Eval("Category") %>' /></td>
                <td><asp:TextBox ID="txtCode" runat="server" CssClass="form-control form-control-sm" Text='<%# Eval("Code") %>' /></td>
                <td><asp:TextBox ID="txtName" runat="server" CssClass="form-control form-control-sm" Text='<%# Eval("Name") %>' /></td>
                <td><asp:CheckBox ID="chkWeightBased" runat="server" Checked='<%# Eval("WeightBased") %>' /></td>
                <td><asp:CheckBox ID="chkTaxable" runat="server" Checked='<%# Eval("Tax") %>' /></td>
                <td><asp:TextBox ID="txtPrice" runat="server" CssClass="form-control form-control-sm text-right" Text='<%# Eval("Price", "{0:0.00}") %>' /></td>
                <td class="text-right">
                    <asp:Button runat="server" CommandName="Update" Text="Save" CssClass="btn btn-sm btn-primary" />
                    <asp:Button runat="server" CommandName="Cancel" Text="Cancel" CssClass="btn btn-sm btn-secondary" />
                </td>
            </tr>
        </EditItemTemplate>
        <InsertItemTemplate>
            <tr>
                <td></td>
                <td><asp:TextBox ID="txtCategory" runat="server" CssClass="form-control form-control-sm" placeholder="Category" /></td>
                <td><asp:TextBox ID="txtCode" runat="server" CssClass="form-control form-control-sm" placeholder="Code" /></td>
                <td><asp:TextBox ID="txtName" runat="server" CssClass="form-control form-control-sm" placeholder="Name" /></td>
                <td><asp:CheckBox ID="chkWeightBased" runat="server" /></td>
                <td><asp:CheckBox ID="chkTaxable" runat="server" /></td>
                <td><asp:TextBox ID="txtPrice" runat="server" CssClass="form-control form-control-sm text-right" placeholder="0.00" /></td>
                <td class="text-right">
                    <asp:Button runat="server" CommandName="Insert" Text="Add" CssClass="btn btn-sm btn-primary" />
                </td>
            </tr>
        </InsertItemTemplate>
        <%-- Mono's ListView shows only this template for an empty list, without the insert row; any
             postback brings the insert row back, so the button below is a plain submit. --%>
        <EmptyDataTemplate>
            <p class="text-muted mt-3">There are no products yet.</p>
            <input type="submit" value="Add a product" class="btn btn-primary" />
        </EmptyDataTemplate>
    </asp:ListView>
</asp:Content>
