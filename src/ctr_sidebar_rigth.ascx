<%@ Control Language="vb" AutoEventWireup="false" CodeBehind="ctr_sidebar_rigth.ascx.vb" Inherits="appQvServicios.ctr_sidebar_rigth" %>
<aside>
    <p>Servicios QV: proveedores, clientes y servicios.</p>
</aside>
