Option Strict On
Option Explicit On


Partial Public Class regservpax

    '''<summary>
    '''form_regservpxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form_regservpxID As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''inpPaxNameID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpPaxNameID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpPaxDniID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpPaxDniID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpPasptePaxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpPasptePaxID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpEmailPaxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpEmailPaxID As Global.System.Web.UI.HtmlControls.HtmlInputGenericControl

    '''<summary>
    '''inpTlfPaxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpTlfPaxID As Global.System.Web.UI.HtmlControls.HtmlInputGenericControl

    '''<summary>
    '''inpBoletoID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpBoletoID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpFecSaID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFecSaID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpFecEntID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpFecEntID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''lstServQvID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstServQvID As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''inpServPxObservID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpServPxObservID As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''btnRegID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRegID As Global.System.Web.UI.HtmlControls.HtmlButton

    '''<summary>
    '''dv_errorID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dv_errorID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbl_errorID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_errorID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dv_regOkID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dv_regOkID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbl_RegOkID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_RegOkID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ctrFooterClntID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrFooterClntID As Global.appQvServicios.ctr_footerClnt
End Class
