<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="login.aspx.vb" Inherits="appQvServicios.login" %>

<!DOCTYPE html>
<html>
<head runat="server">
    <meta charset="utf-8" />
    <title>Ingreso - Servicios QV</title>
</head>
<body>
    <form id="form_loginID" runat="server">
        <h1>Sistema de Servicios QV</h1>
        <p><label>Cédula <input type="text" id="inpcedulaID" runat="server" /></label></p>
        <p><label>Clave <input type="password" id="inppassID" runat="server" /></label></p>
        <p><button id="btn_loginID" runat="server">Ingresar</button></p>
        <div id="dv_errorID" runat="server" visible="false">
            <asp:Label ID="lbl_errorID" runat="server" />
        </div>
    </form>
</body>
</html>
