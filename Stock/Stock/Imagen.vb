' Lets the user load a JPG or TIF image into PictureBox1, choose how it is sized, rotate or flip
' it from a combo box, and save it back or export it as JPG. The field direccionImagen is the
' shared state: choosing a file or exporting sets it, cancelling or clearing empties it, and the
' save button only writes when it holds a path. Imagen_Load must run first, because it sets the
' default size mode and fills the combo whose selection changes rotate the current image. The form
' background is a diagonal gradient between two colour controls, redrawn whenever either colour or
' the form size changes.
Imports System.Drawing.Drawing2D
Imports System.IO
Namespace stock
Partial Public Class Imagen
    Public direccionImagen As String
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' The gradient depends on both colours, so a full repaint is needed for a new colour to
        ' show.
        Me.Refresh()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing

        Try
            ' LinearGradientBrush throws when the client rectangle has zero width or height, as
            ' when the form is minimized; the empty Catch lets painting just skip in that case.
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br stays Nothing if the constructor threw, so the brush is only disposed when it was
            ' created.
            If br IsNot Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    Private Sub Imagen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is stretched over ClientRectangle, so a resize must redraw it or the old
        ' gradient would stay.
        Me.Refresh()
    End Sub

    Private Sub Imagen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler KeyPress, AddressOf Salir
        ' Stretch is the starting mode, the same one the cmdAjustar button restores.
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        TiposRotacion()
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)  '//Salir del formulario con la tecla ESC.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub cmdAjustar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjustar.Click
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    Private Sub cmdCentrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCentrar.Click
        PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
    End Sub

    Private Sub cmdReal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReal.Click
        PictureBox1.SizeMode = PictureBoxSizeMode.Normal
    End Sub
    Private Sub cmdVoltear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PictureBox1.Image.RotateFlip(FlatComboBox1.SelectedItem)
        PictureBox1.Refresh()
    End Sub
    Private Sub TiposRotacion()
        ' Establece los elementos de rotación en el cuadro combinado
        ' Puede cambiarse para que se adapte a sus necesidades
        FlatComboBox1.Text = ""
        FlatComboBox1.Items.Clear()
        ' The items are RotateFlipType values, so SelectedItem can be handed straight to
        ' Image.RotateFlip; Sorted = False keeps this insertion order.
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipX)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate180FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate90FlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.RotateNoneFlipNone)
        FlatComboBox1.Items.Add(RotateFlipType.Rotate270FlipNone)
        FlatComboBox1.Sorted = False
        ' Hacer que la primera opción es visible
        ' Si se establece SelectedIndex introduce 0, se
        ' inicia SelectedIndexChanged del controlador de eventos
        ' FlatComboBox1_ SelectedIndexChanged.
        FlatComboBox1.SelectedIndex = 0
    End Sub


    Private Sub cmdExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportar.Click
        ' Establecer información en el cuadro de diálogo de guardado de archivos y mostrarla al usuario
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.Title = "Exportar como..."
        SaveFileDialog1.Filter = "Imagenes(*.jpg)|*.jpg"
        ' The suggested file name is the text in TextBox1 plus the .jpg extension.
        SaveFileDialog1.FileName = TextBox1.Text + ".jpg"
        Dim resultado As DialogResult = SaveFileDialog1.ShowDialog()
        ' Determinar si el usuario seleccionó un archivo
        If resultado = DialogResult.OK AndAlso SaveFileDialog1.FileName <> "" Then
            ' The export path becomes the target of later cmdGuardar clicks.
            direccionImagen = SaveFileDialog1.FileName
            PictureBox1.Image.Save(direccionImagen)
        Else
            ' Cancelling empties the path, so cmdGuardar writes nothing until a new load or
            ' export.
            direccionImagen = ""
        End If
    End Sub


    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FlatComboBox1.SelectedIndexChanged
        Try
            ' RotateFlip changes the image in place, so choices add up: picking Rotate90FlipNone
            ' and then Rotate180FlipNone leaves the image turned 270 degrees in total. With no
            ' image loaded, as when the list is first filled, the call throws and the Catch
            ' ignores it.
            PictureBox1.Image.RotateFlip(FlatComboBox1.SelectedItem)
            PictureBox1.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdElegir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdElegir.Click
        ' Establecer información en el cuadro de diálogo de apertura de archivos y mostrarla al usuario
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.Title = "Seleccione una imagen..."
        OpenFileDialog1.Filter = "Imagenes(*.jpg)|*.jpg|Imagenes(*.tif)|*.tif"
        ' Clearing FileName first means an empty name after the dialog shows that the user
        ' cancelled.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()

        ' Determinar si el usuario seleccionó un archivo
        If OpenFileDialog1.FileName <> "" Then
            ' Cargar el archivo
            direccionImagen = OpenFileDialog1.FileName
            ' Loading from a MemoryStream built on the file's bytes keeps the file unlocked, so
            ' cmdGuardar can later overwrite the same path.
            PictureBox1.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(direccionImagen)))
        Else
            direccionImagen = ""
            PictureBox1.Image = Nothing
        End If
    End Sub
    Private Sub cmdGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuardar.Click
        Try
            If direccionImagen <> "" Then
                ' This writes the current image, with any rotations applied, over the file at the
                ' stored path.
                PictureBox1.Image.Save(direccionImagen)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Button state is refreshed on each picture box repaint, so loading or clearing an image
        ' turns Guardar and Exportar on or off.
        If PictureBox1.Image Is Nothing Then
            cmdGuardar.Enabled = False
            cmdExportar.Enabled = False
        Else
            cmdGuardar.Enabled = True
            cmdExportar.Enabled = True
        End If
        If PictureBox1.Image IsNot Nothing Then
            ' For bitmaps PhysicalDimension gives the size in pixels.
            Label5.Text = PictureBox1.Image.PhysicalDimension.Width.ToString & " x " & PictureBox1.Image.PhysicalDimension.Height.ToString
        Else
            Label5.Text = ""
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLimpiar.Click
        ' Setting Image to Nothing repaints the picture box, and the Paint handler then disables
        ' the save and export buttons and clears the size label.
        PictureBox1.Image = Nothing
        direccionImagen = ""
    End Sub
End Class
End Namespace
