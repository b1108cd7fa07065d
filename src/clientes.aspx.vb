' Lists active clients in a grid and registers new ones from a form, for logged-in users only.
' Page_Load checks the session login flag and binds the grid on first load. Saving requires at
' least one of the three identifiers, asks Cliente_Exist whether an active client already holds
' it, then inserts the row, mails a notice, clears the form and rebinds the grid. Outcomes are
' shown by toggling the success and error panels. Every query uses the FuerzadeVenta connection
' string and counts only rows with bit_status = 1.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls

Public Class clientes
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Used in this page only to send the notice mail after a new client is saved.
    ''' </summary>
    Dim objRequest As New request

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A session without the flag does not compare equal to True, so it falls through to the
        ' login redirect.
        If Session("bitLogin") = True Then
            ' Postbacks skip the query, so the grid is loaded once per visit here and again only
            ' after a successful save.
            If Page.IsPostBack <> True Then
                Call LlenarListClientes()
            End If
        Else
            Response.Redirect("login.aspx")
        End If
    End Sub


    Public Sub LlenarListClientes()
        Dim strsql As String = Nothing
        strsql = "select * from dbo.Fv_ServQv_Cliente where bit_status = 1"
        Dim da As New SqlDataAdapter(strsql, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        Dim dt As New DataTable()

        Try
            da.Fill(dt)
            ' The header row is adjusted only in this branch, where rows were bound and the header
            ' therefore exists.
            If dt.Rows.Count > 0 Then
                grvClienteID.DataSource = dt
                grvClienteID.DataBind()
                ' Moves the header cells into a thead section of the rendered table instead of a
                ' plain body row.
                grvClienteID.UseAccessibleHeader = True
                grvClienteID.HeaderRow.TableSection = TableRowSection.TableHeader
            Else
                ' Binding an empty table makes the grid show EmptyDataText in place of rows.
                dt = Nothing
                grvClienteID.EmptyDataText = "No hay Registros"
                grvClienteID.DataSource = New DataTable()
                grvClienteID.DataBind()
            End If
        Catch ex As Exception
            dt = Nothing
            ' A failed query is shown the same way as an empty result, but with an error text
            ' instead of a message that there are no records.
            grvClienteID.EmptyDataText = "Hubo un error en la consulta. Contacte al administrador del sistema."
            grvClienteID.DataSource = New DataTable()
            grvClienteID.DataBind()
        End Try

    End Sub


    ''' <summary>
    ''' Clears the text inputs after a save; the type list lstNew_tipoID keeps its selection.
    ''' </summary>
    Public Sub LimpiarForm()
        inpNew_NombreID.Value = Nothing
        inpNew_RifID.Value = Nothing
        inpNew_NitID.Value = Nothing
        inpNew_DniID.Value = Nothing
        inpNew_DireccionID.Value = Nothing
        inpNew_Telf1ID.Value = Nothing
        inpNew_Telf2ID.Value = Nothing
        inpNew_email1ID.Value = Nothing
        inpNew_contc1ID.Value = Nothing
        inpNew_ObservID.Value = Nothing
    End Sub

    Protected Sub grvClienteID_RowCommand(sender As Object, e As GridViewCommandEventArgs)


    End Sub

    Private Sub btnNew_GuardarID_ServerClick(sender As Object, e As EventArgs) Handles btnNew_GuardarID.ServerClick
        Dim strsql As String = Nothing

        Dim cli_nombre As String = inpNew_NombreID.Value.ToUpper
        Dim cli_tipo As String = lstNew_tipoID.Value.ToUpper
        Dim cli_rif As String = inpNew_RifID.Value
        Dim cli_nit As String = inpNew_NitID.Value
        Dim cli_dni As String = inpNew_DniID.Value
        Dim cli_direccion As String = inpNew_DireccionID.Value.ToUpper
        Dim cli_tlf1 As String = inpNew_Telf1ID.Value
        Dim cli_tlf2 As String = inpNew_Telf2ID.Value
        Dim cli_correo As String = inpNew_email1ID.Value
        Dim cli_contac As String = inpNew_contc1ID.Value.ToUpper
        Dim cli_observ As String = inpNew_ObservID.Value.ToUpper

        ' The uppercased name of the logged-in user is stored as the row's creator.
        Dim user_reg As String = Session("user_nombre").ToString.ToUpper


        Dim fecha_reg As Date = Date.Today

        ' In VB a string equals Nothing when it is Nothing or empty, so this rejects a form where
        ' all three identifiers are blank.
        If cli_rif = Nothing And cli_nit = Nothing And cli_dni = Nothing Then
            dv_regOkID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "El Cliente debe tener un Rif, Nit o Dni asociado."
        ElseIf Cliente_Exist() = True Then
            dv_regOkID.Visible = False
            dv_errorID.Visible = True
            lbl_errorID.Text = "El Cliente ya está registrado."
        Else
            ' bit_status is written as the literal 1, so the new row immediately passes the active
            ' filter of the list and the duplicate check.
            strsql = "insert into dbo.Fv_ServQv_Cliente(str_nombreCliente,str_tipo,str_rif,str_nit,str_dni,str_direccion,str_telefono_1,str_telefono_2,str_correo_1,str_observacion,str_reg,dt_reg,bit_status,str_contacto_1)values(@nombre,@tipo,@rif,@nit,@dni,@direccion,@tlf1,@tlf2,@correo,@observ,@reg,@fecha," & 1 & ",@contac )"
            ' The insert runs as the adapter's SelectCommand; Fill executes it and returns no
            ' rows, so dt stays empty.
            Dim da As New SqlDataAdapter(strsql, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
            da.SelectCommand.Parameters.AddWithValue("@nombre", cli_nombre)
            da.SelectCommand.Parameters.AddWithValue("@tipo", cli_tipo)
            ' If substitutes an empty string whenever the field value is Nothing.
            da.SelectCommand.Parameters.AddWithValue("@rif", If(cli_rif, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@nit", If(cli_nit, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@dni", If(cli_dni, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@direccion", cli_direccion)
            da.SelectCommand.Parameters.AddWithValue("@tlf1", If(cli_tlf1, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@tlf2", If(cli_tlf2, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@correo", If(cli_correo, String.Empty))
            da.SelectCommand.Parameters.AddWithValue("@observ", cli_observ)
            da.SelectCommand.Parameters.AddWithValue("@reg", user_reg)
            da.SelectCommand.Parameters.AddWithValue("@fecha", fecha_reg)
            da.SelectCommand.Parameters.AddWithValue("@contac", cli_contac)
            Dim dt As New DataTable()

            Try
                ' Any database error jumps to the outer Catch, so the form is neither cleared nor
                ' reloaded.
                da.Fill(dt)


                ' This runs only after the insert has succeeded, so a mail that fails does not undo
                ' the save.
                Try
                    ' Every user-entered value is HtmlEncoded before it is placed into the HTML
                    ' mail body.
                    objRequest.EnviarCorreo(Session("user_correo").ToString, "<html><body>Nuevo Cliente<br/>" & "<br/>" & "Cliente: " & HttpUtility.HtmlEncode(cli_nombre) & "<br/>" & "Rif: " & HttpUtility.HtmlEncode(cli_rif) & "<br/>" & "Nit: " & HttpUtility.HtmlEncode(cli_nit) & "<br/>" & "Dni: " & HttpUtility.HtmlEncode(cli_dni) & "<br/>" & "Creadro por: " & HttpUtility.HtmlEncode(Session("user_nombre").ToString) & "<br/>" & "Fecha creación: " & Date.Today & "</body></html>", "tecnologia@empresa.example", "supervisor@empresa.example", "Sistema de Servicios QV - Creación de nuevo Cliente")
                Catch ex As Exception
                End Try

                Call LimpiarForm()
                ' Reloads the grid so the new client shows without a further request.
                Call LlenarListClientes()
                dv_errorID.Visible = False
                dv_regOkID.Visible = True
                lbl_RegOkID.Text = "Registro guardado correctamente."


            Catch ex As Exception
                dv_errorID.Visible = True
                dv_regOkID.Visible = False
                lbl_errorID.Text = "Error al guardar el registro. Contacte al administrador del sistema."
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Reads the identifier fields straight from the form and checks only the first non-empty one,
    ''' in the order rif, nit, dni. For example, with rif blank and nit 123, only str_nit is
    ''' matched, and a duplicate dni goes undetected.
    ''' </summary>
    Public Function Cliente_Exist() As Boolean

        Dim strsql As String = Nothing
        Dim valor As String = Nothing

        Dim newCli_rif As String = inpNew_RifID.Value
        Dim newCli_nit As String = inpNew_NitID.Value
        Dim newCli_dni As String = inpNew_DniID.Value

        If String.IsNullOrEmpty(newCli_rif) = False Then
            strsql = "select * from dbo.Fv_ServQv_Cliente where str_rif = @valor and bit_status = 1"
            valor = newCli_rif
        ElseIf String.IsNullOrEmpty(newCli_nit) = False Then
            strsql = "select * from dbo.Fv_ServQv_Cliente where str_nit = @valor and bit_status = 1"
            valor = newCli_nit
        ElseIf String.IsNullOrEmpty(newCli_dni) = False Then
            strsql = "select * from dbo.Fv_ServQv_Cliente where str_dni = @valor and bit_status = 1"
            valor = newCli_dni
        End If

        Dim da As New SqlDataAdapter(strsql, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        da.SelectCommand.Parameters.AddWithValue("@valor", valor)
        Dim dt As New DataTable()

        Try
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' A failing query counts as a match, so the save is refused with the
            ' already-registered message.
            Return True
        End Try

    End Function

End Class
