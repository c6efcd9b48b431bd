' Renders a Bootstrap navbar as a server control. It writes a brand link, a collapse toggler and
' the menu items declared as inner markup. RenderControl writes the outer markup and hands off to
' RenderMenu. RenderMenu filters items through GetVisibleState and groups them by Position, then
' RenderMenuSize writes each group as plain links or dropdowns. An entry's visibility depends on
' its Visible flag and on whether State.LoggedInUser is set at render time.
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

<ToolboxData("<{0}:BootstrapNavbar runat=""server"" brand=""My Brand""></{0}:BootstrapNavbar>")>
<ParseChildren(True, "MenuItems")>
Public Class BootstrapNavbar
    Inherits WebControl

    ''' <summary>
    ''' The page parser fills this from inner markup because ParseChildren names MenuItems. It is
    ''' not kept in ViewState, so the items exist only as declared in markup or added in code during
    ''' each request.
    ''' </summary>
    Private _MenuItems As New List(Of BootstrapMenuItem)

    Public Property Brand() As String
        Get
            Return (If(ViewState("Brand"), String.Empty))
        End Get
        Set(ByVal value As String)
            ViewState("Brand") = value
        End Set
    End Property

    <DefaultValue("#")>
    <UrlProperty()>
    Public Property BrandUrl() As String
        Get
            Return (If(ViewState("BrandUrl"), "#"))
        End Get
        Set(ByVal value As String)
            ViewState("BrandUrl") = value
        End Set
    End Property

    Public ReadOnly Property MenuItems As List(Of BootstrapMenuItem)
        Get
            Return _MenuItems
        End Get
    End Property

    ''' <summary>
    ''' A hidden navbar writes nothing, not even the nav wrapper.
    ''' </summary>
    Public Overrides Sub RenderControl(writer As HtmlTextWriter)
        If Not Visible Then
            Return
        End If
        writer.Write("<nav class=""navbar navbar-expand-lg navbar-light bg-light"">")
        ' ResolveClientUrl turns an app-relative value such as "~/Home.aspx" into a browser path,
        ' and the default "#" passes through unchanged.
        writer.Write("<a class=""navbar-brand"" href=""" & ResolveClientUrl(BrandUrl) & """>")
        writer.WriteEncodedText(Brand)
        writer.Write("</a>")
        ' The data-target here must match the id on the collapse div below, or the toggler cannot
        ' open the menu on narrow screens.
        writer.Write("<button class=""navbar-toggler"" type=""button"" data-toggle=""collapse"" data-target=""#navbarSupportedContent"" aria-controls=""navbarSupportedContent"" aria-expanded=""false"" aria-label=""Toggle navigation"">")
        writer.Write("<span class=""navbar-toggler-icon""></span>")
        writer.Write("</button>")
        writer.Write("<div class=""collapse navbar-collapse"" id=""navbarSupportedContent"">")

        RenderMenu(writer)

        writer.Write("</div>")
        writer.Write("</nav>")
    End Sub

    ''' <summary>
    ''' Items A(Left), B(Right) and a hidden C yield a left list holding A and a right list holding
    ''' B. Any Position other than Right counts as left, and a group with no visible items emits no
    ''' ul.
    ''' </summary>
    Private Sub RenderMenu(writer As HtmlTextWriter)
        Dim llLeft As New List(Of BootstrapMenuItem)
        Dim llRight As New List(Of BootstrapMenuItem)

        For Each mi In MenuItems
            If GetVisibleState(mi) Then
                If mi.Position = BootstrapMenuItemPositionEnum.Right Then
                    llRight.Add(mi)
                Else
                    llLeft.Add(mi)
                End If
            End If
        Next

        If llLeft.Count > 0 Then
            writer.Write("<ul class=""navbar-nav mr-auto"">")
            RenderMenuSize(writer, llLeft)
            writer.Write("</ul>")
        End If

        If llRight.Count > 0 Then
            writer.Write("<ul class=""navbar-nav ml-auto"">")
            RenderMenuSize(writer, llRight)
            writer.Write("</ul>")
        End If
    End Sub

    Private Sub RenderMenuSize(writer As HtmlTextWriter, lstItems As List(Of BootstrapMenuItem))
        For Each mi In lstItems
            ' The count includes hidden children, so an item whose children are all hidden still
            ' renders as an empty dropdown, and a dropdown item's own Url is not written.
            If mi.Children.Count > 0 Then
                ' A fresh 32-hex-digit id links the toggle to its menu through aria-labelledby,
                ' and the id changes on every render.
                Dim strID As String = Guid.NewGuid.ToString("N")
                writer.Write("<li class=""nav-item dropdown"">")
                writer.Write("<a class=""nav-link dropdown-toggle"" href=""#"" id=""" & strID & """ role=""button"" data-toggle=""dropdown"" aria-haspopup=""true"" aria-expanded=""false"">")
                writer.WriteEncodedText(mi.Text)
                writer.Write("</a>")
                writer.Write("<div class=""dropdown-menu"" aria-labelledby=""" & strID & """>")

                For Each mic In mi.Children
                    If (GetVisibleState(mic)) Then
                        ' Only entries and dividers produce markup, and any other child type is
                        ' skipped.
                        If TypeOf (mic) Is BootstrapMenuItemChildEntry Then
                            With CType(mic, BootstrapMenuItemChildEntry)
                                writer.Write("<a class=""dropdown-item"" href=""" & ResolveClientUrl(.Url) & """>")
                                writer.WriteEncodedText(.Text)
                                writer.Write("</a>")
                            End With
                        ElseIf TypeOf (mic) Is BootstrapMenuItemChildDivider Then
                            writer.Write("<div class=""dropdown-divider""></div>")
                        End If
                    End If
                Next

                writer.Write("</div>")
                writer.Write("</li>")
            Else
                writer.Write("<li class=""nav-item"">")
                writer.Write("<a class=""nav-link"" href=""" & ResolveClientUrl(mi.Url) & """>")
                writer.WriteEncodedText(mi.Text)
                writer.Write("</a>")
                writer.Write("</li>")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Visible=False hides an entry whatever its LoginState. Otherwise LoggedInOnly shows it only
    ''' when State.LoggedInUser is set, LoggedOutOnly only when it is Nothing, and any other value
    ''' shows it.
    ''' </summary>
    Private Function GetVisibleState(bmeEntry As BootstramMenuEntry) As Boolean
        If Not bmeEntry.Visible Then
            Return False
        End If

        Select Case bmeEntry.LoginState
            Case BootstrapMenuItemLoginState.LoggedInOnly
                Return State.LoggedInUser IsNot Nothing
            Case BootstrapMenuItemLoginState.LoggedOutOnly
                Return State.LoggedInUser Is Nothing
            Case Else
                Return True
        End Select
    End Function

End Class
