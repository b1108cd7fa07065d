' Manages the supplier page: on the first load of a logged-in session it fills the grid with
' active suppliers, and its save button turns the form fields into a parameterized insert. Before
' inserting, the handler requires a Rif or Nit and calls Proveedor_Exist, which checks active rows
' for either value. After a successful insert it sends a notification mail, clears the form and
' reloads the grid through LlenarListProveedor. Users without the login flag in session are sent
' to the login page.
Imports System.Web.UI.WebControls

Public Class Proveedor
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Its EnviarCorreo sends the notification mail after each successful insert.
    ''' </summary>
    Private objRequest As New request()

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A missing session value compares as False here, so an expired session is also
        ' redirected.
        If Session("bitLogin") = True Then

            ' The grid is filled only on the first request; on postbacks the save handler reloads
            ' it after an insert.
            If Not Page.IsPostBack Then
                LlenarListProveedor()
            End If

        Else
            Response.Redirect("login.aspx")
        End If

    End Sub

    Private Sub btnNew_GuardarID_ServerClick(sender As Object, e As EventArgs) Handles btnNew_GuardarID.ServerClick
        'Recogemos datos del formulario de creación
        'AVISO: En caso de que se genere un proveedor
        Dim str_proveedor As String = inpNew_NombreID.Value.ToUpper()
        ' Name, type, address and contact are stored in upper case, while Rif, Nit, phones and
        ' mail keep the case typed.
        Dim str_tipo As String = lstNew_tipoID.Value.ToUpper()
        Dim str_rif As String = inpNew_RifID.Value
        Dim str_nit As String = inpNew_NitID.Value
        Dim str_direccion As String = inpNew_DireccionID.Value.ToUpper()
        Dim str_telefono_1 As String = inpNew_Telf1ID.Value
        Dim str_telefono_2 As String = inpNew_Telf2ID.Value
        Dim str_correo_1 As String = inpNew_email1ID.Value
        Dim str_contacto_1 As String = inpNew_contc1ID.Value.ToUpper()

        Dim str_reg As String = Session("user_nombre").ToString.ToUpper
        Dim dt_reg As Date = Date.Today

        'Validamos que el proveedor tenga un Rif o Nit asociado.
        If str_rif = Nothing And str_nit = Nothing Then

            ' In VB an empty string equals Nothing, so two blank fields land here; a Rif of "J1"
            ' with a blank Nit passes on.
            dv_regOkID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "El proveedor debe tener un Rif o Nit asociado."

        Else

            'Revisamos que el proveedor no este registrado
            If Proveedor_Exist() = True Then

                dv_regOkID.Visible = False
                dv_errorID.Visible = True
                lbl_errorID.Text = "El proveedor ya está registrado."

            Else

                'Preparamos el comando de consulta para el envio de datos
                'hacia la tabla respectiva.
                Dim SQL As String = Nothing

                ' bit_status is written as the literal 1, so every new supplier is active at once
                ' and is both listed by LlenarListProveedor and matched by Proveedor_Exist.
                SQL = "insert into dbo.Fv_ServQv_Proveedor" & _
                        "(str_nombreProv,str_tipo,str_rif,str_nit,str_direccion," & _
                        "str_telefono_1,str_telefono_2,str_correo_1,str_contacto_1," & _
                        "str_reg,dt_reg,bit_status)" & _
                        " values(@nombreProv,@tipo,@rif,@nit,@direccion," & _
                        "@telefono_1,@telefono_2,@correo_1,@contacto_1," & _
                        "@reg,@dt_reg," & 1 & ")"

                ' The insert runs through the adapter's SelectCommand; Fill executes it and
                ' returns no rows, so dt stays empty and only an exception signals failure.
                Dim da As New SqlClient.SqlDataAdapter(SQL, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
                da.SelectCommand.Parameters.AddWithValue("@nombreProv", str_proveedor)
                da.SelectCommand.Parameters.AddWithValue("@tipo", str_tipo)
                da.SelectCommand.Parameters.AddWithValue("@rif", str_rif)
                da.SelectCommand.Parameters.AddWithValue("@nit", str_nit)
                da.SelectCommand.Parameters.AddWithValue("@direccion", str_direccion)
                da.SelectCommand.Parameters.AddWithValue("@telefono_1", str_telefono_1)
                da.SelectCommand.Parameters.AddWithValue("@telefono_2", str_telefono_2)
                da.SelectCommand.Parameters.AddWithValue("@correo_1", str_correo_1)
                da.SelectCommand.Parameters.AddWithValue("@contacto_1", str_contacto_1)
                da.SelectCommand.Parameters.AddWithValue("@reg", str_reg)
                da.SelectCommand.Parameters.AddWithValue("@dt_reg", dt_reg)
                Dim dt As New DataTable

                Try

                    da.Fill(dt)

                    ' The mail goes out only after the insert succeeds, so a mail that fails does
                    ' not undo the save.
                    Try
                        objRequest.EnviarCorreo(Session("user_correo").ToString, "<html><body>" & _
                                                "Nuevo Proveedor<br/><br/>" & _
                                                "Proveedor: " & str_proveedor & "<br/>" & _
                                                "Rif: " & str_tipo & str_rif & "<br/>" & _
                                                "Nit: " & str_nit & "<br/>" & _
                                                "Creadro por: " & Session("user_nombre").ToString & "<br/>" & _
                                                "Fecha creación: " & Date.Today & "</body></html>", _
                                                "tecnologia@empresa.example", _
                                                "soporte@empresa.example", _
                                                "Sistema de Servicios QV - Creación de nuevo proveedor")
                    Catch ex As Exception
                    End Try

                    ' The form is cleared before the grid is reloaded, so the new supplier appears
                    ' in the list and the fields are ready for another entry.
                    LimpiarForm()
                    LlenarListProveedor()

                    dv_errorID.Visible = False
                    dv_regOkID.Visible = True
                    lbl_RegOkID.Text = "Registro guardado correctamente."

                Catch ex As Exception

                    ' Any failure of the insert shows this generic message; no mail is sent and
                    ' the form keeps the values typed.
                    dv_errorID.Visible = True
                    dv_regOkID.Visible = False
                    lbl_errorID.Text = "Error al guardar el registro. Contacte al administrador del sistema."

                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True when an active supplier already has the typed Rif or Nit, reading the inputs
    ''' itself rather than taking parameters.
    ''' </summary>
    Public Function Proveedor_Exist() As Boolean

        Dim SQL As String = Nothing

        Dim str_rif As String = inpNew_RifID.Value
        Dim str_nit As String = inpNew_NitID.Value

        ' The query depends on which values are present: Rif "J1" with a blank Nit searches only
        ' by Rif, and when both are filled the OR makes a match on either one count.
        If str_nit = Nothing Then
            SQL = "select * from dbo.Fv_ServQv_Proveedor where str_rif = @rif and bit_status = 1"
        End If

        If str_rif = Nothing Then
            SQL = "select * from dbo.Fv_ServQv_Proveedor where str_nit = @nit and bit_status = 1"
        End If

        If str_rif <> Nothing And str_nit <> Nothing Then
            SQL = "select * from dbo.Fv_ServQv_Proveedor where (str_rif = @rif or str_nit = @nit) and bit_status = 1"
        End If

        ' Both parameters are always added, and a query that does not use one ignores it. In this
        ' page the function is only called with at least one value, so SQL is set.
        Dim da As New SqlClient.SqlDataAdapter(SQL, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        da.SelectCommand.Parameters.AddWithValue("@rif", str_rif)
        da.SelectCommand.Parameters.AddWithValue("@nit", str_nit)
        Dim dt As New DataTable

        Try
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            ' A failed query reports the supplier as existing, so the caller shows the
            ' already-registered message and attempts no insert.
            Return True
        End Try

    End Function

    Protected Sub grvProveedorID_RowCommand(sender As Object, e As GridViewCommandEventArgs)

    End Sub

    ''' <summary>
    ''' Binds all active suppliers to the grid; in the empty and error cases an empty table is
    ''' bound, so EmptyDataText is what the user sees.
    ''' </summary>
    Public Sub LlenarListProveedor()

        'Preparamos el comando de consulta para el envio de datos
        'hacia la tabla respectiva.
        Dim SQL As String = Nothing

        SQL = "select * from dbo.Fv_ServQv_Proveedor where bit_status = 1"

        Dim da As New SqlClient.SqlDataAdapter(SQL, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        Dim dt As New DataTable

        Try
            da.Fill(dt)

            If dt.Rows.Count > 0 Then

                grvProveedorID.DataSource = dt
                grvProveedorID.DataBind()
                ' The header row exists only after DataBind, and moving it into the header section
                ' renders it inside a thead element, which is why this runs only in the branch
                ' with rows.
                grvProveedorID.UseAccessibleHeader = True
                grvProveedorID.HeaderRow.TableSection = TableRowSection.TableHeader

            Else
                dt = Nothing
                grvProveedorID.EmptyDataText = "No hay Registros"
                grvProveedorID.DataSource = New DataTable()
                grvProveedorID.DataBind()
            End If

        Catch ex As Exception
            dt = Nothing
            grvProveedorID.EmptyDataText = "Hubo un error en la consulta. Contacte al administrador del sistema."
            grvProveedorID.DataSource = New DataTable()
            grvProveedorID.DataBind()

        End Try

    End Sub

    ''' <summary>
    ''' Blanks the text inputs after a save; the type list keeps its current selection.
    ''' </summary>
    Public Sub LimpiarForm()
        inpNew_NombreID.Value = Nothing
        inpNew_RifID.Value = Nothing
        inpNew_NitID.Value = Nothing
        inpNew_DireccionID.Value = Nothing
        inpNew_Telf1ID.Value = Nothing
        inpNew_Telf2ID.Value = Nothing
        inpNew_email1ID.Value = Nothing
        inpNew_contc1ID.Value = Nothing
    End Sub

End Class
