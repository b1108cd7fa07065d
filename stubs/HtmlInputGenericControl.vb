' Stand-in for System.Web's HtmlInputGenericControl (an HTML5 <input>, .NET 4.5), which Mono's
' System.Web lacks: the pages that declare one (e-mail and phone inputs) get a text input that
' reads its posted value as HtmlInputText does. Compiled into the site by src/appQvServicios.vbproj.
Namespace Global.System.Web.UI.HtmlControls

    Public Class HtmlInputGenericControl
        Inherits HtmlInputText

    End Class

End Namespace
