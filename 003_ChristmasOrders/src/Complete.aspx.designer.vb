Option Strict On
Option Explicit On


Partial Public Class Complete
End Class
