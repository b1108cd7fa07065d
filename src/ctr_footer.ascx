<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ctr_footer.ascx.vb" Inherits="appQvServicios.ctr_footer" %>
<footer>
    <p>Sistema de Servicios QV</p>
</footer>
