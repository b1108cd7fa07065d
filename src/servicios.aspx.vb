' Lets a logged-in user view the active services, pick an active supplier and register a new
' service. On first load it fills the services grid and the supplier list from the same connection
' string. On postback those controls keep their state, and only the save button reloads the grid.
' Saving inserts the form values as a new active service, sends a notification mail through
' objRequest, then clears the form and rebinds the grid so the new row shows. The session check
' runs first, so nothing is queried for a user without the bitLogin flag.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls


Public Class servicios
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Used only to send the notification mail after a successful insert.
    ''' </summary>
    Private objRequest As New request
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This check runs on every request, postbacks included, so a session that expires between
        ' clicks redirects on the next click instead of saving.
        If Session("bitLogin") = True Then
            ' Binding only on first load preserves the supplier the user picked. Rebinding here
            ' would rebuild the list and drop that selection before the click handler reads it.
            If Not Page.IsPostBack Then
                LlenarListServicios()
                LlenarListProveedores()
            End If
        Else
            Response.Redirect("login.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Binds the active suppliers (bit_status = 1) to the dropdown, with id_proveedor as the value
    ''' and str_nombreProv as the shown text. If the query fails, the error box is shown. With zero
    ''' rows the list stays empty, and the save handler's conversion of SelectedValue then fails.
    ''' </summary>
    Sub LlenarListProveedores()
        Dim CadSqlProveedor As String = Nothing
        'Inicio la consulta que siempre me mostrara todos los proveedores activos
        CadSqlProveedor = "select id_proveedor, str_nombreProv from dbo.Fv_ServQv_Proveedor where bit_status = 1"

        'instancia a la clase de coneccion
        Dim adp As New SqlDataAdapter(CadSqlProveedor, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)

        Dim DataTableProveedores As New DataTable()
        Try
            ' Fill opens and closes the connection itself, so no explicit Open or Close is needed.
            adp.Fill(DataTableProveedores)
            If DataTableProveedores.Rows.Count > 0 Then
                lstNew_ProveeID.DataSource = DataTableProveedores
                lstNew_ProveeID.DataMember = "dbo.Fv_ServQv_Proveedor"
                lstNew_ProveeID.DataValueField = "id_proveedor"
                lstNew_ProveeID.DataTextField = "str_nombreProv"
                lstNew_ProveeID.DataBind()

            Else
                DataTableProveedores = Nothing
                grvServiciosID.EmptyDataText = "No hay Registros"
            End If
        Catch ex As Exception
            DataTableProveedores = Nothing
            'no puedo llenar la lista, le notifico
            grvServiciosID.EmptyDataText = "Hubo un error en la consulta. Contacte al administrador del sistema."
            dv_errorID.Visible = True
            lbl_errorID.Text = "Hubo un error en la consulta. Contacte al administrador del sistema."
        End Try
    End Sub

    ''' <summary>
    ''' Loads every column of the active services into the grid. Each branch ends in a DataBind:
    ''' with rows, with no rows, or after a query error. In the last two the grid binds an empty
    ''' table, so EmptyDataText is rendered.
    ''' </summary>
    Sub LlenarListServicios()
        Dim CadSqlServicios As String = Nothing

        'Inicio la consulta que siempre me mostrara todos los servicios activos
        CadSqlServicios = "select * from dbo.Fv_ServQv_Servicios where bit_status = 1"


        'instancia a la clase de coneccion
        Dim adp As New SqlDataAdapter(CadSqlServicios, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)

        Dim DataTableServicios As New DataTable()
        Try
            adp.Fill(DataTableServicios)
            If DataTableServicios.Rows.Count > 0 Then
                grvServiciosID.DataSource = DataTableServicios
                grvServiciosID.DataBind()

                ' HeaderRow is read only in this branch because the grid has rows to build it
                ' from. Setting TableHeader makes the header render inside a thead element.
                grvServiciosID.UseAccessibleHeader = True
                grvServiciosID.HeaderRow.TableSection = TableRowSection.TableHeader

            Else
                DataTableServicios = Nothing
                grvServiciosID.EmptyDataText = "No hay Registros"
                grvServiciosID.DataSource = New DataTable()
                grvServiciosID.DataBind()
            End If
        Catch ex As Exception
            DataTableServicios = Nothing
            'no puedo llenar la lista, le notifico
            grvServiciosID.EmptyDataText = "Hubo un error en la consulta. Contacte al administrador del sistema."
            grvServiciosID.DataSource = New DataTable()
            grvServiciosID.DataBind()
        End Try
    End Sub

    Protected Sub grvServiciosID_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs)

    End Sub

    ''' <summary>
    ''' Reads the form, upper-cases the text fields and inserts one service with bit_status fixed at
    ''' 1. Cost, price and the two validity dates are passed as the raw input strings, so SQL Server
    ''' converts them. A value it cannot convert fails inside Fill and lands in the outer Catch.
    ''' </summary>
    Private Sub btnNew_GuardarID_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew_GuardarID.ServerClick
        Dim CadSqlServicios As String = Nothing

        Dim Cad_str_nombre As String = inpNew_ServID.Value.ToUpper
        Dim Cad_str_descripcion As String = inpNew_DescrpID.Value.ToUpper
        Try
            ' This conversion needs a numeric selected value; with no supplier in the list it
            ' fails, and the Catch shows the error in lbl_errorID.
            Dim Cad_id_proveedor As Integer = CType(lstNew_ProveeID.SelectedValue, Integer)
            Dim Cad_int_cantidad As String = inpNew_CantID.Value
            Dim Cad_str_observaciones As String = inpNew_ObservID.Value.ToUpper
            Dim Cad_dm_costo As Object = inpNew_CostoID.Value
            Dim Cad_dm_precio As Object = inpNew_PrecioID.Value
            ' If user_nombre is missing from the session, ToString throws and the outer Catch
            ' reports a save error before any insert runs.
            Dim Cad_str_reg As String = Session("user_nombre").ToString.ToUpper
            ' Date.Today stores the registration date with a midnight time part.
            Dim Cad_dt_fecReg As Date = Date.Today


            CadSqlServicios = Nothing

            CadSqlServicios = "insert into dbo.Fv_ServQv_Servicios(str_nombre,str_descripcion,id_proveedor,int_cantidad,dm_costo,dm_precio,bit_status,dt_fecReg,str_reg,str_observaciones,dt_vigenciaDesde,dt_vigenciaHasta,int_restante)values(@str_nombre,@str_descripcion,@id_proveedor,@int_cantidad,@dm_costo,@dm_precio,1,@dt_fecReg,@str_reg,@str_observaciones,@dt_vigenciaDesde,@dt_vigenciaHasta,@int_restante)"
            'instancia a la clase de coneccion
            Dim adp As New SqlDataAdapter(CadSqlServicios, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
            adp.SelectCommand.Parameters.AddWithValue("@str_nombre", Cad_str_nombre)
            adp.SelectCommand.Parameters.AddWithValue("@str_descripcion", Cad_str_descripcion)
            adp.SelectCommand.Parameters.AddWithValue("@id_proveedor", Cad_id_proveedor)
            adp.SelectCommand.Parameters.AddWithValue("@int_cantidad", Cad_int_cantidad)
            adp.SelectCommand.Parameters.AddWithValue("@dm_costo", Cad_dm_costo)
            adp.SelectCommand.Parameters.AddWithValue("@dm_precio", Cad_dm_precio)
            adp.SelectCommand.Parameters.AddWithValue("@dt_fecReg", Cad_dt_fecReg)
            adp.SelectCommand.Parameters.AddWithValue("@str_reg", Cad_str_reg)
            adp.SelectCommand.Parameters.AddWithValue("@str_observaciones", Cad_str_observaciones)
            adp.SelectCommand.Parameters.AddWithValue("@dt_vigenciaDesde", inpNew_FecDsdID.Value)
            adp.SelectCommand.Parameters.AddWithValue("@dt_vigenciaHasta", inpNew_FecHstID.Value)
            ' The remaining amount starts equal to the entered quantity. For example, entering 10
            ' stores int_cantidad 10 and int_restante 10.
            adp.SelectCommand.Parameters.AddWithValue("@int_restante", Cad_int_cantidad)

            Dim DataTableServicios As New DataTable()

            ' Fill executes the INSERT through SelectCommand and opens and closes the connection
            ' itself. No result set comes back, so the table stays empty. A mail that fails
            ' afterwards does not undo the save.
            adp.Fill(DataTableServicios)
            'Envio correo de notificacion

            Try
                ' The inner Try keeps a mail failure away from the outer Catch, so the success
                ' message still appears once the row is saved. Each user-entered value is
                ' HTML-encoded before it goes into the body.
                objRequest.EnviarCorreo(Session("user_correo").ToString, "<html><body>" & "Nuevo Servicio" & "<br/><br/>" & "Servicio: " & Server.HtmlEncode(Cad_str_nombre) & "<br/>Cantidad: " & Server.HtmlEncode(Cad_int_cantidad) & "<br/>Creadro por: " & Server.HtmlEncode(Session("user_nombre").ToString()) & "<br/>Fecha creación: " & Date.Today & "</body></html>", "tecnologia@empresa.example", "supervisor@empresa.example", "Sistema de Servicios QV - Configuración - Creación de nuevo Servicio")
            Catch ex As Exception
            End Try

            ' The form is cleared first, then the grid is reloaded so the new row appears. Only
            ' after that does the page switch from the error box to the success box.
            LimpiarForm()
            LlenarListServicios()
            dv_errorID.Visible = False
            dv_regOkID.Visible = True
            lbl_RegOkID.Text = "Registro guardado correctamente."
        Catch ex As Exception
            dv_errorID.Visible = True
            dv_regOkID.Visible = False
            lbl_errorID.Text = "Error al guardar el registro. Contacte al administrador del sistema."

        End Try


    End Sub

    ''' <summary>
    ''' Runs only after a successful save, so the next entry starts blank. The supplier items stay
    ''' in the list, and only their selection is cleared.
    ''' </summary>
    Sub LimpiarForm()
        inpNew_ServID.Value = Nothing
        inpNew_DescrpID.Value = Nothing
        lstNew_ProveeID.SelectedValue = Nothing
        inpNew_CostoID.Value = Nothing
        inpNew_PrecioID.Value = Nothing
        inpNew_CantID.Value = Nothing
        inpNew_ObservID.Value = Nothing


    End Sub
End Class
