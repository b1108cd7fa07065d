Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser of the site started by test.sh: keeps cookies, follows redirects, and posts a page
''' back as __doPostBack does, with every field of the form as the page last showed it.
''' </summary>
Public Class Navegador

    ''' <summary>
    ''' Folder of .eml files that CorreoEnviado searches for sent mail.
    ''' </summary>
    Public Const Correo As String = "/tmp/appQvServicios/correo"
    ''' <summary>
    ''' Each Navegador has its own cookie container, so the session cookie from Ingresar is carried
    ''' by every later Abrir and Enviar on the same instance, but is not shared with another
    ''' instance.
    ''' </summary>
    Private ReadOnly cliente As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    Public Url As String
    Public Html As String

    Public Function Abrir(pagina As String) As String
        ' Blocks on the task, so every step of a test runs in order; Leer also updates Html and
        ' Url, which Enviar then relies on.
        Return Leer(cliente.GetAsync(pagina).Result)
    End Function

    ''' <summary>
    ''' Rebuilds the form from the last page in Html and posts it back to Url, so Abrir or an
    ''' earlier Enviar must come first. Campos are name/value pairs applied last, so they override
    ''' what the page showed; an odd count runs past the array.
    ''' </summary>
    Public Function Enviar(destino As String, ParamArray campos() As String) As String
        Dim datos As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim nombre = Atributo(m.Value, "name")
            ' Disabled inputs are left out, and an input with no value attribute is sent as an
            ' empty string.
            If nombre IsNot Nothing AndAlso Not m.Value.Contains("disabled") Then datos(nombre) = If(Atributo(m.Value, "value"), "")
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim opcion = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            ' Falls back to the first option when none is marked selected; this expects ASP.NET's
            ' attribute order, selected before value.
            If Not opcion.Success Then opcion = Regex.Match(m.Groups(2).Value, "<option value=""([^""]*)""")
            If opcion.Success Then datos(m.Groups(1).Value) = WebUtility.HtmlDecode(opcion.Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            datos(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' Names the control whose postback is simulated, as __doPostBack would set it before
        ' submitting.
        datos("__EVENTTARGET") = destino
        For i = 0 To campos.Length - 1 Step 2
            datos(campos(i)) = campos(i + 1)
        Next
        Return Leer(cliente.PostAsync(Url, New FormUrlEncodedContent(datos)).Result)
    End Function

    Private Function Leer(respuesta As HttpResponseMessage) As String
        Html = respuesta.Content.ReadAsStringAsync().Result
        ' Html is set before the assertion, so a failing status shows the page body as the
        ' message.
        Assert.True(respuesta.IsSuccessStatusCode, Html)
        ' Taken after any redirect, so Url is the page that was finally shown and is where the
        ' next Enviar posts.
        Url = respuesta.RequestMessage.RequestUri.ToString()
        Return Html
    End Function

    Private Shared Function Atributo(etiqueta As String, nombre As String) As String
        ' The leading space keeps a name such as "name" from matching inside a longer attribute
        ' name.
        Dim m = Regex.Match(etiqueta, " " & nombre & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    ''' <summary>The text of lbl_errorID or lbl_RegOkID, whichever the page shows.</summary>
    Public Function Mensaje() As String
        ' Gives an empty string when neither label is on the page.
        Return Regex.Match(Html, "id=""lbl_(?:errorID|RegOkID)"">([^<]*)<").Groups(1).Value
    End Function

    ''' <summary>The value of the option of a drop-down list whose text is given.</summary>
    Public Function Opcion(lista As String, texto As String) As String
        Dim contenido = Regex.Match(Html, "<select name=""" & lista & """.*?</select>", RegexOptions.Singleline).Value
        ' Gives an empty string when the list or the option text is not found.
        Return Regex.Match(contenido, "value=""([^""]*)"">" & Regex.Escape(texto) & "<").Groups(1).Value
    End Function

    Public Function Ingresar(cedula As String, clave As String) As String
        Abrir("login.aspx")
        Return Enviar("btn_loginID", "inpcedulaID", cedula, "inppassID", clave)
    End Function

    Public Sub GuardarProveedor(nombre As String, rif As String, nit As String)
        Abrir("Proveedor.aspx")
        Enviar("btnNew_GuardarID", "inpNew_NombreID", nombre, "lstNew_tipoID", "J", "inpNew_RifID", rif, "inpNew_NitID", nit, "inpNew_email1ID", "p@empresa.example")
    End Sub

    ''' <summary>A new supplier and a service of it with the given quantity; returns the service's name.</summary>
    Public Function GuardarServicio(cantidad As String) As String
        ' Unique names keep repeated runs from clashing in the shared database; the supplier's
        ' name is also used as its RIF.
        Dim proveedor = Unico("PROV")
        GuardarProveedor(proveedor, proveedor, "")
        Dim servicio = Unico("SERV")
        Abrir("servicios.aspx")
        Enviar("btnNew_GuardarID", "inpNew_ServID", servicio, "lstNew_ProveeID", Opcion("lstNew_ProveeID", proveedor),
               "inpNew_CostoID", "80.50", "inpNew_PrecioID", "100", "inpNew_CantID", cantidad,
               "inpNew_FecDsdID", "2026-12-01", "inpNew_FecHstID", "2027-06-30", "inpNew_ObservID", "nota")
        Assert.Equal("Registro guardado correctamente.", Mensaje())
        Abrir("regservicio.aspx")
        ' The supplier is chosen first, because that postback fills the service list from which
        ' the service is then picked.
        Enviar("lstProveedorID", "lstProveedorID", Opcion("lstProveedorID", proveedor))
        Enviar("lstServicioID", "lstServicioID", Opcion("lstServicioID", servicio))
        Return servicio
    End Function

    Public Shared Function Unico(prefijo As String) As String
        ' Eight upper-case hex digits after the prefix, for example PROV plus 1A2B3C4D gives
        ' PROV1A2B3C4D.
        Return prefijo & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant()
    End Function

    ''' <summary>Whether a mail in the pickup folder went to "para" with a body holding "texto".</summary>
    Public Shared Function CorreoEnviado(para As String, texto As String) As Boolean
        For Each archivo In Directory.GetFiles(Correo, "*.eml")
            ' Splits each file at its first blank line into headers and body; the body is expected
            ' to be one block of base64 text in UTF-8.
            Dim partes = File.ReadAllText(archivo).Split(vbCrLf & vbCrLf, 2)
            If Not partes(0).Contains("To: " & para) Then Continue For
            If Encoding.UTF8.GetString(Convert.FromBase64String(partes(1).Trim())).Contains(texto) Then Return True
        Next
        Return False
    End Function

End Class
