<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="default.aspx.vb" Inherits="appQvServicios._default" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Servicios QV</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
