' Lets a logged-in administrator view and edit the application's stored settings on a Web Forms
' page. Page_Load sends anonymous visitors to the login page, and on the first request LoadData
' copies each Config value into its matching control. Clicking Save repeats the login check, has
' SaveData copy the controls back into Config and call Config.Save, then redirects to the admin
' home page. The password and API-key boxes are never filled from Config, so they start empty on
' every visit.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TorreRen
Imports TorreRen.Data

Public Class Settings
    Inherits Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Response.End stops the request here, so neither the rest of this handler nor any later
        ' page event runs for an anonymous visitor.
        If State.LoggedInUser Is Nothing Then
            Response.Redirect("~/admin/Login.aspx")
            Response.End()
            Return
        End If
        ' Filling the controls only on the first request keeps a postback from overwriting what
        ' the user just typed before butSave_Click reads it.
        If Not IsPostBack Then
            LoadData()
        End If
    End Sub

    ''' <summary>
    ''' The redirect comes only after SaveData returns, so an exception from SaveData or Config.Save
    ''' skips it.
    ''' </summary>
    Private Sub butSave_Click(sender As Object, e As EventArgs) Handles butSave.Click
        If State.LoggedInUser Is Nothing Then
            Response.Redirect("~/admin/Login.aspx")
            Response.End()
            Return
        End If
        SaveData()

        Response.Redirect("~/admin/Default.aspx")
    End Sub

    Private Sub LoadData()
        txtRALBETOOrderNoPrefix.Text = Config.RALBETOOrderNoPrefix
        txtRALBETOSalesRepID.Text = Config.RALBETOSalesRepID
        txtRALBETOCustomerID.Text = Config.RALBETOCustomerID
        txtRALBETOItemTypeEach.Text = Config.RALBETOItemTypeEach
        txtRALBETOItemTypeKilo.Text = Config.RALBETOItemTypeKilo

        txtSmtpHost.Text = Config.SmtpHost
        txtSmtpPort.Text = Config.SmtpPort
        chkSmtpUseSsl.Checked = Config.SmtpUseSsl
        ' Dropdowns are matched by position, so the stored number must follow the order of the
        ' items in the list; a stored 2, for example, selects the third entry.
        cmbServiceType.SelectedIndex = Config.SmtpServiceType
        txtSmtpUser.Text = Config.SmtpUser
        txtSmtpFrom.Text = Config.SmtpFrom

        txtRALBETODepositProductCode.Text = Config.RALBETODepositProductCode

        txtOrderEmailBcc.Text = Config.OrderEmailBcc

        chkEnableStripePayments.Checked = Config.EnableStripePayments
        txtDepositRequiredMinOrderAmount.Text = Config.DepositRequiredMinOrderAmount
        txtDepositMinAmount.Text = Config.DepositMinAmount
        txtDepositDefaultAmount.Text = Config.DepositDefaultAmount
        txtEmailSendTryLimit.Text = Config.EmailSendTryLimit

        txtCompanyName.Text = Config.CompanyName
        chkShowPrices.Checked = Config.ShowPrices
        chkEnablePaymentSkip.Checked = Config.EnablePaymentSkip
        txtMainScreenTagline1.Text = Config.MainScreenTagline1
        txtMainScreenTagline2.Text = Config.MainScreenTagline2
        txtOrderEmailOccasion.Text = Config.OrderEmailOccasion
        txtMainScreenPageTitle.Text = Config.MainScreenPageTitle
        chkAllowUomChanges.Checked = Config.AllowUomChanges

        txtLogLocalPath.Text = Config.LogLocalPath
        ' Both log-level lists use the same position-based mapping as cmbServiceType.
        cmbLogLocalLevel.SelectedIndex = Config.LogLocalLevel
        chkLogWebEnable.Checked = Config.LogWebEnable
        cmbLogWebLevel.SelectedIndex = Config.LogWebLevel

        chkShowOrderSummaryOnPaymentScreen.Checked = Config.ShowOrderSummaryOnPaymentScreen
        chkLimitDepositMaxToOrderTotal.Checked = Config.LimitDepositMaxToOrderTotal
    End Sub

    ''' <summary>
    ''' Writes the controls back onto Config in the same groups LoadData reads them, and calls
    ''' Config.Save only once, after the last assignment.
    ''' </summary>
    Private Sub SaveData()
        Config.RALBETOOrderNoPrefix = txtRALBETOOrderNoPrefix.Text
        Config.RALBETOSalesRepID = txtRALBETOSalesRepID.Text
        Config.RALBETOCustomerID = txtRALBETOCustomerID.Text
        Config.RALBETOItemTypeEach = txtRALBETOItemTypeEach.Text
        Config.RALBETOItemTypeKilo = txtRALBETOItemTypeKilo.Text

        Config.SmtpHost = txtSmtpHost.Text
        Config.SmtpPort = txtSmtpPort.Text
        Config.SmtpUseSsl = chkSmtpUseSsl.Checked
        Config.SmtpServiceType = cmbServiceType.SelectedIndex
        Config.SmtpUser = txtSmtpUser.Text
        ' An empty box means keep the current password. Because the box is never filled on load,
        ' saving without retyping leaves Config.SmtpPass unchanged.
        If txtSmtpPass.Text.Length > 0 Then
            Config.SmtpPass = txtSmtpPass.Text
        End If
        Config.SmtpFrom = txtSmtpFrom.Text

        Config.RALBETODepositProductCode = txtRALBETODepositProductCode.Text

        Config.OrderEmailBcc = txtOrderEmailBcc.Text

        ' Both Stripe keys follow the same rule as the SMTP password: a blank box keeps the stored
        ' key, so a key can be replaced but never cleared from this page.
        If txtStripeClientApiKey.Text.Length > 0 Then
            Config.StripeClientApiKey = txtStripeClientApiKey.Text
        End If
        If txtStripeServerApiKey.Text.Length > 0 Then
            Config.StripeServerApiKey = txtStripeServerApiKey.Text
        End If
        Config.EnableStripePayments = chkEnableStripePayments.Checked
        Config.DepositRequiredMinOrderAmount = txtDepositRequiredMinOrderAmount.Text
        Config.DepositMinAmount = txtDepositMinAmount.Text
        Config.DepositDefaultAmount = txtDepositDefaultAmount.Text
        Config.EmailSendTryLimit = txtEmailSendTryLimit.Text

        Config.CompanyName = txtCompanyName.Text
        Config.ShowPrices = chkShowPrices.Checked
        Config.EnablePaymentSkip = chkEnablePaymentSkip.Checked
        Config.MainScreenTagline1 = txtMainScreenTagline1.Text
        Config.MainScreenTagline2 = txtMainScreenTagline2.Text
        Config.OrderEmailOccasion = txtOrderEmailOccasion.Text
        Config.MainScreenPageTitle = txtMainScreenPageTitle.Text
        Config.AllowUomChanges = chkAllowUomChanges.Checked

        Config.LogLocalPath = txtLogLocalPath.Text
        ' The selected position is stored as it is, which is the number LoadData later gives back
        ' to SelectedIndex.
        Config.LogLocalLevel = cmbLogLocalLevel.SelectedIndex
        Config.LogWebEnable = chkLogWebEnable.Checked
        Config.LogWebLevel = cmbLogWebLevel.SelectedIndex

        Config.ShowOrderSummaryOnPaymentScreen = chkShowOrderSummaryOnPaymentScreen.Checked
        Config.LimitDepositMaxToOrderTotal = chkLimitDepositMaxToOrderTotal.Checked

        Config.Save()
    End Sub
End Class
