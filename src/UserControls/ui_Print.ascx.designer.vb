Partial Public Class ui_Print

    '''<summary>
    '''uxPrintButton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents uxPrintButton As Global.System.Web.UI.WebControls.Button
End Class
