' Defines the declarative menu model that BootstrapNavbar reads. Top-level items carry text, a URL
' and a left or right position, and each holds child entries or dividers. Every entry shares
' visibility and login-state settings from a common base.
Imports System.ComponentModel
Imports System.Web.UI

Public MustInherit Class BootstramMenuEntry
    ''' <summary>
    ''' These defaults match the DefaultValue attributes, which only tell the designer which values
    ''' to omit from markup and do not set values themselves.
    ''' </summary>
    Protected Sub New()
        LoginState = BootstrapMenuItemLoginState.DontCare
        Visible = True
    End Sub

    <DefaultValue(GetType(BootstrapMenuItemLoginState), "DontCare")>
    Public Property LoginState As BootstrapMenuItemLoginState
    <DefaultValue(True)>
    Public Property Visible As Boolean
End Class

''' <summary>
''' Inner markup of an item fills Children, and any children make the navbar render it as a
''' dropdown.
''' </summary>
<ParseChildren(True, "Children")>
Public Class BootstrapMenuItem
    Inherits BootstramMenuEntry

    Public Sub New()
        Enabled = True
        Position = BootstrapMenuItemPositionEnum.Left
        Text = String.Empty
        Url = "#"
    End Sub

    <DefaultValue(True)>
    Public Property Enabled As Boolean
    <DefaultValue(GetType(BootstrapMenuItemPositionEnum), "Left")>
    Public Property Position As BootstrapMenuItemPositionEnum
    <DefaultValue("")>
    Public Property Text As String
    <DefaultValue("#")>
    <UrlProperty()>
    Public Property Url As String
    <PersistenceMode(PersistenceMode.InnerDefaultProperty)>
    Public ReadOnly Property Children As New List(Of BootstrapMenuItemChild)
End Class

''' <summary>
''' The renderer tells entries from dividers by type alone.
''' </summary>
Public MustInherit Class BootstrapMenuItemChild
    Inherits BootstramMenuEntry
End Class
Public Class BootstrapMenuItemChildEntry
    Inherits BootstrapMenuItemChild

    Public Sub New()
        Enabled = True
        Text = String.Empty
        Url = "#"
    End Sub

    <DefaultValue(True)>
    Public Property Enabled As Boolean
    <DefaultValue("")>
    Public Property Text As String
    <DefaultValue("#")>
    <UrlProperty()>
    Public Property Url As String
End Class
Public Class BootstrapMenuItemChildDivider
    Inherits BootstrapMenuItemChild

End Class
