' Collects a customer's name, email, city, state, postcode, phone and delivery date, and saves
' them to the order held in State.CurrentOrder. On first load the controls are filled from that
' order, or the delivery date defaults to today. Next validates every field, creates the order if
' none exists yet, copies the fields across, saves it and moves on to EnterOrder.aspx. Cancel
' deletes any stored order, clears the state and returns home. Dates pass between the picker and
' the order in yyyy-MM-dd form.
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class Customer
    Inherits System.Web.UI.Page

    Private Sub Customer_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim order As OrderHeader = State.CurrentOrder

        ' if this is the first time we've loaded the page, initialize the fields
        If IsPostBack = False Then
            If order IsNot Nothing Then
                ' an order already exists, restore to controls
                txtFirstName.Text = order.FirstName
                txtLastName.Text = order.LastName
                txtEmail.Text = order.Email
                txtCity.Text = order.City
                cmbState.SelectedValue = order.State
                txtPostcode.Text = order.Postcode
                txtPhone.Text = order.Phone
                ' Written in yyyy-MM-dd, the same format butNext_Click parses, so a restored date
                ' round-trips unchanged.
                dpDeliveryDate.Value = order.DeliveryDate.ToString("yyyy-MM-dd")
            Else
                ' default to today
                dpDeliveryDate.Value = Date.Now.ToString("yyyy-MM-dd")
            End If
        End If
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        Dim order As OrderHeader = State.CurrentOrder

        ' if an order has been created, delete it
        If order IsNot Nothing Then
            order.Delete()
            Valtatia.Logging.Log.LogInfo("Cancelled order entry. ID=" & order.ID.ToString)
            State.CurrentOrder = Nothing
        End If

        ' go back to homepage
        Response.Redirect("~\")
    End Sub

    Private Sub butNext_Click(sender As Object, e As EventArgs) Handles butNext.Click
        ' Stays true only if no check below fails; the checks do not stop early, so each empty or
        ' invalid field adds its own banner alert.
        Dim bPassedTests As Boolean = True

        ' validate all details
        If String.IsNullOrWhiteSpace(txtFirstName.Text.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Firstname cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        End If

        If String.IsNullOrWhiteSpace(txtLastName.Text.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Lastname cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        End If

        If String.IsNullOrWhiteSpace(txtEmail.Text.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Email cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        Else
            ' validate email is in valid format
            Dim validate As Regex = New Regex("^([\w-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([\w-]+\.)+))([a-zA-Z]{2,}|[0-9]{1,3})(\]?)$")

            If validate.IsMatch(txtEmail.Text.Trim) = False Then
                BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Email input is invalid. Please provide a valid email.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
                bPassedTests = False
            End If
        End If

        If String.IsNullOrWhiteSpace(txtCity.Text.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("City cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        End If

        If String.IsNullOrWhiteSpace(cmbState.SelectedValue.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("State cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        End If

        If String.IsNullOrWhiteSpace(txtPostcode.Text.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Postcode cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        End If

        If String.IsNullOrWhiteSpace(txtPhone.Text.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Phonenumber cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        End If

        If String.IsNullOrWhiteSpace(dpDeliveryDate.Value.Trim) = True Then
            BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert("Date cannot be empty.", BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
            bPassedTests = False
        Else
            Try
                Dim tempDate As Date

                ' Passing Nothing as the provider uses the current culture, and any value not in
                ' four-digit year, two-digit month, two-digit day form fails; the throw is caught
                ' just below, so its message starts the alert text.
                If Date.TryParseExact(dpDeliveryDate.Value, "yyyy-MM-dd", Nothing, DateTimeStyles.None, tempDate) = False Then
                    Throw New Exception("Date input is invalid.")
                End If
            Catch ex As Exception
                BannerAlertRenderer.Alerts.Add(New BannerAlertRenderer.Alert(String.Format("{0} Please provide a valid date.", ex.Message), BannerAlertRenderer.AlertSeverityEnum.SeverityWarning))
                bPassedTests = False
            End Try
        End If

        If bPassedTests = True Then
            Dim order As OrderHeader = State.CurrentOrder

            Try
                ' create order if it doesn't already exist
                If order Is Nothing Then
                    ' Only built when no order exists yet; its ID is already available for the log
                    ' line before Save.
                    order = New OrderHeader
                    Valtatia.Logging.Log.LogInfo("Created order. ID=" & order.ID.ToString)
                End If
                order.FirstName = txtFirstName.Text
                order.LastName = txtLastName.Text
                ' These fields are not collected on this page, so any earlier values are replaced
                ' with empty strings on every save.
                order.CompanyName = String.Empty
                order.Email = txtEmail.Text
                order.Address1 = String.Empty
                order.Address2 = String.Empty
                order.City = txtCity.Text
                order.State = cmbState.SelectedValue
                order.Postcode = txtPostcode.Text
                order.Phone = txtPhone.Text
                order.Entered = Date.Now

                ' This cannot fail here, because the same value already passed TryParseExact with
                ' the same format, provider and styles.
                order.DeliveryDate = Date.ParseExact(dpDeliveryDate.Value, "yyyy-MM-dd", Nothing)
                order.Save()
                ' Stored only after Save succeeds, so a failed save leaves State.CurrentOrder as
                ' it was.
                State.CurrentOrder = order

                ' go back to standard order entry
                Response.Redirect("~/EnterOrder.aspx")
            Catch ex1 As System.Threading.ThreadAbortException
                ' Response.Redirect aborts the thread to end the request; rethrowing keeps that
                ' from being logged below as a failed order.
                Throw
            Catch ex As Exception
                Valtatia.Logging.Log.LogError("Failed to create order.", ex)
            End Try
        End If
    End Sub
End Class
