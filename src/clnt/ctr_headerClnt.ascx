<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ctr_headerClnt.ascx.vb" Inherits="appQvServicios.ctr_headerClnt" %>
<header>
    <strong>Servicios QV - Portal de clientes</strong>
</header>
