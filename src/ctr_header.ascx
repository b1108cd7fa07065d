<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ctr_header.ascx.vb" Inherits="appQvServicios.ctr_header" %>
<header>
    <strong>Sistema de Servicios QV</strong> |
    <span id="sp_userAID" runat="server"></span> |
    <a id="btnsalirID" runat="server">Salir</a>
    <div>
        <span id="sp_userBID" runat="server"></span>
        <span id="sp_usercargoID" runat="server"></span>
        <span id="sp_useremailID" runat="server"></span>
    </div>
</header>
