<%@ Page Title="Your details" Language="VB" MasterPageFile="~/Layout.Master" AutoEventWireup="false" CodeBehind="Customer.aspx.vb" Inherits="ChristmasOrders.Customer" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Your details</h1>
    <div class="form-row">
        <div class="form-group col-md-6">
            <label for="<%= txtFirstName.ClientID %>">First name</label>
            <asp:TextBox ID="txtFirstName" runat="server" CssClass="form-control" />
        </div>
        <div class="form-group col-md-6">
            <label for="<%= txtLastName.ClientID %>">Last name</label>
            <asp:TextBox ID="txtLastName" runat="server" CssClass="form-control" />
        </div>
    </div>
    <div class="form-row">
        <div class="form-group col-md-6">
            <label for="<%= txtEmail.ClientID %>">E-mail</label>
            <asp:TextBox ID="txtEmail" runat="server" CssClass="form-control" />
        </div>
        <div class="form-group col-md-6">
            <label for="<%= txtPhone.ClientID %>">Phone</label>
            <asp:TextBox ID="txtPhone" runat="server" CssClass="form-control" />
        </div>
    </div>
    <div class="form-row">
        <div class="form-group col-md-6">
            <label for="<%= txtCity.ClientID %>">City</label>
            <asp:TextBox ID="txtCity" runat="server" CssClass="form-control" />
        </div>
        <div class="form-group col-md-3">
            <label for="<%= cmbState.ClientID %>">State</label>
            <asp:DropDownList ID="cmbState" runat="server" CssClass="form-control">
                <asp:ListItem Value="" Text="" />
                <asp:ListItem Value="ACT" />
                <asp:ListItem Value="NSW" />
                <asp:ListItem Value="NT" />
                <asp:ListItem Value="QLD" />
                <asp:ListItem Value="SA" />
                <asp:ListItem Value="TAS" />
                <asp:ListItem Value="VIC" />
                <asp:ListItem Value="WA" />
            </asp:DropDownList>
        </div>
        <div class="form-group col-md-3">
            <label for="<%= txtPostcode.ClientID %>">Postcode</label>
            <asp:TextBox ID="txtPostcode" runat="server" CssClass="form-control" MaxLength="4" />
        </div>
    </div>
    <div class="form-row">
        <div class="form-group col-md-6">
            <label for="<%= dpDeliveryDate.ClientID %>">Delivery date</label>
            <%-- type="text": Mono's System.Web has no HtmlInputGenericControl, so it cannot map type="date". --%>
            <input type="text" id="dpDeliveryDate" runat="server" class="form-control" placeholder="yyyy-mm-dd" />
        </div>
    </div>
    <asp:Button ID="butCancel" runat="server" Text="Cancel" CssClass="btn btn-secondary" />
    <asp:Button ID="butNext" runat="server" Text="Next >" CssClass="btn btn-primary" />
</asp:Content>
