Option Strict On
Option Explicit On


Partial Public Class PendingEmails

    '''<summary>
    '''lvEmails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lvEmails As Global.System.Web.UI.WebControls.ListView

    '''<summary>
    '''butSendAllNow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents butSendAllNow As Global.System.Web.UI.WebControls.Button
End Class
