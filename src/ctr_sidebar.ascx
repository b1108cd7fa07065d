<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ctr_sidebar.ascx.vb" Inherits="appQvServicios.ctr_sidebar" %>
<nav>
    <span id="lbl_mnuUserID" runat="server">Menú</span>
    <ul>
        <li><a href="dashboard.aspx">Inicio</a></li>
        <li><a href="Proveedor.aspx">Proveedores</a></li>
        <li><a href="clientes.aspx">Clientes</a></li>
        <li><a href="servicios.aspx">Servicios</a></li>
        <li><a href="regservicio.aspx">Servicios por cliente</a></li>
    </ul>
</nav>
