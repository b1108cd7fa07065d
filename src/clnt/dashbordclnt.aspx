<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="dashbordclnt.aspx.vb" Inherits="appQvServicios.dashbordclnt" %>
<%@ Register Src="~/clnt/ctr_headerClnt.ascx" TagPrefix="uc" TagName="headerClnt" %>
<%@ Register Src="~/clnt/ctr_footerClnt.ascx" TagPrefix="uc" TagName="footerClnt" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Inicio - Portal de clientes</title>
</head>
<body>
    <form id="form_dshbClntID" runat="server">
        <uc:headerClnt ID="ctrHeaderClntID" runat="server" />
        <h1>Inicio</h1>
        <p><button id="btn_regservpxID" runat="server">Registrar pasajeros</button></p>
        <uc:footerClnt ID="ctrFooterClntID" runat="server" />
    </form>
</body>
</html>
