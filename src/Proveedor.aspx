<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Proveedor.aspx.vb" Inherits="appQvServicios.Proveedor" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="header" %>
<%@ Register Src="~/ctr_sidebar.ascx" TagPrefix="uc" TagName="sidebar" %>
<%@ Register TagPrefix="html5" Namespace="System.Web.UI.HtmlControls" Assembly="appQvServicios" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Proveedores - Servicios QV</title>
</head>
<body>
    <form id="form_confProvID" runat="server">
        <uc:header ID="ctrHeaderID" runat="server" />
        <uc:sidebar ID="ctrSidebarID" runat="server" />
        <h1>Proveedores</h1>
        <asp:GridView ID="grvProveedorID" runat="server" OnRowCommand="grvProveedorID_RowCommand" />
        <h2>Nuevo proveedor</h2>
        <p><label>Nombre <input type="text" id="inpNew_NombreID" runat="server" /></label></p>
        <p><label>Rif <select id="lstNew_tipoID" runat="server"><option>J</option><option>V</option><option>E</option><option>G</option></select></label> <input type="text" id="inpNew_RifID" runat="server" /></p>
        <p><label>Nit <input type="text" id="inpNew_NitID" runat="server" /></label></p>
        <p><label>Dirección <textarea id="inpNew_DireccionID" runat="server"></textarea></label></p>
        <p><label>Teléfono 1 <input type="text" id="inpNew_Telf1ID" runat="server" /></label></p>
        <p><label>Teléfono 2 <input type="text" id="inpNew_Telf2ID" runat="server" /></label></p>
        <p><label>Correo <html5:HtmlInputGenericControl ID="inpNew_email1ID" runat="server" /></label></p>
        <p><label>Contacto <input type="text" id="inpNew_contc1ID" runat="server" /></label></p>
        <p><button id="btnNew_GuardarID" runat="server">Guardar</button></p>
        <div id="dv_errorID" runat="server" visible="false">
            <asp:Label ID="lbl_errorID" runat="server" />
        </div>
        <div id="dv_regOkID" runat="server" visible="false">
            <asp:Label ID="lbl_RegOkID" runat="server" />
        </div>
    </form>
</body>
</html>
