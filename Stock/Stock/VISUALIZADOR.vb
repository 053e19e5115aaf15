Imports System.IO

Namespace Stock
Partial Public Class VISUALIZADOR
    Private Sub btncodlogo_Click(sender As Object, e As EventArgs) Handles btncodlogo.Click
        Try
            Dim codLogo As Long
            If Not Long.TryParse(txtcodlogo.Text.Trim(), codLogo) Then
                Exit Sub
            End If

            ' A null LOGOIMAGEN comes back as one zero byte, which FromStream rejects, so the box
            ' is cleared and the error is shown.
            Dim buffer() As Byte = Principal.funcion.ExecuteScalar2("SELECT ISNULL(LOGOIMAGEN, 0X0) FROM LOGOS WHERE CODLOGO =" & " " & codLogo.ToString())
            ' Left open, since a FromStream image needs its stream alive.
            Dim ms As New MemoryStream(buffer)
            Dim img As Image = Image.FromStream(ms)
            'mostramos la imagen en nuestro picturebox1
            Dim imgAnterior As Image = picturebox1.Image
            picturebox1.Image = img
            If imgAnterior IsNot Nothing Then imgAnterior.Dispose()
            picturebox1.SizeMode = PictureBoxSizeMode.StretchImage
        Catch ex As Exception
            Dim imgPrevia As Image = picturebox1.Image
            picturebox1.Image = Nothing
            If imgPrevia IsNot Nothing Then imgPrevia.Dispose()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub VISUALIZADOR_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
