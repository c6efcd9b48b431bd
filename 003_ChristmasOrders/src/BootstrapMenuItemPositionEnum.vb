''' <summary>
''' Two positions, Left and Right; Left is zero, the default.
''' </summary>
Public Enum BootstrapMenuItemPositionEnum
    Left = 0
    Right = 1
End Enum
