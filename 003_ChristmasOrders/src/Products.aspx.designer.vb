Option Strict On
Option Explicit On


Partial Public Class Products

    '''<summary>
    '''lvProducts control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lvProducts As Global.System.Web.UI.WebControls.ListView
End Class
