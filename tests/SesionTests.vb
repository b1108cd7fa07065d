Imports Xunit

Public Class SesionTests

    <Fact>
    Public Sub StaffUserSignsInAndReachesDashboard()
        Dim nav As New Navegador()
        nav.Ingresar("12345678", "admin123")
        Assert.EndsWith("/dashboard.aspx", nav.Url)
        Assert.Contains("<a href=""Proveedor.aspx"">", nav.Html)
        ' Opening the login page while signed in sends the user back to the dashboard.
        nav.Abrir("login.aspx")
        Assert.EndsWith("/dashboard.aspx", nav.Url)
    End Sub

    <Fact>
    Public Sub WrongClaveIsRefusedAndDatabaseErrorIsReported()
        Dim nav As New Navegador()
        nav.Ingresar("12345678", "otra")
        Assert.EndsWith("/login.aspx", nav.Url)
        Assert.Equal("El usuario no está registrado.", nav.Mensaje())
        ' An identifier that is not a number gives a different, general error instead of the
        ' not-registered message.
        nav.Ingresar("no es un número", "admin123")
        Assert.Equal("Error. Contacte al administrador del sistema.", nav.Mensaje())
    End Sub

    ''' <summary>
    ''' Each page, staff or portal, must redirect a visitor without a session to the login page.
    ''' </summary>
    <Theory>
    <InlineData("dashboard.aspx")>
    <InlineData("Proveedor.aspx")>
    <InlineData("clientes.aspx")>
    <InlineData("servicios.aspx")>
    <InlineData("regservicio.aspx")>
    <InlineData("clnt/dashbordclnt.aspx")>
    <InlineData("clnt/registraServPax.aspx")>
    Public Sub PagesSendStrangersToLogin(pagina As String)
        Dim nav As New Navegador()
        nav.Abrir(pagina)
        Assert.Equal("http://127.0.0.1:8080/login.aspx", nav.Url)
    End Sub

    <Fact>
    Public Sub HeaderShowsUserAndSalirEndsSession()
        Dim nav As New Navegador()
        nav.Ingresar("12345678", "admin123")
        Assert.Contains("<span id=""ctrHeaderID_sp_userAID"">ADMINISTRADOR</span>", nav.Html)
        Assert.Contains("<span id=""ctrHeaderID_sp_useremailID"">admin@empresa.example</span>", nav.Html)
        ' The dollar-separated name is the posted name of the salir button inside the header
        ' control, whose rendered ids use underscores instead.
        nav.Enviar("ctrHeaderID$btnsalirID")
        Assert.EndsWith("/login.aspx", nav.Url)
        ' After salir the session is gone, so the dashboard redirects to login again.
        nav.Abrir("dashboard.aspx")
        Assert.EndsWith("/login.aspx", nav.Url)
    End Sub

    <Fact>
    Public Sub DefaultPageOpens()
        Dim nav As New Navegador()
        nav.Abrir("default.aspx")
        Assert.Contains("id=""form1""", nav.Html)
    End Sub

End Class
