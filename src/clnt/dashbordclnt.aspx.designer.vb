Option Strict On
Option Explicit On


Partial Public Class dashbordclnt

    '''<summary>
    '''form_dshbClntID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form_dshbClntID As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctrHeaderClntID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrHeaderClntID As Global.appQvServicios.ctr_headerClnt

    '''<summary>
    '''btn_regservpxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btn_regservpxID As Global.System.Web.UI.HtmlControls.HtmlButton

    '''<summary>
    '''ctrFooterClntID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrFooterClntID As Global.appQvServicios.ctr_footerClnt
End Class
