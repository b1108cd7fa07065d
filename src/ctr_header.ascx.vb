' Page header user control that shows the logged-in user's name and email from the session and
' offers logout, which ends the session and sends the browser to the login page.
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Public Class ctr_header
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Filled from the session on every load, including postbacks.
        sp_userAID.InnerText = Session("user_nombre")
        sp_userBID.InnerText = Session("user_nombre")
        sp_useremailID.InnerText = Session("user_correo")
    End Sub

    Private Sub btnsalirID_ServerClick(sender As Object, e As EventArgs) Handles btnsalirID.ServerClick
        Call Session.Abandon()
        Response.Redirect("login.aspx")
    End Sub

End Class
