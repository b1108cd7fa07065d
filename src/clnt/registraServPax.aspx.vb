Imports System.Data.SqlClient

Public Class regservpax
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Supplies the serial that is stored with each passenger registration, through
    ''' StringAleatorio.
    ''' </summary>
    Dim objRequest As New request


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only sessions carrying the client login flag see the page; any other request is
        ' redirected to the login page.
        If Session("bitLogin_clnt") = True Then
            ' The service list is filled only on the first load; after a registration, the click
            ' handler rebinds it itself.
            If Not Page.IsPostBack Then

                ListServQV()

            End If
        Else
            Response.Redirect("../login.aspx")
        End If
    End Sub

    Public Sub ListServQV()
        Dim string_consulta As String = Nothing

        ' Returns the logged-in client's services joined to their names and descriptions, keeping
        ' only those with int_restante above zero, so used-up services are never offered.
        string_consulta = "select SC.id,SC.id_cliente,SC.id_servicio,SC.int_cantidad,SC.str_serialVal,SC.int_estatusServ,SC.bit_status,SV.str_nombre,SV.str_descripcion,SC.int_restante from dbo.Fv_ServQv_ServiciosxCliente as SC inner join dbo.Fv_ServQv_Servicios as SV on SC.id_servicio = SV.id_servicio where id_cliente = @id_cliente and SC.int_restante > 0"

        Dim sqlDaConsulta = New SqlDataAdapter(string_consulta, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
        ' This runs before the Try, so a missing client id in the session raises an exception that
        ' is not caught here.
        sqlDaConsulta.SelectCommand.Parameters.AddWithValue("@id_cliente", Session("user_idCliente_clnt").ToString)
        Dim dtConsulta = New DataTable
        Try
            sqlDaConsulta.Fill(dtConsulta)

            If dtConsulta.Rows.Count > 0 Then
                lstServQvID.DataSource = dtConsulta
                ' The list's value is the assignment row id and its text is the service name.
                lstServQvID.DataMember = "dbo.Fv_ServQv_ServiciosxCliente"
                lstServQvID.DataValueField = "id"
                lstServQvID.DataTextField = "str_nombre"
                lstServQvID.DataBind()
                ' The placeholder goes in at index 0 after binding, and its value is its own text,
                ' so it is what the list shows first.
                lstServQvID.Items.Insert(0, "Seleccione el Servicio disponible")

            Else
                dtConsulta = Nothing
                lstServQvID.SelectedValue = Nothing

            End If

        Catch ex As Exception
            dtConsulta = Nothing
            lstServQvID.SelectedValue = Nothing
            dv_errorID.Visible = True
            lbl_errorID.Text = "Hubo un error en la consulta. Contacte al administrador del sistema."
        End Try

    End Sub

    ''' <summary>
    ''' Reads the chosen service and the passenger form fields, then inserts a control row and
    ''' consumes one unit of that service in a single command.
    ''' </summary>
    Private Sub btnRegID_ServerClick(sender As Object, e As EventArgs) Handles btnRegID.ServerClick

        Dim int_idSerq As Integer = 0
        Dim str_SerialAct As String = Nothing
        Dim str_nombrePax As String = Nothing
        Dim str_dni As String = Nothing
        Dim str_pasaporte As String = Nothing
        Dim str_correo As String = Nothing
        Dim str_tlf As String = Nothing
        Dim str_boleto As String = Nothing
        Dim dt_fecSalida As Date = Nothing
        Dim dt_FecEntrada As Date = Nothing
        Dim str_observacion As String = Nothing
        Dim int_restante As Integer = 0
        Dim str_usuario As String = Session("user_nombre_clnt").ToString
        Dim dt_fechaReg As Date = Date.Today

        Try
            ' If the placeholder is still selected, CInt fails on its text and control goes to the
            ' Catch.
            int_idSerq = CInt(lstServQvID.SelectedValue)
            str_SerialAct = objRequest.StringAleatorio()
            str_nombrePax = inpPaxNameID.Value
            str_dni = inpPaxDniID.Value
            str_pasaporte = inpPasptePaxID.Value
            str_correo = inpEmailPaxID.Value
            str_tlf = inpTlfPaxID.Value
            str_boleto = inpBoletoID.Value
            ' CDate parses using the current culture, and empty or unparseable dates also end in
            ' the Catch.
            dt_fecSalida = CDate(inpFecSaID.Value)
            dt_FecEntrada = CDate(inpFecEntID.Value)
            str_observacion = inpServPxObservID.Value

            Dim int_statusServInsert As Integer = 1
            Dim string_consulta As String = Nothing

            ' The text holds two statements: an insert into the control table, then a decrement of
            ' int_restante on the selected assignment row.
            string_consulta = "insert into dbo.Fv_ServQv_ControlServPax(int_servicio,str_serial_act,str_nombrePax,str_dniPax,str_correoPax,str_telefonoPax,str_boleto,dt_salidaPax,dt_entradaPax,str_observacion,int_status,str_reg,dt_fecReg)values(" + CStr(int_idSerq) + ",'" + str_SerialAct + "','" + str_nombrePax + "','" + str_dni + "','" + str_correo + "','" + str_tlf + "','" + str_boleto + "','" + CStr(dt_fecSalida) + "','" + CStr(dt_FecEntrada) + "','" + str_observacion + "'," + CStr(int_statusServInsert) + ",'" + str_usuario + "','" + CStr(dt_fechaReg) + "') update dbo.Fv_ServQv_ServiciosxCliente set int_restante = int_restante - 1 where id = " + CStr(int_idSerq)

            Dim sqlDaRegistro = New SqlDataAdapter(string_consulta, ConfigurationManager.ConnectionStrings("FuerzadeVenta").ConnectionString)
            Dim dtRegistro = New DataTable
            ' Fill sends both statements; they return no result set, so the table stays empty.
            sqlDaRegistro.Fill(dtRegistro)
            ' Rebinding applies the remaining-count filter again; for example, a service going
            ' from 1 to 0 drops out of the list.
            ListServQV()
            dv_errorID.Visible = False
            dv_regOkID.Visible = True
            lbl_RegOkID.Text = "Registro guardado correctamente."
        Catch ex As Exception
            dv_errorID.Visible = True
            dv_regOkID.Visible = False
            lbl_errorID.Text = "Error al guardar el registro. Contacte al administrador del sistema."
        End Try

    End Sub


End Class
