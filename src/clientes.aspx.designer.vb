Option Strict On
Option Explicit On


Partial Public Class clientes

    '''<summary>
    '''form_clienteID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form_clienteID As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctrHeaderID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrHeaderID As Global.appQvServicios.ctr_header

    '''<summary>
    '''ctrSidebarID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrSidebarID As Global.appQvServicios.ctr_sidebar

    '''<summary>
    '''grvClienteID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grvClienteID As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''inpNew_NombreID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_NombreID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''lstNew_tipoID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstNew_tipoID As Global.System.Web.UI.HtmlControls.HtmlSelect

    '''<summary>
    '''inpNew_RifID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_RifID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpNew_NitID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_NitID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpNew_DniID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_DniID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpNew_DireccionID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_DireccionID As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''inpNew_Telf1ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_Telf1ID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpNew_Telf2ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_Telf2ID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpNew_email1ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_email1ID As Global.System.Web.UI.HtmlControls.HtmlInputGenericControl

    '''<summary>
    '''inpNew_contc1ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_contc1ID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inpNew_ObservID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inpNew_ObservID As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''btnNew_GuardarID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnNew_GuardarID As Global.System.Web.UI.HtmlControls.HtmlButton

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
End Class
