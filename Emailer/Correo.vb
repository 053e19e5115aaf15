''' <summary>
''' One mail: Destinatario takes one address or several separated by commas; blank CC and BCC
''' entries are skipped; Adjuntos are file paths. It is sent by SMTP to the configuration's
''' host and port, from CorreoDeEnvio, signing in with CredencialMail when one is given. Port
''' 587 is the submission port and starts TLS.
''' </summary>
Public Class Correo

    Public Property Destinatario As String
    Public Property CC As String()
    Public Property BCC As String()
    Public Property Asunto As String
    Public Property Body As String
    Public Property Adjuntos As String()

    ''' <summary>Sends the mail; esHtml tells whether Body is HTML. A failure raises its exception.</summary>
    Public Sub Enviar(ByVal configuracion As ConfiguracionCorreo, ByVal esHtml As Boolean)
        Using mensaje As New MailMessage, cliente As New SmtpClient(configuracion.host, configuracion.puerto)
            mensaje.From = New MailAddress(configuracion.CorreoDeEnvio)
            If Not String.IsNullOrWhiteSpace(Destinatario) Then mensaje.To.Add(Destinatario)
            For Each copia As String In If(CC, New String() {})
                If Not String.IsNullOrWhiteSpace(copia) Then mensaje.CC.Add(copia)
            Next
            For Each copia As String In If(BCC, New String() {})
                If Not String.IsNullOrWhiteSpace(copia) Then mensaje.Bcc.Add(copia)
            Next
            mensaje.Subject = Asunto
            mensaje.Body = Body
            mensaje.IsBodyHtml = esHtml
            For Each archivo As String In If(Adjuntos, New String() {})
                mensaje.Attachments.Add(New Attachment(archivo))
            Next
            cliente.EnableSsl = configuracion.puerto = 587
            If Not String.IsNullOrEmpty(configuracion.CredencialMail) Then
                cliente.Credentials = New NetworkCredential(configuracion.CredencialMail, configuracion.CredencialPassword)
            End If
            cliente.Send(mensaje)
        End Using
    End Sub

    ''' <summary>Sends an HTML mail and reports it in resultado. A failure raises its exception.</summary>
    Public Sub Enviar(ByVal configuracion As ConfiguracionCorreo, ByRef resultado As String)
        Enviar(configuracion, True)
        resultado = "Correo Enviado a " & Destinatario
    End Sub

    ''' <summary>Sends the mail without raising: errormail tells "Correo Enviado" or why it failed.</summary>
    Public Sub Enviarcorreo(ByVal configuracion As ConfiguracionCorreo, ByRef errormail As String, ByVal esHtml As Boolean)
        Try
            Enviar(configuracion, esHtml)
            errormail = "Correo Enviado a " & Destinatario
        Catch ex As Exception
            errormail = "No se pudo enviar el correo: " & ex.Message
        End Try
    End Sub

End Class
