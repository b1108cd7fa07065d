<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="regservicio.aspx.vb" Inherits="appQvServicios.regservicio" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="header" %>
<%@ Register Src="~/ctr_sidebar.ascx" TagPrefix="uc" TagName="sidebar" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Servicios por cliente - Servicios QV</title>
</head>
<body>
    <form id="form_ServxClntID" runat="server">
        <uc:header ID="ctrHeaderID" runat="server" />
        <uc:sidebar ID="ctrSidebarID" runat="server" />
        <h1>Servicios por cliente</h1>
        <asp:GridView ID="grvServxClntID" runat="server" OnRowCommand="grvServxClntID_RowCommand" />
        <h2>Asignar un servicio a un cliente</h2>
        <p><label>Cliente <asp:DropDownList ID="lstClientesID" runat="server" /></label></p>
        <p><label>Proveedor <asp:DropDownList ID="lstProveedorID" runat="server" AutoPostBack="true" /></label></p>
        <p><label>Servicio <asp:DropDownList ID="lstServicioID" runat="server" AutoPostBack="true" /></label></p>
        <p><label>Cantidad <input type="text" id="inpCantID" runat="server" /></label></p>
        <p><label>Precio <input type="text" id="inpNew_PrecioID" runat="server" /></label></p>
        <p><label>Observaciones <textarea id="inpObservID" runat="server"></textarea></label></p>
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
