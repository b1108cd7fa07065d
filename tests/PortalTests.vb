Imports Xunit

''' <summary>The customer portal: the seeded portal user 87654321 is the customer of that Dni.</summary>
Public Class PortalTests

    ''' <summary>
    ''' Two Navegador instances keep the staff session and the portal session apart, so each can
    ''' sign in as a different user.
    ''' </summary>
    Private ReadOnly personal As New Navegador()
    Private ReadOnly portal As New Navegador()

    ''' <summary>
    ''' The seeded portal user 87654321 needs a customer with that Dni; this runs before every test
    ''' and adds the customer only when the list lacks that Dni cell, since a second save with the
    ''' same Dni would be refused as already registered.
    ''' </summary>
    Public Sub New()
        personal.Ingresar("12345678", "admin123")
        personal.Abrir("clientes.aspx")
        If Not personal.Html.Contains("<td>87654321</td>") Then
            personal.Enviar("btnNew_GuardarID", "inpNew_NombreID", "CLIENTE PORTAL", "inpNew_DniID", "87654321")
        End If
    End Sub

    <Fact>
    Public Sub PortalUserSignsInAndOpensPassengerPage()
        portal.Ingresar("87654321", "cliente123")
        Assert.Equal("http://127.0.0.1:8080/clnt/dashbordclnt.aspx", portal.Url)
        portal.Enviar("btn_regservpxID")
        Assert.Equal("http://127.0.0.1:8080/clnt/registraServPax.aspx", portal.Url)
        Assert.Contains("id=""btnRegID""", portal.Html)
    End Sub

    <Fact>
    Public Sub PortalUserWithoutCustomerIsRefused()
        portal.Ingresar("11223344", "sincliente")
        Assert.EndsWith("/login.aspx", portal.Url)
        Assert.Equal("El usuario no está registrado.", portal.Mensaje())
    End Sub

    <Fact>
    Public Sub PassengersUseUpTheServiceOneByOne()
        Dim servicio = personal.GuardarServicio("5")
        ' Two of the five units go to the portal customer, so exactly two passengers can be
        ' registered against this service.
        personal.Enviar("btnNew_GuardarID", "lstClientesID", personal.Opcion("lstClientesID", "CLIENTE PORTAL"), "inpCantID", "2")
        Assert.Equal("Registro guardado correctamente.", personal.Mensaje())

        portal.Ingresar("87654321", "cliente123")
        portal.Abrir("clnt/registraServPax.aspx")
        ' An empty inpFecSaID date makes this registration fail with the generic error, and the
        ' loop below still finds both units available.
        portal.Enviar("btnRegID", "lstServQvID", portal.Opcion("lstServQvID", servicio), "inpPaxNameID", "PASAJERO", "inpFecSaID", "", "inpFecEntID", "2026-12-27")
        Assert.Equal("Error al guardar el registro. Contacte al administrador del sistema.", portal.Mensaje())
        ' Each passenger uses one unit; Opcion returns an empty string once the service is no
        ' longer offered in lstServQvID.
        For pasajero = 1 To 2
            portal.Abrir("clnt/registraServPax.aspx")
            Dim id = portal.Opcion("lstServQvID", servicio)
            Assert.NotEqual("", id)
            portal.Enviar("btnRegID", "lstServQvID", id, "inpPaxNameID", "PASAJERO " & pasajero, "inpPaxDniID", "V" & pasajero,
                          "inpPasptePaxID", "P" & pasajero, "inpEmailPaxID", "pax@correo.example", "inpTlfPaxID", "555",
                          "inpBoletoID", "B" & pasajero, "inpFecSaID", "2026-12-20", "inpFecEntID", "2026-12-27", "inpServPxObservID", "viaje")
            Assert.Equal("Registro guardado correctamente.", portal.Mensaje())
        Next
        portal.Abrir("clnt/registraServPax.aspx")
        ' After both units are used the service drops out of the list.
        Assert.Equal("", portal.Opcion("lstServQvID", servicio))
    End Sub

End Class
