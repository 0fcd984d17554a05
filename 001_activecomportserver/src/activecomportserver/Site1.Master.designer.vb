Option Strict On
Option Explicit On


Namespace activecomportserver
Partial Public Class Site1

    '''<summary>
    '''container control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents container As Global.System.Web.UI.WebControls.ContentPlaceHolder
End Class
End Namespace
