' Sends ticket lines to the configured host and port over one TCP connection, removing control
' characters from each line and ending it with a line feed. EnviarTicket connects, writes each
' line as ASCII and builds a session log, which EscribirLog saves to a file in the application
' directory. Errors are shown in a message box, not thrown.
Imports System.Net.Sockets
Imports System.Text

Public Class POSDahuaTCP

    Private ReadOnly ipNVR As String
    Private ReadOnly puertoNVR As Integer

    Public Sub New(ip As String, puerto As Integer)
        ipNVR = ip
        puertoNVR = puerto
    End Sub

    ' Envía un ticket al NVR, línea por línea
    Public Sub EnviarTicket(lineas As List(Of String))
        Dim client As TcpClient = Nothing
        Dim stream As NetworkStream = Nothing
        Dim logSesion As New StringBuilder()

        Try
            logSesion.AppendLine("=== NUEVO ENVIO ===")
            logSesion.AppendLine("Fecha: " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))
            logSesion.AppendLine("IP: " & ipNVR & " - Puerto: " & puertoNVR)

            client = New TcpClient()
            client.Connect(ipNVR, puertoNVR)
            stream = client.GetStream()

            logSesion.AppendLine("Conexión establecida correctamente.")

            ' Enviar cada línea del ticket
            For Each linea As String In lineas
                ' Control characters are removed before the LF is added, so the added LF is the
                ' only line break sent; ASCII encoding turns each non-ASCII character into '?'.
                Dim lineaLimpia As String = QuitarCaracteresDeControl(linea) & vbLf
                Dim buffer As Byte() = Encoding.ASCII.GetBytes(lineaLimpia)
                stream.Write(buffer, 0, buffer.Length)
                stream.Flush()
                ' Trim drops the trailing LF so the log holds one line per ticket line.
                logSesion.AppendLine(lineaLimpia.Trim())
            Next

            logSesion.AppendLine("Ticket enviado correctamente.")

        Catch ex As Exception
            logSesion.AppendLine("ERROR: " & ex.Message)
            Console.WriteLine("Error enviando ticket: " & ex.Message)

            ' The exception is not rethrown, so the caller cannot tell whether the ticket was
            ' sent.
            MsgBox(ex.Message)

        Finally
            If stream IsNot Nothing Then
                stream.Close()
                logSesion.AppendLine("Stream cerrado.")
            End If
            If client IsNot Nothing Then
                client.Close()
                logSesion.AppendLine("Cliente TCP cerrado.")
            End If

            ' Runs in Finally so the log is written on success or failure.
            EscribirLog(logSesion.ToString())
        End Try
    End Sub

    Private Sub EscribirLog(mensaje As String)
        Try
            Dim ruta As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log_ticket.txt")
            Dim contenido As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " - " & mensaje & Environment.NewLine
            ' WriteAllText overwrites the file, so it only holds the latest session.
            IO.File.WriteAllText(ruta, contenido)
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Function QuitarCaracteresDeControl(texto As String) As String
        Dim sb As New StringBuilder()
        For Each c As Char In texto
            ' Keeps TAB (9) and every code from 32 up, so "A\rB" becomes "AB".
            If Asc(c) >= 32 OrElse Asc(c) = 9 Then ' Espacio o TAB
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

End Class
