Imports System.Net.Mail

Public Class request

    ''' <summary>
    ''' Sends one HTML mail through the SMTP settings of Web.config (system.net/mailSettings).
    ''' The delivery method and pickup folder are set from that section by hand, since Mono's
    ''' SmtpClient reads only the host and port from it.
    ''' </summary>
    Public Sub EnviarCorreo(ByVal para As String, ByVal cuerpo As String, ByVal de As String, ByVal copia As String, ByVal asunto As String)
        Using mensaje As New MailMessage(de, para, asunto, cuerpo)
            mensaje.IsBodyHtml = True
            mensaje.CC.Add(copia)
            Dim ajustes = CType(ConfigurationManager.GetSection("system.net/mailSettings/smtp"), System.Net.Configuration.SmtpSection)
            Dim cliente As New SmtpClient()
            cliente.DeliveryMethod = ajustes.DeliveryMethod
            cliente.PickupDirectoryLocation = ajustes.SpecifiedPickupDirectory.PickupDirectoryLocation
            cliente.Send(mensaje)
        End Using
    End Sub

    ''' <summary>
    ''' A new random serial of upper-case letters and digits on each call.
    ''' </summary>
    Public Function StringAleatorio() As String
        Const caracteres As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
        Dim serial As New System.Text.StringBuilder()
        SyncLock aleatorio
            For i As Integer = 1 To 10
                serial.Append(caracteres(aleatorio.Next(caracteres.Length)))
            Next
        End SyncLock
        Return serial.ToString()
    End Function

    Private Shared ReadOnly aleatorio As New Random()

End Class
