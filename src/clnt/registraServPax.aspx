<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="registraServPax.aspx.vb" Inherits="appQvServicios.regservpax" %>
<%@ Register Src="~/clnt/ctr_footerClnt.ascx" TagPrefix="uc" TagName="footerClnt" %>
<%@ Register TagPrefix="html5" Namespace="System.Web.UI.HtmlControls" Assembly="appQvServicios" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Registro de pasajeros - Portal de clientes</title>
</head>
<body>
    <form id="form_regservpxID" runat="server">
        <h1>Registro de pasajeros</h1>
        <p><label>Servicio <asp:DropDownList ID="lstServQvID" runat="server" /></label></p>
        <p><label>Nombre <input type="text" id="inpPaxNameID" runat="server" /></label></p>
        <p><label>Dni <input type="text" id="inpPaxDniID" runat="server" /></label></p>
        <p><label>Pasaporte <input type="text" id="inpPasptePaxID" runat="server" /></label></p>
        <p><label>Correo <html5:HtmlInputGenericControl ID="inpEmailPaxID" runat="server" /></label></p>
        <p><label>Teléfono <html5:HtmlInputGenericControl ID="inpTlfPaxID" runat="server" /></label></p>
        <p><label>Boleto <input type="text" id="inpBoletoID" runat="server" /></label></p>
        <p><label>Salida (aaaa-mm-dd) <input type="text" id="inpFecSaID" runat="server" /></label></p>
        <p><label>Regreso (aaaa-mm-dd) <input type="text" id="inpFecEntID" runat="server" /></label></p>
        <p><label>Observaciones <textarea id="inpServPxObservID" runat="server"></textarea></label></p>
        <p><button id="btnRegID" runat="server">Registrar</button></p>
        <div id="dv_errorID" runat="server" visible="false">
            <asp:Label ID="lbl_errorID" runat="server" />
        </div>
        <div id="dv_regOkID" runat="server" visible="false">
            <asp:Label ID="lbl_RegOkID" runat="server" />
        </div>
        <uc:footerClnt ID="ctrFooterClntID" runat="server" />
    </form>
</body>
</html>
