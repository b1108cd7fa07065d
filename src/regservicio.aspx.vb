Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls

''' <summary>
''' Runs a page where a logged-in user assigns a quantity of a provider's service to a client, and
''' shows the active assignments in a grid. The first load fills the assignment grid and the client
''' and provider lists. Choosing a provider reloads its services and prefills quantity and price
''' from the first one, and choosing a service prefills them from that service. Saving reads the
''' service again, checks the quantity against its remaining count, then inserts the assignment and
''' lowers the remaining count in one batch, sends a mail and reloads the lists. Every query uses
''' the FuerzadeVenta connection string, and failures end in messages or cleared selections rather
''' than exceptions.
''' </summary>
Public Class regservicio
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Used by the save handler, which takes the serial value from StringAleatorio and sends the
    ''' notification through EnviarCorreo.
    ''' </summary>
    Dim objRequest As New request

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing session value does not compare equal to True, so a session without a login is
        ' redirected as well.
        If Session("bitLogin") = True Then
            ' Lists are bound only on the first request. Rebinding on a postback would replace the
            ' items restored from view state and lose the user's selections before the change and
            ' click handlers read them.
            If Not Page.IsPostBack Then
                dv_errorID.Visible = False
                dv_regOkID.Visible = False
                ListServxCliente()
                ListClientes()
                ListProveedor()
            Else
                ' Both message panels start hidden on every postback, so only the handler that
                ' runs in this request decides which one shows.
                dv_errorID.Visible = False
                dv_regOkID.Visible = False
            End If
        Else
            Response.Redirect("login.aspx")
        End If
    End Sub

    Sub ListServxCliente()
        Dim sqlQuery As String = Nothing
        sqlQuery = "select * from dbo.Fv_ServQv_ServiciosxCliente where bit_status = 1"

        Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlQuery, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        Dim dtConfig As DataTable = New DataTable()
        Try
            adapter.Fill(dtConfig)
            If (dtConfig.Rows.Count > 0) Then
                grvServxClntID.DataSource = dtConfig
                grvServxClntID.DataBind()
                ' Puts the header row in a thead section with th cells. HeaderRow is touched only
                ' on this branch, where rows were bound and the grid has a header row.
                grvServxClntID.UseAccessibleHeader = True
                grvServxClntID.HeaderRow.TableSection = TableRowSection.TableHeader
            Else
                dtConfig = Nothing
                grvServxClntID.EmptyDataText = "No hay Registros"
                ' Binding an empty table is what makes the grid render EmptyDataText in place of
                ' the earlier rows.
                grvServxClntID.DataSource = New DataTable()
                grvServxClntID.DataBind()
            End If
        Catch ex As Exception
            dtConfig = Nothing
            ' A failed query takes the same empty-bind path, only with a different message.
            grvServxClntID.EmptyDataText = "Hubo un error en la consulta. Contacte al administrador del sistema."
            grvServxClntID.DataSource = New DataTable()
            grvServxClntID.DataBind()
        End Try
    End Sub

    Sub ListProveedor()
        Dim sqlQuery As String = Nothing
        sqlQuery = "select id_proveedor,str_nombreProv from dbo.Fv_ServQv_Proveedor where bit_status = 1"

        Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlQuery, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        Dim dtConfig As DataTable = New DataTable()
        Try
            adapter.Fill(dtConfig)
            If (dtConfig.Rows.Count > 0) Then

                With lstProveedorID
                    .DataSource = dtConfig
                    .DataMember = "dbo.Fv_ServQv_Proveedor"
                    .DataValueField = "id_proveedor"
                    .DataTextField = "str_nombreProv"
                    .DataBind()
                    ' The placeholder is inserted after DataBind, which replaces the list's items,
                    ' so each reload has exactly one placeholder at the top. Its value equals its
                    ' text, not a provider id.
                    .Items.Insert(0, "Seleccione el proveedor")
                End With
            Else
                ' With no active providers the list is not rebound, so it keeps its current items
                ' and only the selection is cleared.
                dtConfig = Nothing
                lstProveedorID.SelectedValue = Nothing
            End If
        Catch ex As Exception
            dtConfig = Nothing
            lstProveedorID.SelectedValue = Nothing
        End Try
    End Sub

    Sub ListClientes()
        Dim sqlQuery As String = Nothing
        sqlQuery = "select id_cliente,str_nombreCliente from dbo.Fv_ServQv_Cliente where bit_status = 1"

        Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlQuery, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        Dim dtConfig As DataTable = New DataTable()
        Try
            adapter.Fill(dtConfig)
            If (dtConfig.Rows.Count > 0) Then

                ' No placeholder is added here, so the first client shows as selected after
                ' binding.
                With lstClientesID
                    .DataSource = dtConfig
                    .DataMember = "dbo.Fv_ServQv_Cliente"
                    .DataValueField = "id_cliente"
                    .DataTextField = "str_nombreCliente"
                    .DataBind()
                End With
            Else
                dtConfig = Nothing
                lstClientesID.SelectedValue = Nothing
            End If
        Catch ex As Exception
            dtConfig = Nothing
            lstClientesID.SelectedValue = Nothing
        End Try
    End Sub

    Sub ListServiciosQv()
        Dim sqlQuery As String = Nothing
        Dim cantidad As Integer = 0
        Dim precio As Decimal = 0

        sqlQuery = "select * from dbo.Fv_ServQv_Servicios where bit_status = 1 and id_proveedor = @id_proveedor"
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlQuery, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        ' If turns a null SelectedValue into an empty string, so the parameter always has a value.
        adapter.SelectCommand.Parameters.AddWithValue("@id_proveedor", If(lstProveedorID.SelectedValue, String.Empty))
        Dim dtConfig As DataTable = New DataTable()
        Try
            adapter.Fill(dtConfig)
            If (dtConfig.Rows.Count > 0) Then
                lstServicioID.DataSource = dtConfig
                lstServicioID.DataMember = "dbo.Fv_ServQv_Servicios"
                lstServicioID.DataValueField = "id_servicio"
                lstServicioID.DataTextField = "str_nombre"
                lstServicioID.DataBind()
                ' The prefill uses row 0, the service the freshly bound list shows as selected.
                ' Columns are read by position (13 for quantity, 6 for price), so a change in the
                ' table's column order shifts these values.
                cantidad = CInt(dtConfig.Rows(0).Item(13))
                inpCantID.Value = cantidad
                precio = CDec(dtConfig.Rows(0).Item(6))
                inpNew_PrecioID.Value = precio
            Else
                ' When the provider has no active services, the previous provider's services stay
                ' in the list with the selection cleared.
                dtConfig = Nothing
                lstServicioID.SelectedValue = Nothing
            End If
        Catch ex As Exception
            ' Also reached when a value at position 13 or 6 cannot be converted, such as a null.
            dtConfig = Nothing
            lstServicioID.SelectedValue = Nothing
        End Try
    End Sub

    Protected Sub grvServxClntID_RowCommand(sender As Object, e As GridViewCommandEventArgs)

    End Sub

    Private Sub lstProveedorID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProveedorID.SelectedIndexChanged
        ' Mono's DropDownList raises only SelectedIndexChanged, not TextChanged, on a new selection.
        ListServiciosQv()
    End Sub

    Private Sub lstServicioID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstServicioID.SelectedIndexChanged
        Dim sqlQuery As String = Nothing
        Dim cantidad As Integer = 0
        Dim precio As Decimal = 0
        ' Repeats the prefill for the service just picked, reading the same positions as
        ' ListServiciosQv so both paths fill the inputs alike.
        sqlQuery = "select * from dbo.Fv_ServQv_Servicios where bit_status = 1 and id_servicio = @id_servicio"
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlQuery, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        adapter.SelectCommand.Parameters.AddWithValue("@id_servicio", If(lstServicioID.SelectedValue, String.Empty))
        Dim dtConfig As DataTable = New DataTable()
        Try
            adapter.Fill(dtConfig)
            If (dtConfig.Rows.Count > 0) Then
                cantidad = CInt(dtConfig.Rows(0).Item(13))
                inpCantID.Value = cantidad
                precio = CDec(dtConfig.Rows(0).Item(6))
                inpNew_PrecioID.Value = precio
            Else
                dtConfig = Nothing
                lstServicioID.SelectedValue = Nothing
            End If
        Catch ex As Exception
            dtConfig = Nothing
            lstServicioID.SelectedValue = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the list in the same way as the SelectedIndexChanged handler. ListServiciosQv only
    ''' rebinds from the query, so running it from both events gives the same list.
    ''' </summary>
    Private Sub lstProveedorID_TextChanged(sender As Object, e As EventArgs) Handles lstProveedorID.TextChanged
        ListServiciosQv()
    End Sub

    Private Sub btnNew_GuardarID_ServerClick(sender As Object, e As EventArgs) Handles btnNew_GuardarID.ServerClick
        Dim restante As Integer = 0
        Dim restanteanterior As Integer = 0
        Dim serviciosnuevos As Integer = 0
        Try
            ' These conversions run inside the outer Try. An empty selection or a non-numeric
            ' quantity ends at the generic error message before any query runs.
            Dim servicioID As Integer = CInt(lstServicioID.SelectedValue)
            Dim clienteID As Integer = CInt(lstClientesID.SelectedValue)
            Dim cantidad As Integer = CInt(inpCantID.Value)
            ' Val reads only a period as the decimal separator, so a price typed as "12,50" is
            ' first turned into "12.50". Otherwise Val would stop at the comma and give 12.
            Dim precio As Object = Replace(inpNew_PrecioID.Value, ",", ".")
            ' Example: quantity 3 and price "12,50" give 3 * 12.5 = 37.5. The result becomes text
            ' and any comma the current culture put in it is replaced, so it is sent as "37.5".
            ' Both prices reach SQL as text.
            Dim preciototal As Object = Replace((cantidad * Val(precio)), ",", ".")

            Dim serial As String = objRequest.StringAleatorio
            Dim observacion As String = inpObservID.Value
            Dim usuario_name As String = Session("user_nombre").ToString.ToUpper
            Dim fecha As Date = Date.Today
            Dim sqlQuery As String = Nothing
            Dim sqlQueryUpdate As String = Nothing
            sqlQuery = "select * from dbo.Fv_ServQv_Servicios where bit_status = 1 and id_servicio = @id_servicio"
            Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlQuery, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
            adapter.SelectCommand.Parameters.AddWithValue("@id_servicio", If(lstServicioID.SelectedValue, String.Empty))
            Dim dtConfig As DataTable = New DataTable()
            ' The service is read again at save time, so the check uses the current remaining
            ' count and not the one prefilled when the service was picked.
            adapter.Fill(dtConfig)
            ' For an inactive or missing service no row comes back, and the handler ends with both
            ' message panels hidden.
            If (dtConfig.Rows.Count > 0) Then
                restante = CInt(dtConfig.Rows(0).Item(13))
                restanteanterior = CInt(dtConfig.Rows(0).Item(4))
                If cantidad < 0 Then
                    dv_regOkID.Visible = False
                    dv_errorID.Visible = True
                    lbl_errorID.Text = "La cantidad registrada no puede ser negativa."
                    Exit Sub
                End If
                ' Example: remaining 10 and quantity 12 stops here with "Restante: 10". Quantity 4
                ' passes, and the service's new remaining count is 6.
                If cantidad > restante Then
                    dv_regOkID.Visible = False
                    dv_errorID.Visible = True
                    lbl_errorID.Text = "La cantidad registrada no puede ser mayor al total restante del servicio. Restante: " + CStr(restante)
                    Exit Sub
                End If
                serviciosnuevos = restante - cantidad
                ' The insert and the update are one command text, so a single Fill runs both. The
                ' two status columns get the literal 1, and the new row's int_restante takes the
                ' same @cantidad value as int_cantidad.
                sqlQueryUpdate = "insert into dbo.Fv_ServQv_ServiciosxCliente(" + _
                    "id_servicio," + _
                    "id_cliente," + _
                    "int_cantidad," + _
                    "dm_precioUnt," + _
                    "dm_precioTotal," + _
                    "str_serialVal," + _
                    "str_observacion," + _
                    "int_estatusServ," + _
                    "bit_status," + _
                    "str_reg," + _
                    "dt_fecReg," + _
                    "int_restante)" + _
                    "values(@id_servicio,@id_cliente,@cantidad,@precio,@preciototal,@serial,@observacion," & 1 & "," & 1 & ",@usuario,@fecha,@cantidad) " &
                    "update dbo.Fv_ServQv_Servicios " &
                    "set int_restante = @restante" &
                    " where id_servicio = @id_servicio"

                Dim adapterUpdate As SqlDataAdapter = New SqlDataAdapter(sqlQueryUpdate, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
                ' Parameters go on SelectCommand because that is the command Fill executes.
                ' Neither statement returns rows, so dtUpdate stays empty.
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@id_servicio", servicioID)
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@id_cliente", clienteID)
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@cantidad", cantidad)
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@precio", precio)
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@preciototal", preciototal)
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@serial", If(serial, String.Empty))
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@observacion", If(observacion, String.Empty))
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@usuario", usuario_name)
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@fecha", fecha)
                adapterUpdate.SelectCommand.Parameters.AddWithValue("@restante", serviciosnuevos)
                Dim dtUpdate As DataTable = New DataTable()
                Try
                    adapterUpdate.Fill(dtUpdate)

                    ' The assignment is stored already: a mail that fails does not undo the save.
                    Try
                        objRequest.EnviarCorreo(Session("user_correo").ToString, "<html><body>Nuevo Registro de Servicio para un cliente<br/><br/>Cliente: " & lstClientesID.SelectedItem.Text & "<br/>Proveedor: " & lstProveedorID.SelectedItem.Text & "<br/>Servicio: " & lstServicioID.SelectedItem.Text & "<br/>Creadro por: " & Session("user_nombre").ToString & "<br/>Fecha creación: " & Date.Today & "</body></html>", "tecnologia@empresa.example", "responsable@empresa.example", "Sistema de Servicios QV - Registro de Servicio para un cliente")
                    Catch ex As Exception
                    End Try
                    ' The form is cleared before the lists are rebound. ListProveedor adds its
                    ' placeholder again and the grid picks up the new row. The service list is not
                    ' reloaded, so it keeps its old items with no selection.
                    LimpiarForm()
                    ListClientes()
                    ListProveedor()
                    ListServxCliente()
                    dv_errorID.Visible = False
                    dv_regOkID.Visible = True
                    lbl_RegOkID.Text = "Registro guardado correctamente."
                Catch ex As Exception
                    ' Shown when the insert-and-update batch raises an error. The form is not
                    ' cleared, so the entered values stay for another attempt.
                    dv_errorID.Visible = True
                    dv_regOkID.Visible = False
                    lbl_errorID.Text = "Error al guardar el registro. Contacte al administrador del sistema."
                End Try
            End If
        Catch ex As Exception
            dv_errorID.Visible = True
            dv_regOkID.Visible = False
            lbl_errorID.Text = "Error al guardar el registro. Contacte al administrador del sistema."
        End Try
    End Sub

    ''' <summary>
    ''' Clears the selections in all three lists and resets the inputs: quantity and price to 0 and
    ''' the observation to nothing. The list items stay as they were bound.
    ''' </summary>
    Sub LimpiarForm()
        lstClientesID.SelectedValue = Nothing
        lstProveedorID.SelectedValue = Nothing
        lstServicioID.SelectedValue = Nothing
        inpCantID.Value = 0
        inpNew_PrecioID.Value = 0.0
        inpObservID.Value = Nothing
    End Sub

End Class
