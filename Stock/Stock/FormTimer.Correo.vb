Namespace Stock
Partial Public Class FormTimer

    ''' <summary>
    ''' Mails one daily report of movements (the day's rows of the log) as a PDF in the list layout
    ''' (infLinea) to the company's mailbox (the mail settings' sender), titled with the report's
    ''' name and date. A mail that cannot go is left for the log; the timer goes on.
    ''' </summary>
    Private Sub ConfiguracionCorreoMovimientoresu(ByVal fecha As String, ByVal titulo As String, ByVal archivo As String, ByVal datos As DataTable, ByVal asunto As String)
        Dim ruta As String = IO.Path.Combine(IO.Path.GetTempPath, archivo)
        IO.File.WriteAllBytes(ruta, CrearPDFEnMemoria(datos, titulo, fecha))
        Dim configuracion = FacturacionElectronica.Configuracion.ConfiguracionCorreo
        Dim correo As New Emailer.Correo
        correo.Destinatario = configuracion.CorreoDeEnvio
        correo.Asunto = asunto & " " & fecha
        correo.Body = titulo & " " & fecha
        correo.Adjuntos = {ruta}
        Dim resultado As String = ""
        correo.Enviarcorreo(configuracion, resultado, False)
    End Sub

    ''' <summary>The receipts from norvodor: mailed as the other daily reports.</summary>
    Private Sub ConfiguracionCorreoMovimientoresuaje(ByVal fecha As String, ByVal titulo As String, ByVal archivo As String, ByVal datos As DataTable, ByVal asunto As String)
        ConfiguracionCorreoMovimientoresu(fecha, titulo, archivo, datos, asunto)
    End Sub

End Class
End Namespace
