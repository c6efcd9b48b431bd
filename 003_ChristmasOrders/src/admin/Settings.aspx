<%@ Page Title="Settings" Language="VB" MasterPageFile="~/Admin.Master" AutoEventWireup="false" CodeBehind="../Settings.aspx.vb" Inherits="ChristmasOrders.Settings" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="body" runat="server">
    <h1 class="mt-3">Settings</h1>
    <h4 class="mt-4">Shop</h4>
    <div class="form-row">
            <div class="form-group col-md-6">
                <label for="<%= txtCompanyName.ClientID %>">Company name</label>
                <asp:TextBox ID="txtCompanyName" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtMainScreenPageTitle.ClientID %>">Page title</label>
                <asp:TextBox ID="txtMainScreenPageTitle" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtMainScreenTagline1.ClientID %>">Tagline 1 (%COMPANYNAME% is replaced)</label>
                <asp:TextBox ID="txtMainScreenTagline1" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtMainScreenTagline2.ClientID %>">Tagline 2 (%COMPANYNAME% is replaced)</label>
                <asp:TextBox ID="txtMainScreenTagline2" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtOrderEmailOccasion.ClientID %>">Occasion in order e-mails</label>
                <asp:TextBox ID="txtOrderEmailOccasion" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkShowPrices" runat="server" Text="Show prices" CssClass="form-check" />
                </div>
            </div>
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkAllowUomChanges" runat="server" Text="Allow unit of measure changes" CssClass="form-check" />
                </div>
            </div>
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkShowOrderSummaryOnPaymentScreen" runat="server" Text="Show order summary on the payment screen" CssClass="form-check" />
                </div>
            </div>
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkLimitDepositMaxToOrderTotal" runat="server" Text="Limit the deposit to the order total" CssClass="form-check" />
                </div>
            </div>
    </div>
    <h4 class="mt-4">RALBETO</h4>
    <div class="form-row">
            <div class="form-group col-md-6">
                <label for="<%= txtRALBETOOrderNoPrefix.ClientID %>">Order number prefix</label>
                <asp:TextBox ID="txtRALBETOOrderNoPrefix" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtRALBETOSalesRepID.ClientID %>">Sales rep ID</label>
                <asp:TextBox ID="txtRALBETOSalesRepID" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtRALBETOCustomerID.ClientID %>">Customer ID</label>
                <asp:TextBox ID="txtRALBETOCustomerID" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtRALBETOItemTypeEach.ClientID %>">Item type for each</label>
                <asp:TextBox ID="txtRALBETOItemTypeEach" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtRALBETOItemTypeKilo.ClientID %>">Item type for kilo</label>
                <asp:TextBox ID="txtRALBETOItemTypeKilo" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtRALBETODepositProductCode.ClientID %>">Deposit product code</label>
                <asp:TextBox ID="txtRALBETODepositProductCode" runat="server" CssClass="form-control" />
            </div>
    </div>
    <h4 class="mt-4">E-mail</h4>
    <div class="form-row">
            <div class="form-group col-md-6">
                <label for="<%= txtSmtpHost.ClientID %>">SMTP host</label>
                <asp:TextBox ID="txtSmtpHost" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtSmtpPort.ClientID %>">SMTP port</label>
                <asp:TextBox ID="txtSmtpPort" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkSmtpUseSsl" runat="server" Text="Use SSL" CssClass="form-check" />
                </div>
            </div>
            <div class="form-group col-md-6">
                <label for="<%= cmbServiceType.ClientID %>">Service type</label>
                <asp:DropDownList ID="cmbServiceType" runat="server" CssClass="form-control">
                    <asp:ListItem Value="Basic" Text="Basic" />
                    <asp:ListItem Value="MicrosoftOAuth2" Text="Microsoft OAuth2" />
                </asp:DropDownList>
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtSmtpUser.ClientID %>">SMTP user</label>
                <asp:TextBox ID="txtSmtpUser" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtSmtpPass.ClientID %>">SMTP password</label>
                <asp:TextBox ID="txtSmtpPass" runat="server" CssClass="form-control" TextMode="Password" placeholder="(unchanged if left blank)" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtSmtpFrom.ClientID %>">From address</label>
                <asp:TextBox ID="txtSmtpFrom" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtOrderEmailBcc.ClientID %>">Bcc for every e-mail</label>
                <asp:TextBox ID="txtOrderEmailBcc" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtEmailSendTryLimit.ClientID %>">Send tries before giving up</label>
                <asp:TextBox ID="txtEmailSendTryLimit" runat="server" CssClass="form-control" />
            </div>
    </div>
    <h4 class="mt-4">Payments</h4>
    <div class="form-row">
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkEnableStripePayments" runat="server" Text="Enable Stripe payments" CssClass="form-check" />
                </div>
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtStripeClientApiKey.ClientID %>">Stripe client API key</label>
                <asp:TextBox ID="txtStripeClientApiKey" runat="server" CssClass="form-control" TextMode="Password" placeholder="(unchanged if left blank)" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtStripeServerApiKey.ClientID %>">Stripe server API key</label>
                <asp:TextBox ID="txtStripeServerApiKey" runat="server" CssClass="form-control" TextMode="Password" placeholder="(unchanged if left blank)" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtDepositRequiredMinOrderAmount.ClientID %>">Order total from which a deposit is required</label>
                <asp:TextBox ID="txtDepositRequiredMinOrderAmount" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtDepositMinAmount.ClientID %>">Minimum deposit</label>
                <asp:TextBox ID="txtDepositMinAmount" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= txtDepositDefaultAmount.ClientID %>">Default deposit</label>
                <asp:TextBox ID="txtDepositDefaultAmount" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkEnablePaymentSkip" runat="server" Text="Allow skipping payment" CssClass="form-check" />
                </div>
            </div>
    </div>
    <h4 class="mt-4">Logging</h4>
    <div class="form-row">
            <div class="form-group col-md-6">
                <label for="<%= txtLogLocalPath.ClientID %>">Local log path (blank turns file logging off)</label>
                <asp:TextBox ID="txtLogLocalPath" runat="server" CssClass="form-control" />
            </div>
            <div class="form-group col-md-6">
                <label for="<%= cmbLogLocalLevel.ClientID %>">Local log level</label>
                <asp:DropDownList ID="cmbLogLocalLevel" runat="server" CssClass="form-control">
                    <asp:ListItem Value="Debug" Text="Debug" />
                    <asp:ListItem Value="Info" Text="Info" />
                    <asp:ListItem Value="Warning" Text="Warning" />
                    <asp:ListItem Value="Error" Text="Error" />
                    <asp:ListItem Value="Fatal" Text="Fatal" />
                </asp:DropDownList>
            </div>
            <div class="form-group col-md-6">
                <div class="form-check">
                    <asp:CheckBox ID="chkLogWebEnable" runat="server" Text="Enable web log" CssClass="form-check" />
                </div>
            </div>
            <div class="form-group col-md-6">
                <label for="<%= cmbLogWebLevel.ClientID %>">Web log level</label>
                <asp:DropDownList ID="cmbLogWebLevel" runat="server" CssClass="form-control">
                    <asp:ListItem Value="Debug" Text="Debug" />
                    <asp:ListItem Value="Info" Text="Info" />
                    <asp:ListItem Value="Warning" Text="Warning" />
                    <asp:ListItem Value="Error" Text="Error" />
                    <asp:ListItem Value="Fatal" Text="Fatal" />
                </asp:DropDownList>
            </div>
    </div>
    <asp:Button ID="butSave" runat="server" Text="Save" CssClass="btn btn-primary mt-3" />
</asp:Content>
