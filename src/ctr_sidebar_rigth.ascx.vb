''' <summary>
''' User control ctr_sidebar_rigth; its load handler is empty and adds no server-side behaviour.
''' </summary>
Public Class ctr_sidebar_rigth
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
