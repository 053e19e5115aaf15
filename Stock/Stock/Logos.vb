' Maintains logo records (number, description, stored image) for the company in EmpCodigo, one
' record at a time. The SentLogos.Logos object supplies a key list (dtCodigo) for navigation and a
' one-record detail table (dtDescripcion) for display, and persists inserts, updates and deletes.
' Each display copies values into the controls through temporary bindings and then drops the
' bindings, so edits never write back to the tables. Only Grabar saves, passing PictureBox1.Tag,
' which holds the image bytes or "" when there is no image. The save mode is chosen by cmdGrabar's
' caption: "&Grabar" inserts and "&Grabar Mod." updates.
Namespace Stock
Partial Public Class Logos
    ''' <summary>
    ''' Names of the two gradient colours, updated by both ColorChanged handlers.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Key list that the navigation buttons walk through. Its CurrencyManager in BindingContext
    ''' holds the current position.
    ''' </summary>
    Dim dtCodigo As New DataTable
    ''' <summary>
    ''' Detail rows for the current key. Only row 0 is shown.
    ''' </summary>
    Dim dtDescripcion As New DataTable
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads dtCodigo. Save, cancel and delete set it
    ''' back to True so the next navigation sees fresh data.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim logo As New SentLogos.Logos
    Public EmpLogo() As Byte
    Dim datos() As Byte
    Dim MemoryFile As System.IO.MemoryStream

    ''' <summary>
    ''' Clears the controls before the first load, so fields with no matching record stay empty.
    ''' </summary>
    Private Sub Logos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        LimpiarDatabinds()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub Limpiar()
        txtTipologo.Text = ""
        txtTipologo.Tag = ""
        txtDescripcion.Text = ""
        PictureBox1.Tag = ""
        PictureBox1.Image = Nothing
    End Sub

    Private Sub LimpiarDatabinds()
        txtTipologo.DataBindings.Clear()
        txtDescripcion.DataBindings.Clear()
        PictureBox1.DataBindings.Clear()
    End Sub

    Private Sub texto()
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
    End Sub

    ''' <summary>
    ''' Reads per-form settings from ElriVo.xml, found in the folder of the running assembly. A
    ''' missing file or missing configuration/Usuario element throws here, during Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim dir As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim x As String = dir.Location
        Dim y As String
        y = dir.Location
        y = System.IO.Path.GetDirectoryName(x)
        Dim f1 As New System.IO.FileInfo(y & ("\ElriVo.xml"))
        Dim xmDocumento As System.Xml.XmlDocument
        xmDocumento = New System.Xml.XmlDocument
        xmDocumento.Load(f1.FullName)
        Dim myElement As System.Xml.XmlNode
        ' Each "add" node is matched by its key against the form name. Key equal to the name sets
        ' the window state ("1" maximizes, anything else is normal). Name+"Color1" and
        ' Name+"Color2" set the gradient colours through Color.FromName.
        For Each myElement In xmDocumento.Item("configuration").Item("Usuario")
            If myElement.Name = "add" Then
                If myElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If myElement.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If myElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(myElement.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If myElement.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(myElement.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refresh repaints the form with the new colour. Both handlers record both names, so color1
    ''' and color2 always match the current pair.
    ''' </summary>
    Private Sub BottomRightColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub TopLeftColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Loads keys only while CargarDatos is True, so repeated navigation reuses the same dtCodigo
    ''' and keeps its position.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' A new DataTable object gets a new CurrencyManager, which starts at the first row.
            dtCodigo = logo.DsRecorrerCodigo(EmpCodigo)
            AsignarDatabinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDatabinds()
        LimpiarDatabinds()
        ' Binding Tag to CODLOGO copies the key of the current dtCodigo row into Tag. The next
        ' line reads it back to fetch the detail. With an empty key list, Tag stays "" and Val
        ' gives 0.
        txtTipologo.DataBindings.Add(New Binding("Tag", dtCodigo, "CODLOGO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = logo.DsRecorrerDescripcion(Val(txtTipologo.Tag))
        txtTipologo.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLOGO"))
        txtDescripcion.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCRIPCION"))

        ' Only the first row of the lookup is shown. An empty lookup is treated as a record
        ' without an image.
        If dtDescripcion.Rows.Count > 0 AndAlso Not IsDBNull(dtDescripcion.Rows(0).Item("IMAGEN")) Then
            Try
                Dim ms As New IO.MemoryStream(CType(dtDescripcion.Rows(0).Item("IMAGEN"), Byte()))
                Dim img As Image = RedimensionarImagen( _
                    Drawing.Image.FromStream(ms), 63, 63)
                PictureBox1.Image = img
                PictureBox1.Tag = CType(dtDescripcion.Rows(0).Item("IMAGEN"), Byte())
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        Else
            PictureBox1.Tag = ""
            PictureBox1.Image = Nothing
        End If

        ' Dropping the bindings keeps the copied values in the controls but detaches them from the
        ' tables. Later typing and Limpiar therefore change no data.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Stretches the image onto a new bitmap of exactly width×height without keeping the aspect
    ''' ratio. For example, 200×100 becomes 63×63. The source image is not disposed here.
    ''' </summary>
    Function RedimensionarImagen(ByVal originalImage As Image, _
            ByVal width As Integer, ByVal height As Integer) As Image
        Dim resizedBitmap As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(resizedBitmap)
            g.DrawImage(originalImage, 0, 0, width, height)
        End Using
        Return resizedBitmap
    End Function

    ''' <summary>
    ''' Same as AsignarDatabinds, but the key comes from the caller (search or cancel) instead of
    ''' the navigation position, and Tag is not bound.
    ''' </summary>
    Private Sub AsignarDatabindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = logo.DsRecorrerDescripcion(parametro)
        txtTipologo.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLOGO"))
        txtDescripcion.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCRIPCION"))

        If dtDescripcion.Rows.Count > 0 AndAlso Not IsDBNull(dtDescripcion.Rows(0).Item("IMAGEN")) Then

            Try
                Dim ms As New IO.MemoryStream(CType(dtDescripcion.Rows(0).Item("IMAGEN"), Byte()))
                Dim img As Image = RedimensionarImagen( _
                    Drawing.Image.FromStream(ms), 63, 63)
                PictureBox1.Image = img
                PictureBox1.Tag = CType(dtDescripcion.Rows(0).Item("IMAGEN"), Byte())
            Catch ex As Exception
                PictureBox1.Image = Nothing
                ' If the stored bytes cannot be decoded, the raw column value is kept in Tag, so a
                ' later save passes the stored image back unchanged.
                PictureBox1.Tag = dtDescripcion.Rows(0).Item("IMAGEN")
                MsgBox(ex.ToString)
            End Try
        Else
            PictureBox1.Tag = ""
            PictureBox1.Image = Nothing
        End If

        LimpiarDatabinds()
    End Sub

    Private Sub txtTipologo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipologo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                PictureBox1.Focus()
            Case Keys.Down
                txtDescripcion.Focus()
        End Select
    End Sub

    Private Sub txtTipologo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipologo.KeyPress
        ' Lets through only digits, backspace (8) and Enter (13). Enter also moves focus to the
        ' description. Any other key is swallowed by setting Handled.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        Dim Tipos As Object
        Tipos = "0123456789" & Chr(8) & Chr(13)
        If InStr(Tipos, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                txtDescripcion.Focus()
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDescripcion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescripcion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtTipologo.Focus()
            Case Keys.Down
                PictureBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Loads an image file, shows it fitted to the picture box, then stores the file's bytes in Tag
    ''' as the value to save.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dialo As OpenFileDialog
        dialo = New OpenFileDialog
        dialo.DefaultExt = "jpg"
        dialo.ShowDialog()

        ' A cancelled dialog leaves FileName empty, and nothing changes.
        If dialo.FileName = "" Then
        Else
            Dim img As Image
            Try
                img = Image.FromFile(dialo.FileName)
            Catch ex As Exception
                MsgBox(ex.ToString)
                Exit Sub
            End Try

            Try
                PictureBox1.Image = img
                ' Replaces the displayed image with a copy sized to the picture box, so the
                ' file-based image can be disposed on the next line.
                PictureBox1.Image = New Bitmap(PictureBox1.Image, PictureBox1.Size)
                img.Dispose()
            Catch ex As Exception
                PictureBox1.BackgroundImage = img
                PictureBox1.BackgroundImageLayout = ImageLayout.Stretch
            End Try
            ' Tag gets the original file bytes, not the resized bitmap, so the full image is what
            ' Grabar saves.
            PictureBox1.Tag = IO.File.ReadAllBytes(dialo.FileName)
            Try
                Dim ms As New System.IO.MemoryStream(CType(PictureBox1.Tag, Byte()))
                ' The shown image is then replaced by a 63×63 thumbnail built from those bytes,
                ' matching how saved records are displayed.
                Dim img2 As Image = RedimensionarImagen( _
                    Drawing.Image.FromStream(ms), 63, 63)
                PictureBox1.Image = img2
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        nuevo()
    End Sub

    Private Sub nuevo()
        DeshabilitarBotones()
        Limpiar()
        txtTipologo.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Enters update mode: the number is locked and the caption change tells Grabar and Cancelar to
    ''' use the update path.
    ''' </summary>
    Private Sub Modificar()
        txtTipologo.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        txtDescripcion.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Requires both a number and a description. A failed insert or update leaves the form in edit
    ''' mode so the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()
        If txtTipologo.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            txtTipologo.Focus()
            Exit Sub
        End If
        If txtDescripcion.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            txtDescripcion.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            If logo.Insertar(txtTipologo.Text, txtDescripcion.Text, UsuCodigo, EmpCodigo, PictureBox1.Tag) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' The update uses Val of the key kept in txtTipologo.Tag from the last display or
            ' search. An empty Tag becomes 0.
            If logo.Modificar(Val(txtTipologo.Tag), txtTipologo.Text, txtDescripcion.Text, UsuCodigo, EmpCodigo, PictureBox1.Tag) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        txtTipologo.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the next VerificarDatos to reload, because the key list changed.
        CargarDatos = True

        ' After an update the edited values stay on screen and only the caption is restored. After
        ' an insert the list is reloaded.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' Moves to the last key row and displays it.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDatabinds()

        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving and resets CargarDatos so the key list reloads on the next
    ''' navigation.
    ''' </summary>
    Private Sub Cancelar()
        txtTipologo.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' In update mode, rereads the record by its key, discarding the user's edits.
            AsignarDatabindsBuscar(CLng(Val(txtTipologo.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    ''' <summary>
    ''' Asks for confirmation through frmMensaje and deletes only on a Yes answer. The delete passes
    ''' the displayed logo number, not the key in Tag. On success the key list is reloaded.
    ''' </summary>
    Private Sub Eliminar()
        Dim msj As New frmMensaje
        msj.lblMensaje.Text = "Esta seguro de eliminar el logo ?"
        msj.ShowDialog()

        If msj.DialogResult = Windows.Forms.DialogResult.Yes Then
            If logo.Eliminar(txtTipologo.Text) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If

        End If
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDatabinds()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager clamps Position to the valid range, so Anterior on the first row and
        ' Siguiente on the last stay where they are.
        BindingContext(dtCodigo).Position -= 1
        AsignarDatabinds()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDatabinds()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDatabinds()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        ' Buscar_Tabla returns the chosen CODLOGO in Campo_clave_tablas. 0 means nothing was
        ' chosen, and the form is left as it was.
        Buscar_Tabla("LOGOS L", "L.DESCRIPCION", "L.CODLOGO", "L.NUMLOGO", "Buscar Logo", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas = 0 Then Exit Sub
        'RECIBIMOS EL PARAMETRO
        txtTipologo.Tag = Campo_clave_tablas
        AsignarDatabindsBuscar(Campo_clave_tablas)

    End Sub

    Private Sub txtDescripcion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescripcion.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        ' Allows Spanish letters including ñ and accented vowels, digits, "/&#@", space, backspace
        ' and Enter. Enter moves focus to the picture box.
        Dim Tipos As Object
        'SOLO LETRAS Y NUMERO
        Tipos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        If InStr(Tipos, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                PictureBox1.Focus()
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
