Imports System.Text
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary> displays a bootstrap alert control </summary>
<ToolboxData("<{0}:BannerAlertRenderer runat=server />")>
Public Class BannerAlertRenderer
  Inherits WebControl
  ''' <summary> represents a bootstrap alert control </summary>
  Public Class Alert

    Public Sub New(strText As String)
      Me.Text = strText
      Me.Severity = AlertSeverityEnum.SeverityInfo
    End Sub
    Public Sub New(strText As String, aseSeverity As AlertSeverityEnum)
      Me.Text = strText
      Me.Severity = aseSeverity
    End Sub

    Public Text As String
    Public Severity As AlertSeverityEnum
  End Class

  ''' <summary> represents the severity of every alert control. This affects how the control is rendered. </summary>
  Public Enum AlertSeverityEnum
    SeveritySuccess
    SeverityInfo
    SeverityWarning
    SeverityError
  End Enum

  ''' <summary>
  ''' Overriding RenderControl writes only the alert markup, with no WebControl tag or attributes.
  ''' Alerts are cleared afterwards, so only the first instance rendered in a request shows them.
  ''' </summary>
  Public Overrides Sub RenderControl(writer As HtmlTextWriter)
    If Not Visible Then Return
    'generate the alerts
    Dim sb As New StringBuilder
    For Each objAlert In Alerts
      sb.Append("<div class=""mt-2 alert ")
      ' A severity outside the enum gets no colour class.
      Select Case objAlert.Severity
        Case AlertSeverityEnum.SeveritySuccess : sb.Append("alert-success ")
        Case AlertSeverityEnum.SeverityInfo : sb.Append("alert-info ")
        Case AlertSeverityEnum.SeverityWarning : sb.Append("alert-warning ")
        Case AlertSeverityEnum.SeverityError : sb.Append("alert-danger ")
      End Select
      sb.Append("alert-dismissible"" role=""alert"">")
      sb.Append("<button type=""button"" class=""close"" data-dismiss=""alert"" aria-label=""Close""><span aria-hidden=""true"">&times;</span></button>")
      ' The text is HTML-encoded, so markup in it shows as literal text.
      sb.Append(HttpUtility.HtmlEncode(objAlert.Text))
      sb.Append("</div>")
    Next objAlert
    'clear the alerts
    Alerts.Clear()
    'render the output
    writer.Write(sb.ToString())
  End Sub

  ''' <summary> gets the collection of items to display in the alert bar </summary>
  Public Shared ReadOnly Property Alerts As List(Of Alert)
    Get
      ' Alerts are stored in HttpContext.Items. They last one request, are shared by every
      ' instance, and are lost across a redirect. HttpContext.Current must be available.
      Dim lstAlerts As List(Of Alert) = CType(HttpContext.Current.Items("BannerAlerts"), List(Of Alert))
      If lstAlerts Is Nothing Then
        lstAlerts = New List(Of Alert)
        HttpContext.Current.Items("BannerAlerts") = lstAlerts
      End If
      Return lstAlerts
    End Get
  End Property

End Class
