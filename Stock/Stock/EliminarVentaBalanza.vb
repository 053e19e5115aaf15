' Deletes the .txt files in the folder held by DirOrigen after a confirmation dialog, and paints
' the form background with a diagonal gradient taken from two color pickers. On load it wires
' events, sets label texts and fonts, then reads the window state and both colors from ElriVo.xml
' beside the executable. On closing it writes the same three keys back. Deletion runs from the
' button through Eliminar to EliminarDir, whose Boolean result picks the message shown.
Imports LaMarvin.Windows.Forms
Imports System.IO
Imports System.Xml
Namespace Stock
Partial Public Class EliminarVentaBalanza
    Dim SentPais As New SentPais.Pais
    Private CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim tipo As Integer
    Dim Color1 As String
    Dim Color2 As String


    ''' <summary>
    ''' Keeps the color names in Color1 and Color2 so that _Closing can save them under the keys
    ''' Name &amp; "Color1" and Name &amp; "Color2". Refresh repaints the gradient with the new
    ''' colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            ' ForwardDiagonal runs the gradient from the top-left color to the bottom-right color
            ' across the client area. _Resize calls Refresh so the gradient stretches to the new
            ' size.
            b = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            ' A zero-size client area makes the brush constructor throw. The empty Catch then
            ' skips painting, and b stays Nothing, so it is only disposed when it was created.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim direccion As String = ensamblado.Location
        Dim carpeta As String = direccion
        carpeta = System.IO.Path.GetDirectoryName(direccion)
        ' The settings file sits in the same folder as the running assembly, so both
        ' Configuraciones and _Closing read the same file.
        Dim d As New System.IO.FileInfo(carpeta + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(d.FullName)
        Dim nuevo As System.Xml.XmlNode

        ' Only "add" elements under configuration/Usuario are looked at. A key equal to the form's
        ' Name sets the window state, where "1" maximizes and any other value restores Normal. The
        ' two color keys set the pickers by color name.
        For Each nuevo In doc.Item("configuration").Item("Usuario")
            If nuevo.Name = "add" Then
                If nuevo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nuevo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nuevo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(nuevo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nuevo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(nuevo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim direccion As String = ensamblado.Location
        Dim carpeta As String = direccion
        carpeta = System.IO.Path.GetDirectoryName(direccion)
        Dim d As New System.IO.FileInfo(carpeta + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(d.FullName)
        Dim nuevo As System.Xml.XmlNode

        ' These are the same three keys Configuraciones reads, so the next load restores what is
        ' saved here. No new entries are created, so a key missing from the file is simply not
        ' stored.
        For Each nuevo In doc.Item("configuration").Item("Usuario")
            If nuevo.Name = "add" Then

                If nuevo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nuevo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nuevo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nuevo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nuevo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nuevo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nuevo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        doc.Save(d.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape has code 27, so pressing it closes the form. Texto attaches this handler to the
        ' form's KeyPress event.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub
    Private Sub Texto()
        Label1.Text = "Dirección de Origen: " & DirOrigen & "\"
        Label2.Text = "A T E N C I Ó N! " + vbNewLine + "Se borraran todos los archivos de esta carpeta. " + vbNewLine + " Asegurese que se hayan procesado todos los datos."
        Label1.Font = New Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Regular)
        Label2.Font = New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular)
        Label2.ForeColor = Color.Red

        cmdEliminar.Font = New Font("Microsoft Sans Serif", 13, System.Drawing.FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        ' This runs after Texto, so the saved window state and colors are applied last.
        Configuraciones()

    End Sub


    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub Eliminar()

        ' When DirOrigen is empty, nothing happens and no message is shown.
        If DirOrigen <> "" Then
            Using Msg As New frmMensaje
            Msg.lblMensaje.Text = "¿Está seguro de eliminar todos los registros?"
            Msg.ShowDialog()
            If Msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If EliminarDir(DirOrigen) = True Then
                    Mensaje("Registros Eliminados", Nothing)
                Else
                    Mensaje("Ocurrio un error en el proceso", Nothing)
                End If
            End If
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the folder was listed and every .txt file was deleted. Files with
    ''' other extensions are left in place.
    ''' </summary>
    Function EliminarDir(ByVal dirDestino As String) As Boolean

        Dim dest As String
        dest = dirDestino
        Dim i As Integer
        Dim archivos() As String
        ' A folder that cannot be listed shows the error and makes this function return False.
        Try
            archivos = Directory.GetFiles(dest)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar eliminar los archivos!")
            EliminarDir = False
            Exit Function
        End Try
        For i = 0 To archivos.Length - 1
            Try
                Dim archivo As String = archivos(i)
                ' Mid counts from 1, so starting at Length-3 takes the last four characters. For
                ' "C:\d\a.txt" (length 10) it reads characters 7 to 10, which are ".txt". The
                ' comparison is case-sensitive, so ".TXT" files are kept.
                Dim extension As String = Mid(archivo, archivo.Length - 3, 4)
                If extension = ".txt" Then
                    File.Delete(archivo)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar eliminar los archivos!")
                ' The first failed delete stops the loop. Files already deleted before it stay
                ' deleted.
                EliminarDir = False
                Exit Function
            End Try
        Next
        EliminarDir = True

    End Function

End Class
End Namespace
