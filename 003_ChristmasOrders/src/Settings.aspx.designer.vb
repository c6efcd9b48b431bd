Option Strict On
Option Explicit On


Partial Public Class Settings

    '''<summary>
    '''txtCompanyName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCompanyName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtMainScreenPageTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMainScreenPageTitle As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtMainScreenTagline1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMainScreenTagline1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtMainScreenTagline2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMainScreenTagline2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtOrderEmailOccasion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOrderEmailOccasion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkShowPrices control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowPrices As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkAllowUomChanges control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkAllowUomChanges As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkShowOrderSummaryOnPaymentScreen control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkShowOrderSummaryOnPaymentScreen As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkLimitDepositMaxToOrderTotal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkLimitDepositMaxToOrderTotal As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''txtRALBETOOrderNoPrefix control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRALBETOOrderNoPrefix As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtRALBETOSalesRepID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRALBETOSalesRepID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtRALBETOCustomerID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRALBETOCustomerID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtRALBETOItemTypeEach control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRALBETOItemTypeEach As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtRALBETOItemTypeKilo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRALBETOItemTypeKilo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtRALBETODepositProductCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRALBETODepositProductCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtSmtpHost control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSmtpHost As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtSmtpPort control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSmtpPort As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkSmtpUseSsl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkSmtpUseSsl As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cmbServiceType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbServiceType As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtSmtpUser control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSmtpUser As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtSmtpPass control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSmtpPass As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtSmtpFrom control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSmtpFrom As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtOrderEmailBcc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOrderEmailBcc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtEmailSendTryLimit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEmailSendTryLimit As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkEnableStripePayments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkEnableStripePayments As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''txtStripeClientApiKey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtStripeClientApiKey As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtStripeServerApiKey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtStripeServerApiKey As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtDepositRequiredMinOrderAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDepositRequiredMinOrderAmount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtDepositMinAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDepositMinAmount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtDepositDefaultAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDepositDefaultAmount As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkEnablePaymentSkip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkEnablePaymentSkip As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''txtLogLocalPath control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtLogLocalPath As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''cmbLogLocalLevel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbLogLocalLevel As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkLogWebEnable control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkLogWebEnable As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cmbLogWebLevel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents cmbLogWebLevel As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''butSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents butSave As Global.System.Web.UI.WebControls.Button
End Class
