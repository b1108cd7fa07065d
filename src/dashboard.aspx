<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="dashboard.aspx.vb" Inherits="appQvServicios.dashboard" %>
<%@ Register Src="~/ctr_header.ascx" TagPrefix="uc" TagName="header" %>
<%@ Register Src="~/ctr_sidebar.ascx" TagPrefix="uc" TagName="sidebar" %>
<%@ Register Src="~/ctr_sidebar_rigth.ascx" TagPrefix="uc" TagName="sidebarRight" %>
<%@ Register Src="~/ctr_footer.ascx" TagPrefix="uc" TagName="footer" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Inicio - Servicios QV</title>
</head>
<body>
    <form id="form_dshbID" runat="server">
        <uc:header ID="ctrHeaderID" runat="server" />
        <uc:sidebar ID="ctrSidebarID" runat="server" />
        <h1>Inicio</h1>
        <uc:sidebarRight ID="ctrSidebarRID" runat="server" />
        <uc:footer ID="ctrFooterID" runat="server" />
    </form>
</body>
</html>
