Imports System.Configuration
Imports System.Reflection

Namespace My

    ' .NET Framework's LocalFileSettingsProvider returns, for a setting marked
    ' <SpecialSetting(SpecialSetting.ConnectionString)>, the entry
    ' <connectionStrings><add name="ChristmasOrders.My.MySettings.ConnectionString" .../>
    ' of the app's config file (Web.config in ASP.NET).  Mono's provider does not: it always
    ' returns the DefaultSettingValue.  Do the lookup here; on .NET it only sets the same value again.
    Partial Friend NotInheritable Class MySettings

        Protected Overrides Sub OnSettingsLoaded(sender As Object, e As SettingsLoadedEventArgs)
            For Each value As SettingsPropertyValue In Me.PropertyValues
                Dim prop As PropertyInfo = Me.GetType().GetProperty(value.Name)
                If prop Is Nothing Then Continue For
                Dim special = CType(Attribute.GetCustomAttribute(prop, GetType(SpecialSettingAttribute)), SpecialSettingAttribute)
                If special Is Nothing OrElse special.SpecialSetting <> SpecialSetting.ConnectionString Then Continue For
                Dim cs As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(Me.GetType().FullName & "." & value.Name)
                If cs IsNot Nothing Then value.PropertyValue = cs.ConnectionString
            Next
            MyBase.OnSettingsLoaded(sender, e)
        End Sub
    End Class
End Namespace
