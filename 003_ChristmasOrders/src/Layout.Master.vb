''' <summary>
''' Master page exposing the running assembly's version string as a protected property.
''' </summary>
Public Class Layout
    Inherits System.Web.UI.MasterPage

    Protected ReadOnly Property VersionNumber As String
        Get
            ' Read on each access; gives major.minor.build.revision, e.g. 1.0.0.0.
            Return System.Reflection.Assembly.GetExecutingAssembly().GetName.Version.ToString
        End Get
    End Property
End Class
