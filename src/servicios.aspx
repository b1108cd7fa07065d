<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="servicios.aspx.vb" Inherits="appQvServicios.servicios" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="header" %>
<%@ Register Src="~/ctr_sidebar.ascx" TagPrefix="uc" TagName="sidebar" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Servicios - Servicios QV</title>
</head>
<body>
    <form id="form_configServID" runat="server">
        <uc:header ID="ctrHeaderID" runat="server" />
        <uc:sidebar ID="ctrSidebarID" runat="server" />
        <h1>Servicios</h1>
        <asp:GridView ID="grvServiciosID" runat="server" OnRowCommand="grvServiciosID_RowCommand" />
        <h2>Nuevo servicio</h2>
        <p><label>Servicio <input type="text" id="inpNew_ServID" runat="server" /></label></p>
        <p><label>Descripción <textarea id="inpNew_DescrpID" runat="server"></textarea></label></p>
        <p><label>Proveedor <asp:DropDownList ID="lstNew_ProveeID" runat="server" /></label></p>
        <p><label>Costo <input type="text" id="inpNew_CostoID" runat="server" /></label></p>
        <p><label>Precio <input type="text" id="inpNew_PrecioID" runat="server" /></label></p>
        <p><label>Cantidad <input type="text" id="inpNew_CantID" runat="server" /></label></p>
        <p><label>Vigencia desde (aaaa-mm-dd) <input type="text" id="inpNew_FecDsdID" runat="server" /></label></p>
        <p><label>Vigencia hasta (aaaa-mm-dd) <input type="text" id="inpNew_FecHstID" runat="server" /></label></p>
        <p><label>Observaciones <textarea id="inpNew_ObservID" runat="server"></textarea></label></p>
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
