Option Strict On
Option Explicit On


Partial Public Class UploadedOrders

    '''<summary>
    '''lvOrders control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lvOrders As Global.System.Web.UI.WebControls.ListView
End Class
