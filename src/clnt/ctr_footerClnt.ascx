<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ctr_footerClnt.ascx.vb" Inherits="appQvServicios.ctr_footerClnt" %>
<footer>
    <p>Servicios QV - Portal de clientes</p>
</footer>
