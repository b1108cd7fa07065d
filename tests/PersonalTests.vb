Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>Suppliers, customers, services and services given to customers, as staff.</summary>
Public Class PersonalTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own Navegador and signs in
    ''' again through the constructor.
    ''' </summary>
    Private ReadOnly nav As New Navegador()

    Public Sub New()
        nav.Ingresar("12345678", "admin123")
    End Sub

    ''' <summary>
    ''' Saves a customer of type V through the new-record form on clientes.aspx; callers pass an
    ''' empty string for whichever of rif and dni they leave blank and read the outcome afterwards
    ''' with nav.Mensaje.
    ''' </summary>
    Private Sub GuardarCliente(nombre As String, rif As String, dni As String)
        nav.Abrir("clientes.aspx")
        nav.Enviar("btnNew_GuardarID", "inpNew_NombreID", nombre, "lstNew_tipoID", "V", "inpNew_RifID", rif, "inpNew_DniID", dni)
    End Sub

    <Fact>
    Public Sub SupplierSavedAppearsWithMail()
        Dim nombre = Navegador.Unico("PROV")
        nav.GuardarProveedor(nombre, "", "N" & nombre)
        Assert.Equal("Registro guardado correctamente.", nav.Mensaje())
        Assert.Contains("<td>" & nombre & "</td>", nav.Html)
        Assert.True(Navegador.CorreoEnviado("admin@empresa.example", "Proveedor: " & nombre))
    End Sub

    <Fact>
    Public Sub SupplierNeedsRifOrNitAndNoTwin()
        ' A supplier with both rif and nit empty is refused.
        nav.GuardarProveedor(Navegador.Unico("PROV"), "", "")
        Assert.Equal("El proveedor debe tener un Rif o Nit asociado.", nav.Mensaje())
        Dim rif = Navegador.Unico("R")
        ' These two saves use different names but share one rif, so the second is refused as an
        ' existing supplier.
        nav.GuardarProveedor(Navegador.Unico("PROV"), rif, "")
        nav.GuardarProveedor(Navegador.Unico("PROV"), rif, "")
        Assert.Equal("El proveedor ya está registrado.", nav.Mensaje())
    End Sub

    <Fact>
    Public Sub CustomerSavedAppearsWithMail()
        Dim nombre = Navegador.Unico("CLI")
        GuardarCliente(nombre, "R" & nombre, "")
        Assert.Equal("Registro guardado correctamente.", nav.Mensaje())
        Assert.Contains("<td>" & nombre & "</td>", nav.Html)
        Assert.True(Navegador.CorreoEnviado("admin@empresa.example", "Cliente: " & nombre))
    End Sub

    <Fact>
    Public Sub CustomerNeedsAnIdAndNoTwin()
        ' With rif, nit and dni all empty the customer is refused; the pair of saves after it
        ' share only the dni, which is enough for the second to count as already registered.
        GuardarCliente(Navegador.Unico("CLI"), "", "")
        Assert.Equal("El Cliente debe tener un Rif, Nit o Dni asociado.", nav.Mensaje())
        Dim dni = Navegador.Unico("D")
        GuardarCliente(Navegador.Unico("CLI"), "", dni)
        GuardarCliente(Navegador.Unico("CLI"), "", dni)
        Assert.Equal("El Cliente ya está registrado.", nav.Mensaje())
    End Sub

    <Fact>
    Public Sub ServiceSavedAppearsWithMail()
        Dim servicio = nav.GuardarServicio("10")
        nav.Abrir("servicios.aspx")
        ' The row must show the quantity 10 passed to GuardarServicio, followed by 80.50 and
        ' 100.00; the cells before it are matched loosely as any text and any digits.
        Assert.Matches("<td>" & servicio & "</td><td>[^<]*</td><td>\d+</td><td>10</td><td>80.50</td><td>100.00</td>", nav.Html)
        Assert.True(Navegador.CorreoEnviado("admin@empresa.example", "Servicio: " & servicio))
    End Sub

    <Fact>
    Public Sub ServiceWithCostInWordsIsRefusedAndListStillLoads()
        Dim servicio = nav.GuardarServicio("10")
        nav.Abrir("servicios.aspx")
        ' The cost field gets a word instead of a number, which the page answers with its generic
        ' save error rather than a field message.
        nav.Enviar("btnNew_GuardarID", "inpNew_ServID", Navegador.Unico("SERV"), "inpNew_CostoID", "veinte", "inpNew_PrecioID", "8", "inpNew_CantID", "2",
                   "inpNew_FecDsdID", "2026-12-01", "inpNew_FecHstID", "2027-01-31")
        Assert.Equal("Error al guardar el registro. Contacte al administrador del sistema.", nav.Mensaje())
        nav.Abrir("servicios.aspx")
        Assert.Contains("<td>" & servicio & "</td>", nav.Html)
    End Sub

    <Fact>
    Public Sub ServiceGivenToCustomerLowersRemaining()
        Dim cliente = Navegador.Unico("CLI")
        GuardarCliente(cliente, "R" & cliente, "")
        Dim servicio = nav.GuardarServicio("10")
        ' After GuardarServicio the page holds the assignment form with the service's quantity
        ' prefilled, and the capture group reads that value.
        Assert.Equal("10", Regex.Match(nav.Html, "id=""inpCantID"" type=""text"" value=""(\d+)""").Groups(1).Value)
        nav.Enviar("btnNew_GuardarID", "lstClientesID", nav.Opcion("lstClientesID", cliente), "inpCantID", "3", "inpObservID", "entrega")
        Assert.Equal("Registro guardado correctamente.", nav.Mensaje())
        ' Giving 3 units at 100.00 each shows a total of 300.00, then a 10-character code of
        ' capitals and digits and the observation text.
        Assert.Matches("<td>3</td><td>100.00</td><td>300.00</td><td>[A-Z0-9]{10}</td><td>entrega</td>", nav.Html)
        nav.Abrir("servicios.aspx")
        ' Remaining drops from 10 to 7 after the 3 given; with no RegexOptions the lazy .*? cannot
        ' cross a newline, so 7 must close the row on the same line as the service name.
        Assert.Matches("<td>" & servicio & "</td>.*?<td>7</td>\s*</tr>", nav.Html)
        Assert.True(Navegador.CorreoEnviado("admin@empresa.example", "Servicio: " & servicio))
    End Sub

    <Fact>
    Public Sub ServiceGivenRefusesTooManyAndNegative()
        Dim cliente = Navegador.Unico("CLI")
        GuardarCliente(cliente, "R" & cliente, "")
        nav.Abrir("regservicio.aspx")
        ' Posting only a quantity yields the generic save error.
        nav.Enviar("btnNew_GuardarID", "inpCantID", "1")
        Assert.Equal("Error al guardar el registro. Contacte al administrador del sistema.", nav.Mensaje())
        nav.GuardarServicio("4")
        nav.Enviar("btnNew_GuardarID", "lstClientesID", nav.Opcion("lstClientesID", cliente), "inpCantID", "5")
        ' With 4 remaining, asking for 5 is refused and the message reports the remaining 4.
        Assert.Equal("La cantidad registrada no puede ser mayor al total restante del servicio. Restante: 4", nav.Mensaje())
        ' A negative quantity gets its own message, separate from the over-remaining check.
        nav.Enviar("btnNew_GuardarID", "inpCantID", "-1")
        Assert.Equal("La cantidad registrada no puede ser negativa.", nav.Mensaje())
    End Sub

End Class
