Imports System.Data.SqlClient

Partial Public Class dashboard
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing flag does not compare equal to True, so a visitor who has not signed in is
        ' sent to login.aspx.
        If Session("bitLogin") = True Then
            Exit Sub
        Else
            Response.Redirect("login.aspx")
        End If
    End Sub

End Class
