''' <summary>
''' Login conditions; DontCare is zero, so an unset value defaults to it.
''' </summary>
Public Enum BootstrapMenuItemLoginState
    DontCare = 0
    LoggedInOnly = 1
    LoggedOutOnly = 2
End Enum
