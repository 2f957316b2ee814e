Option Strict On
Option Explicit On


Partial Public Class GeneratedBarcode

    '''<summary>
    '''ph_labels control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ph_labels As Global.System.Web.UI.WebControls.PlaceHolder
End Class
