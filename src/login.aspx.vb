Imports System.Data.SqlClient
Imports System.Data

Partial Public Class login
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A session already marked as signed in skips the form and goes straight to the dashboard.
        If Session("bitLogin") = True Then
            Response.Redirect("dashboard.aspx")
        Else

        End If
    End Sub

    Private Sub btn_loginID_ServerClick(sender As Object, e As EventArgs) Handles btn_loginID.ServerClick

        Dim strNombreUser, strCorreoUser As String

        strNombreUser = Nothing
        strCorreoUser = Nothing

        Dim strQueryExec As String = Nothing

        ' Rows come back only for an active account whose cedula and password both match. Columns
        ' are later read by position (1 name, 3 role, 5 email), so their order must stay as
        ' written.
        strQueryExec = "select int_cedula,str_nombre,str_clave,int_rol,bit_status,str_correo from Maestro_Seguridad.dbo.Maestro_Usuarios where bit_status = 1 and int_cedula = @cedula and str_clave = @clave"
        Dim sqlDaVerifyCedula As SqlDataAdapter = New SqlDataAdapter(strQueryExec, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        ' Both typed values are sent as parameters, not spliced into the SQL text.
        sqlDaVerifyCedula.SelectCommand.Parameters.AddWithValue("@cedula", inpcedulaID.Value)
        sqlDaVerifyCedula.SelectCommand.Parameters.AddWithValue("@clave", inppassID.Value)
        Dim dtVerifyCedula As DataTable = New DataTable()
        Try
            ' Any failure here, including one raised inside LoginCliente, lands in the Catch
            ' below.
            sqlDaVerifyCedula.Fill(dtVerifyCedula)
            If dtVerifyCedula.Rows.Count > 0 Then
                ' Only the first matching row is used.
                strNombreUser = dtVerifyCedula.Rows(0).Item(1).ToString
                strCorreoUser = dtVerifyCedula.Rows(0).Item(5).ToString
                ' int_rol 2 is a customer-portal user, whose Dni is the cedula typed.
                If dtVerifyCedula.Rows(0).Item(3) = 2 Then
                    LoginCliente(strNombreUser)
                    ' Exit Sub keeps customer-portal users from also getting the staff session
                    ' keys below.
                    Exit Sub
                End If

                Session.Add("bitLogin", True)
                ' User_CI stores the typed cedula, not the database value.
                Session.Add("User_CI", inpcedulaID.Value)
                Session.Add("user_nombre", strNombreUser)
                Session.Add("user_correo", strCorreoUser)
                Response.Redirect("dashboard.aspx")
            Else
                ' Storing False leaves Page_Load showing the form on the next request.
                Session.Add("bitLogin", False)
                dv_errorID.Visible = True
                lbl_errorID.Text = "El usuario no está registrado."
            End If
        Catch ex As Exception
            dv_errorID.Visible = True
            ' The exception detail is not shown to the user.
            lbl_errorID.Text = "Error. Contacte al administrador del sistema."
        End Try

    End Sub

    Private Sub LoginCliente(ByVal strNombreUser As String)
        ' An active customer row is looked up by the same cedula, matched against str_dni.
        Dim sqlDaCliente As SqlDataAdapter = New SqlDataAdapter("select id_cliente from dbo.Fv_ServQv_Cliente where bit_status = 1 and str_dni = @dni", ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        sqlDaCliente.SelectCommand.Parameters.AddWithValue("@dni", inpcedulaID.Value)
        Dim dtCliente As DataTable = New DataTable()
        sqlDaCliente.Fill(dtCliente)
        If dtCliente.Rows.Count > 0 Then
            Session.Add("bitLogin_clnt", True)
            ' The id comes from the first matching customer row.
            Session.Add("user_idCliente_clnt", dtCliente.Rows(0).Item(0))
            Session.Add("user_nombre_clnt", strNombreUser)
            Response.Redirect("clnt/dashbordclnt.aspx")
        Else
            ' A valid login with no active customer row gets the same message as an unknown user.
            dv_errorID.Visible = True
            lbl_errorID.Text = "El usuario no está registrado."
        End If
    End Sub

End Class
