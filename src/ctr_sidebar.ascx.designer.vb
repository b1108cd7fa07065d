Option Strict On
Option Explicit On


Partial Public Class ctr_sidebar

    '''<summary>
    '''lbl_mnuUserID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_mnuUserID As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
