Imports System.Data.SqlClient
Imports System.Data

Partial Public Class login
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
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

        strQueryExec = "select int_cedula,str_nombre,str_clave,int_rol,bit_status,str_correo from Maestro_Seguridad.dbo.Maestro_Usuarios where bit_status = 1 and int_cedula = @cedula and str_clave = @clave"
        Dim strdngverifyCedula As SqlDataAdapter = New SqlDataAdapter(strQueryExec, "Data Source=dbserver.example;Initial Catalog=Desarrollo_FuerzadeVenta;User ID=<usuario>;Password=<clave>")
        strdngverifyCedula.SelectCommand.Parameters.AddWithValue("@cedula", inpcedulaID.Value)
        strdngverifyCedula.SelectCommand.Parameters.AddWithValue("@clave", inppassID.Value)
        Dim dtstrdngverifyCedula As DataTable = New DataTable()
        Try
            strdngverifyCedula.Fill(dtstrdngverifyCedula)
            If dtstrdngverifyCedula.Rows.Count > 0 Then
                strNombreUser = dtstrdngverifyCedula.Rows(0).Item(1).ToString
                strCorreoUser = dtstrdngverifyCedula.Rows(0).Item(5).ToString

                Session.Add("bitLogin", True)
                Session.Add("User_CI", inpcedulaID.Value.ToString)
                Session.Add("user_nombre", strNombreUser)
                Session.Add("user_correo", strCorreoUser)
                Response.Redirect("dashboard.aspx")
            Else
                Session.Add("bitLogin", False)
                dv_errorID.Visible = True
                lbl_errorID.Text = "El usuario no está registrado."
            End If
        Catch ex As Exception
            dv_errorID.Visible = True
            lbl_errorID.Text = "Error. Contacte al administrador del sistema."
        End Try

    End Sub

End Class
