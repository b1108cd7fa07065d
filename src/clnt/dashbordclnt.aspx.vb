''' <summary>
''' Client dashboard page: requires the client login flag in session, otherwise redirects to login;
''' one button opens service registration.
''' </summary>
Public Class dashbordclnt
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("bitLogin_clnt") = True Then
            If Me.Page.IsPostBack Then
            Else
            End If
        Else
            ' Relative path, so login.aspx is resolved one folder above this page.
            Response.Redirect("../login.aspx")
        End If

    End Sub

    Private Sub btn_regservpxID_ServerClick(sender As Object, e As EventArgs) Handles btn_regservpxID.ServerClick

        Response.Redirect("registraServPax.aspx")

    End Sub

End Class
