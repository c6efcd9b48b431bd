Option Strict On
Option Explicit On


Partial Public Class _Default

    Protected WithEvents lblFirstLine As Global.System.Web.UI.WebControls.Label

    Protected WithEvents lblSecondLine As Global.System.Web.UI.WebControls.Label

    Protected WithEvents butBegin As Global.System.Web.UI.WebControls.Button
End Class
