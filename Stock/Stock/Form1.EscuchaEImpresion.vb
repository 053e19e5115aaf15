Imports System
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Drawing.Printing
Imports System.threading

Namespace stock
Partial Public Class Form1
    Dim escucha As New Thread(AddressOf escuchar)

    Public WithEvents evento As New PrintDocument
    Public Shared data As String = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        escucha.Abort()
        End
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        escucha.Start()
    End Sub

    Private Delegate Sub AgregarItemDelegate(ByVal texto As String)

    Private Sub AgregarItem(ByVal texto As String)
        If ListBox1.InvokeRequired Then
            ListBox1.Invoke(New AgregarItemDelegate(AddressOf AgregarItem), New Object() {texto})
        Else
            ListBox1.Items.Add(texto)
        End If
    End Sub

   
    Public Sub escuchar()
        Dim bytes(1024) As Byte
        'Establece el equipo local como referencia al socket
        Dim hostEntry As IPHostEntry = Dns.Resolve(Dns.GetHostName())
        Dim ipAddress As IPAddress = hostEntry.AddressList(0)
        Dim localEndPoint As IPEndPoint = New IPEndPoint(ipAddress, 12345)
        'Define los datos del socket
        Dim listener As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        'Provoca la escucha del socket
        listener.Bind(localEndPoint)
        'Limita el nimero de conexiones por escucha a 10
        listener.Listen(10)
        While 1
            Try
                'El proceso queda a la escucha de conexiones
                Dim connection As Socket = listener.Accept
                data = Nothing
                'Establece los bytes de acuerdo a la cantidad ejecutada
                bytes = New Byte(1024) {}
                Try
                    Dim numByte As Integer = connection.Receive(bytes)
                    'Obtiene la cadena de entrada
                    data = Encoding.ASCII.GetString(bytes, 0, numByte)
                    'Cierra el socket
                    connection.Shutdown(SocketShutdown.Both)
                Finally
                    connection.Close()
                End Try
                Dim valor As String = "Ticket " + Microsoft.VisualBasic.Left(data, 3) + " enviado a la impresora..."
                AgregarItem(valor)

                evento.Print()
            Catch Ex As Exception
                data = Ex.Message().ToString
                AgregarItem(data)
            End Try
        End While
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        escucha.Abort()
        End
    End Sub

    Private Sub evento_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles evento.PrintPage

        Dim imagen As Drawing.Image = PictureBox1.Image
        e.Graphics.DrawImage(imagen, 47, 12)

        Dim partes As Array = Split(data, "|", , CompareMethod.Text)

        Dim fuenteGrande As New Font("Arial", 28, FontStyle.Bold)
        Dim fuenteChica As New Font("Arial", 9, FontStyle.Bold)
        Dim fuenteMedia As New Font("Arial", 10, FontStyle.Bold)
        e.Graphics.DrawString(partes(0), fuenteGrande, Brushes.Black, 87, 52)
        e.Graphics.DrawString(partes(2), fuenteChica, Brushes.Black, 35, 110)
        e.Graphics.DrawString(partes(3), fuenteChica, Brushes.Black, 35, 125)
        e.Graphics.DrawString(partes(4), fuenteChica, Brushes.Black, 35, 140)
        If partes(5) = "no" Then
            Dim mes As Array = Split("Nada|Enero|Febrero|Marzo|Abril|Mayo|Junio|Julio|Agosto|Setiembre|Octubre|Noviembre|Diciembre|", "|", , CompareMethod.Text)
            Dim dia As String = Now.Day.ToString
            If dia < 10 Then dia = "0" & dia
            Dim mess As String = Now.Month.ToString
            Dim anho As String = Now.Year.ToString
            Dim fecha As String = dia & " de " & mes(mess) & " de " & anho
            e.Graphics.DrawString(fecha, fuenteMedia, Brushes.Black, 30, 165)
        Else
            e.Graphics.DrawString("Tiempo Aproximado-Espera", fuenteMedia, Brushes.Black, 30, 165)
            e.Graphics.DrawString(partes(5), fuenteMedia, Brushes.Black, 90, 185)
        End If
        Dim AnchoLapiz As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim rectangle As System.Drawing.Rectangle = New System.Drawing.Rectangle(22, 2, 200, 210)
        e.Graphics.DrawRectangle(AnchoLapiz, rectangle)
        AnchoLapiz.Dispose()
        fuenteGrande.Dispose()
        fuenteChica.Dispose()
        fuenteMedia.Dispose()

        e.HasMorePages = False
    End Sub

End Class
End Namespace
