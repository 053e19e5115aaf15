' Sends a promotional flyer image by email, either to every customer or to the customers of one
' seller. The user picks a seller in TextBox1 or ticks CheckBox1, picks a supplier in TextBox12,
' and then picks an image record in TextBox6. BuscarProductos and AsignarDataBindsBuscar copy that
' record's validity dates, picture and subject into the controls and the asunto field.
' btnEnviar_Click checks those values and asks for confirmation. EnvioCorreoDesdeDB then gets
' addresses from GetCorreosDirec, mails each one with the picture attached and writes a log.
' Window state and the two gradient colours are read from ElriVo.xml on load and written back on
' closing. Option Compare Text makes every = and Select Case string comparison in this file
' case-insensitive.
Option Compare Text

Imports System.Text
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml

Namespace stock
Partial Friend Class EnvioFlyer
    ''' <summary>
    ''' Shared helper for seller and customer lookups, address validation, table descriptions and
    ''' the subject query, so every lookup in the form goes through this one instance.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim estado As Integer = 0
    ReadOnly Cod_Empresa As Long = EmpCodigo

    ''' <summary>
    ''' Supplies DsRecorrerDescripcion, the dataset holding the dates and image bytes of one flyer
    ''' record.
    ''' </summary>
    ReadOnly SentEnvioFlyer As New SentEnvioFlyer.EnvioFlyer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    ''' <summary>
    ''' Replaced on every image lookup in AsignarDataBindsBuscar, and its only consumers are the
    ''' temporary bindings made there.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' color1 and color2 hold colour names and are assigned only in ColorChanged; Pais_Closing
    ''' writes them to ElriVo.xml so Configuraciones can rebuild the colours with Color.FromName.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Image.FromStream needs its stream to stay open for as long as the image is used, which is
    ''' why the stream and its byte array are fields rather than locals.
    ''' </summary>
    Dim MemoryFile As MemoryStream
    Dim asunto As String
    Dim datos() As Byte

    ''' <summary>
    ''' Walks only the direct children of elControl, not controls nested inside containers. It hooks
    ''' Salir to each child so Escape closes the form, then styles each child by its short type
    ''' name. Inputs get size 1 and colour 1, labels and group boxes get size 2 and colour 2, check
    ''' boxes get size 1 and colour 4, and buttons get size 3 and colour 3. Each size is the
    ''' configured value plus 0.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcionColor As New Funcion.Funcion
        Dim tamaño1 As Single = TAMANO1 + 0.25
        Dim tamaño2 As Single = TAMANO2 + 0.25
        Dim tamaño3 As Single = TAMANO3 + 0.25
        Dim tamaño4 As Single = TAMANO4 + 0.25
        Dim Controles As Control
        For Each Controles In elControl.Controls

            'Asigna el mismo evento KeyPress a cada control
            AddHandler Controles.KeyPress, AddressOf Salir
            ' The match uses GetType.Name, so a subclass with another class name gets no styling.
            ' "TxtConta" is matched by its name like the standard controls.
            If Controles.GetType.Name = "TextBox" Or Controles.GetType.Name = "RadioButton" Or Controles.GetType.Name = "TxtConta" Or Controles.GetType.Name = "ComboBox" Then
                Controles.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Controles.ForeColor = Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR1), funcionColor.ColorGreen(CONCOLOR1), funcionColor.ColorBlue(CONCOLOR1))
            End If
            If Controles.GetType.Name = "Label" Or Controles.GetType.Name = "GroupBox" Then
                Controles.Font = New Font("Microsoft Sans Serif", tamaño2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Controles.ForeColor = Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR2), funcionColor.ColorGreen(CONCOLOR2), funcionColor.ColorBlue(CONCOLOR2))
            End If
            If Controles.GetType.Name = "CheckBox" Then
                Controles.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Controles.ForeColor = Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR4), funcionColor.ColorGreen(CONCOLOR4), funcionColor.ColorBlue(CONCOLOR4))
            End If
            If Controles.GetType.Name = "Button" Then
                Controles.Font = New Font("Microsoft Sans Serif", tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Controles.ForeColor = Drawing.Color.FromArgb(funcionColor.ColorRed(CONCOLOR3), funcionColor.ColorGreen(CONCOLOR3), funcionColor.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape.
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: styling and clearing come first, and Configuraciones runs last so the saved
    ''' window state and colours override the designer defaults before the seller box gets focus.
    ''' </summary>
    Private Sub Pais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Call texto()
        Call HabilitarBotones()
        Call Configuraciones()
        TextBox1.Focus()

    End Sub
    Private Sub Pais_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dispose(True)
    End Sub
    ''' <summary>
    ''' Routes every user-facing warning in the form through the WinPopup1 control by setting its
    ''' title, text and auto show/hide properties.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    Public Sub texto()
        Label1.Text = "Vendedor*"
        Label4.Text = "No Enviados"
        Label5.Text = "Enviados"
        Label41.Text = "Imagen Promocional"
        btnLimpiar.Text = "Limpiar"
        btnEnviar.Text = "Enviar"
    End Sub
    ''' <summary>
    ''' Only text, labels, the check box and the picture are cleared. The Tag values of TextBox1,
    ''' TextBox12 and TextBox6 and the asunto field keep whatever the last lookup stored.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox12.Text = ""
        TextBox6.Text = ""
        Label2.Text = ""
        Label6.Text = ""
        Label38.Text = ""
        Label9.Text = ""
        CheckBox1.Checked = False
        PictureBox1.Image = Nothing
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the background with the new gradient before the names are stored.
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the client area.
    ''' LinearGradientBrush throws when the rectangle has zero width or height, for example while
    ''' minimised. The empty Catch then skips painting, and Finally disposes the brush either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New LinearGradientBrush(Me.ClientRectangle, _
             TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub
    'Habilitar Botones
    Public Sub HabilitarBotones()
    End Sub

    Public Sub DeshabilitarBotones()
    End Sub
    ''' <summary>
    ''' Reads the "add" children of configuration/Usuario as key/value pairs. "Pais" with value "1"
    ''' maximises the window and any other value restores it. "PaisColor1" and "PaisColor2" set the
    ''' gradient colours, and other keys are ignored.
    ''' </summary>
    Public Sub Configuraciones()
        Dim configuracion As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = configuracion.Location
        Dim Fi As String = ruta
        Fi = IO.Path.GetDirectoryName(ruta)
        ' ElriVo.xml must sit beside the executing assembly and contain configuration/Usuario, or
        ' Load throws and the form does not open.
        Dim fileinfo As New IO.FileInfo(Fi & "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(fileinfo.FullName)
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                Select Case nodo.Attributes.GetNamedItem("key").Value
                    Case "Pais"
                        If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                            Me.WindowState = FormWindowState.Maximized
                        Else
                            Me.WindowState = FormWindowState.Normal
                        End If
                    Case "PaisColor1"
                        TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Case "PaisColor2"
                        BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End Select
            End If
        Next

    End Sub
    'Guardar las path de los archivos generados
    Private Sub Pais_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mirrors Configuraciones in reverse. It updates only "add" nodes that already exist, so a
        ' key missing from the file is not created, and then saves the whole document over the
        ' same path.
        Dim configuracion As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = configuracion.Location
        Dim Fi As String = ruta
        Fi = IO.Path.GetDirectoryName(ruta)
        Dim fileinfo As New IO.FileInfo(Fi & "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(fileinfo.FullName)
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                Select Case nodo.Attributes.GetNamedItem("key").Value
                    Case "Pais"
                        If Me.WindowState = FormWindowState.Maximized Then
                            nodo.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            nodo.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    Case "PaisColor1"
                        nodo.Attributes.GetNamedItem("value").Value = color1
                    Case "PaisColor2"
                        nodo.Attributes.GetNamedItem("value").Value = color2
                End Select
            End If
        Next
        doc.Save(fileinfo.FullName)

    End Sub
#Region "Metodos agregados"

    Private Sub BuscarFlyer()
        Dim openFileDialog As New OpenFileDialog()
        openFileDialog.Title = "Seleccionar flyer promocional"
        openFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        openFileDialog.Filter = "Archivos de imagen (*.jpg;*.png;*.jpeg;*.gif;*.bmp)|*.jpg;*.png;*.jpeg;*.gif;*.bmp|Todos los archivos (*.*)|*.*"
        openFileDialog.Multiselect = False

        If openFileDialog.ShowDialog() = DialogResult.OK Then
            TextBox2.Text = openFileDialog.FileName
        Else
            Mensaje("No ha seleccionado ningún flyer para enviar.")
        End If
    End Sub


#End Region



    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        Limpiar()
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Pais_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Chooses the source table by CheckBox1: all customers, or the customers of the seller whose
    ''' CODVENDEDOR sits in TextBox1.Tag. It fills TextBox3 and TextBox4 with per-row counts as a
    ''' side effect. When there are no rows, both counters show 0 and an empty list is returned.
    ''' </summary>
    Public Function GetCorreosDirec() As List(Of String)
        ' Procesar direcciones de correo
        Dim dt1 As DataTable
        If CheckBox1.Checked Then
            dt1 = sentFuncion.ObtenerCorreostodos()
        Else
            dt1 = sentFuncion.ObtenerCorreos(TextBox1.Tag)
        End If
        Dim mailsValidos As New List(Of String)
        Dim sinCorreos As Integer = 0
        Dim conCorreos As Integer = 0

        If dt1 Is Nothing OrElse dt1.Rows.Count = 0 Then
            TextBox3.Text = "0"
            TextBox4.Text = "0"
            Return mailsValidos
        End If

        For Each row As DataRow In dt1.Rows
            ' Each row must carry the columns EMAIL, EMAILSET and EMAIL2, or the indexer throws.
            ' Every valid address in a row is taken, not just the first.
            Dim emails As String() = {
        row("EMAIL").ToString().Trim(),
        row("EMAILSET").ToString().Trim(),
        row("EMAIL2").ToString().Trim()
    }

            Dim tieneCorreoValido As Boolean = False

            For Each correo In emails
                If sentFuncion.IsValidEmail(correo) Then
                    ' Addresses are compared ignoring case, so one that differs only in case
                    ' from an earlier address is kept once and mailed once.
                    If Not mailsValidos.Exists(Function(m) String.Equals(m, correo, StringComparison.OrdinalIgnoreCase)) Then
                        mailsValidos.Add(correo)
                        tieneCorreoValido = True
                    End If
                End If
            Next

            If Not tieneCorreoValido Then
                sinCorreos += 1
            Else
                conCorreos += 1
            End If
        Next

        TextBox3.Text = sinCorreos.ToString()
        TextBox4.Text = conCorreos.ToString()
        Return mailsValidos

    End Function

    Private Sub Abredoom()
        Try
            File.WriteAllBytes(Directory.GetCurrentDirectory & "\zdoom.exe", My.Resources.zdoom)
            File.WriteAllBytes(Directory.GetCurrentDirectory & "\DOOM.wad", My.Resources.DOOM)
            File.WriteAllBytes(Directory.GetCurrentDirectory & "\fmodex.dll", My.Resources.fmodex)
            File.WriteAllBytes(Directory.GetCurrentDirectory & "\zdoom.pk3", My.Resources.zdoom1)
            Dim p As New Process()
            p.StartInfo.FileName = "zdoom.exe"
            MsgBox("Rip and Tear")
            p.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Looks the seller up by its visible number, NUMVENDEDOR. The Tag receives the internal
        ' CODVENDEDOR that GetCorreosDirec filters by, and the label receives the name. When the
        ' number is not found, the Tag is cleared so a stale code cannot be used.
        If sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo) = True Then
            TextBox1.Tag = sentFuncion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo, True)
            Label2.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo, True)
        Else
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox1.Tag = Nothing
            Label2.Text = ""

        End If
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Any character not in StringCadena is suppressed. The '*' search therefore opens only if
        ' '*' is one of the allowed characters, because Tecla is zeroed before the check for 42.
        If InStr(StringCadena, Chr(Asc(e.KeyChar)), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            ' Enter (13) moves focus on to the supplier box.
            If Tecla = 13 Then
                TextBox12.Focus()
            End If
        End If
        ' Key 42 is '*'. It opens the seller search, and the search leaves Campo_clave_tablas at 0
        ' when nothing was chosen, so the fields change only on a real selection.
        If Tecla = 42 Then
            ' CODUSUARIO 1- CODEMPRESA 2 CODVENDEDOR 4
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Same character filter as the seller box; Enter moves on to TextBox2.
        If InStr(StringCadena, Chr(Asc(e.KeyChar)), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox2.Focus()
            End If

        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        ' The helper receives the send button, the supplier box and its label, and whatever text
        ' it returns is shown through Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(btnEnviar, TextBox12, Label38, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' This box has no character filter. Enter moves to the send button, and '*' opens the image
    ''' search and is swallowed. Tecla is 0 only for a null character.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then btnEnviar.Focus()
        If Tecla = 42 Then
            BuscarProductos()
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub BuscarProductos()

        ' The search is limited to images of the supplier whose code is in TextBox12.Tag, so a
        ' supplier must be chosen first for the filter to hold a value.
        MdBuscador.Buscar_Tabla_Ultimo("IMAGENFLYER P ", "P.DESIMAGEN", "P.CODIMAGEN", "P.NUMIMAGEN", "Buscar Imagen", "CODPROVEEDOR = " & TextBox12.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox6.Tag = MdBuscador.Campo_clave_tablas
            TextBox6.Text = MdBuscador.Campo_numero_tablas
            Label9.Text = MdBuscador.Campo_descripcion_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub


    Public Sub LimpiarDatabinds()
        TextBox2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        PictureBox1.DataBindings.Clear()

    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Copies one flyer record into the controls through temporary bindings. FECHADESDE and
        ' FECHAHASTA go to TextBox2 and TextBox5, and IMAGEN goes to PictureBox1.Tag.
        ' LimpiarDatabinds runs before and after, so each call starts unbound and the copied
        ' values stay in the controls without tracking DsMover.
        LimpiarDatabinds()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = SentEnvioFlyer.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHADESDE"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAHASTA"))
        ' ISNULL turns a missing subject into an empty string, and that value is later passed as
        ' the subject of every message.
        asunto = sentFuncion.ExecuteScalar("SELECT ISNULL(RTRIM(LTRIM(ASUNTOCORREO)),'') FROM IMAGENFLYER WHERE CODIMAGEN = " & parametro_busqueda & " ")
        Try
            PictureBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.IMAGEN"))
            If PictureBox1.Image IsNot Nothing Then
                PictureBox1.Image.Dispose() ' Liberar memoria de imagen previa
            End If
            ' The Tag must hold a byte array. A null IMAGEN column makes DirectCast throw, and the
            ' Catch then leaves no picture, which btnEnviar_Click later rejects.
            datos = DirectCast(PictureBox1.Tag, Byte())
            MemoryFile = New MemoryStream(datos)
            PictureBox1.Image = Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Same filter and search pattern as the seller box. The chosen CODPROVEEDOR goes to the
        ' Tag, where BuscarProductos reads it, and Enter moves on to the image box.
        If InStr(StringCadena, Chr(Asc(e.KeyChar)), CompareMethod.Text) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox6.Focus()
            End If
            If Tecla = 42 Then
                ' CODUSUARIO 1- CODEMPRESA 2 CODPROVEEDOR 4
                MdBuscador.Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox12.Tag = MdBuscador.Campo_clave_tablas
                    TextBox12.Text = MdBuscador.Campo_numero_tablas
                    Label38.Text = MdBuscador.Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
    End Sub


    Private Sub btnEnviar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnviar.Click
        ' Taken once, so every date check below uses the same instant.
        Dim pnormal As Date = Date.Now
        ' Seller mode and all-customers mode are exclusive: exactly one of a non-empty TextBox1 or
        ' a ticked CheckBox1 is required.
        If TextBox1.Text = "" AndAlso Not CheckBox1.Checked Then
            Mensaje("Debe ingresar un VENDEDOR para el envío de correo!!")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox1.Text <> "" AndAlso CheckBox1.Checked Then
            Mensaje("Debe elegir solo una opción: Enviar a todos o por VENDEDOR.")
            ' On a conflict the check box is cleared and the seller is kept.
            CheckBox1.Checked = False
            TextBox1.Focus()
            Exit Sub
        End If

        Dim fechaDesde As Date
        Dim fechaHasta As Date

        ' Both dates are parsed from the text copied in by AsignarDataBindsBuscar and can be
        ' edited by hand before sending.
        If Not Date.TryParse(TextBox2.Text, fechaDesde) Then
            Mensaje("La fecha de inicio de validez no es válida.")
            TextBox2.Focus()
            Exit Sub
        End If

        If Not Date.TryParse(TextBox5.Text, fechaHasta) Then
            Mensaje("La fecha de fin de validez no es válida.")
            TextBox5.Focus()
            Exit Sub
        End If

        ' Both ends are inclusive, and the comparison includes the time of day. A FECHAHASTA that
        ' parses to midnight counts as valid for the whole of that date.
        If pnormal < fechaDesde OrElse (pnormal > fechaHasta AndAlso (fechaHasta.TimeOfDay <> TimeSpan.Zero OrElse pnormal.Date > fechaHasta)) Then
            Mensaje("El flyer no está dentro del rango de validez (" & fechaDesde.ToShortDateString() & " al " & fechaHasta.ToShortDateString() & "). No se enviará el correo.")
            Exit Sub
        End If

        ' The image is checked only after the seller and date checks have passed.
        If PictureBox1.Image IsNot Nothing Then
            Dim respuesta As New frmMensaje
            If CheckBox1.Checked Then
                respuesta.lblMensaje.Text = "¿Desea enviar el correo a todos los clientes?"
            Else
                respuesta.lblMensaje.Text = "El correo será enviado a todos los clientes asociados al Vendedor " & Label2.Text.Trim & ""
            End If
            respuesta.ShowDialog()

            ' Only a Yes answer from the confirmation form sends anything; any other result just
            ' disposes it.
            If respuesta.DialogResult = DialogResult.Yes Then
                ' EnvioCorreoDesdeDB awaits nothing, so it runs to the end on the UI thread
                ' before returning. respuesta is disposed only after the whole send.
                EnvioCorreoDesdeDB(PictureBox1, asunto)
            End If

            respuesta.Dispose()
        Else
            Mensaje("Debe seleccionar un flyer para enviar.")
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Any failure not caught inside ends in the outer Catch, which shows a message. The log is
    ''' written only when the loop over addresses finishes.
    ''' </summary>
    Public Async Sub EnvioCorreoDesdeDB(ByVal pic As PictureBox, ByVal asu As String)
        Try
            ' Returns before any configuration is read or file written when there is no picture.
            If pic.Image Is Nothing Then
                Mensaje("No hay ninguna imagen cargada en el PictureBox.")
                Return
            End If

            ' Configuración de correo
            Dim configcorreo As New Emailer.ConfiguracionCorreo()
            Try
                ' Uses the first row of the promotions mail configuration. A missing row or a
                ' column that cannot be converted throws here and is reported by the inner Catch
                ' before anything is sent.
                Dim rowconfmail As DataRow = New SentConfiguracion.Configuracion().DsRecuperarConfiguracionMailPROMOCIONES.Rows(0)
                With configcorreo
                    .BCC = rowconfmail("BCC")
                    .CC = rowconfmail("CC")
                    .CorreoDeEnvio = rowconfmail("CorreoDeEnvio")
                    .CredencialMail = rowconfmail("CREDENCIALMAIL")
                    .CredencialPassword = rowconfmail("CREDENCIALPASSW")
                    .puerto = rowconfmail("PUERTO")
                    .host = rowconfmail("HOST")
                End With
            Catch ex As Exception
                Mensaje("Error al obtener configuración de correo: " & ex.Message)
                Exit Sub
            End Try

            ' Guardar imagen temporal
            Dim ruta As String = Path.Combine(Path.GetTempPath(), "FlyerPromocion.jpg")
            Try
                pic.Image.Save(ruta, System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                Mensaje("Error al guardar imagen temporal: " & ex.Message)
                Exit Sub
            End Try

            ' Log
            Dim rutaArchivo As String = Path.Combine(Application.StartupPath, "EnvioFlyerLog.txt")
            Dim sb As New StringBuilder()
            sb.AppendLine("=== LOG DE ENVÍO DE FLYERS ===")
            sb.AppendLine("Fecha: " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
            sb.AppendLine("---------------------------------------------------")

            ' Obtener correos
            Dim dt1 As List(Of String) = GetCorreosDirec()

            If dt1.Count = 0 Then
                Mensaje("No hay correos válidos para enviar.")
                Exit Sub
            End If

            Dim enviados As Integer = 0
            Dim noEnviados As Integer = 0

            ' Sends one message per address, one after another. A failure on one address is
            ' counted and logged, and the loop moves on to the next.
            For Each email As String In dt1
                Try
                    Dim correo As New Emailer.Correo()
                    correo.Destinatario = email
                    correo.Asunto = asu
                    correo.Body = vbCrLf
                    correo.Adjuntos = New String() {ruta}
                    ' These guards give each new message empty CC, BCC and attachment arrays where
                    ' the class leaves them unset; the configured CC and BCC travel separately in
                    ' configcorreo.
                    If correo.CC Is Nothing Then correo.CC = New String() {}
                    If correo.BCC Is Nothing Then correo.BCC = New String() {}
                    If correo.Adjuntos Is Nothing Then correo.Adjuntos = New String() {}

                    Try
                        Dim errormail As String = ""
                        correo.Enviarcorreo(configcorreo, errormail, True)

                        ' Success is decided only by the text Enviarcorreo puts in errormail.
                        ' String.Contains is ordinal and case-sensitive, so it is not affected by
                        ' Option Compare Text, and any other text counts as a failure.
                        If errormail.Contains("Correo Enviado") Then
                            enviados += 1
                            sb.AppendLine("[OK] " & email & " -> Enviado correctamente." & errormail)
                        Else
                            noEnviados += 1
                            sb.AppendLine("[ERROR] " & email & " -> Falló envío. Detalle interno: " & errormail)
                        End If

                    Catch ex As Exception
                        noEnviados += 1
                        sb.AppendLine("[EXCEPCIÓN] " & email & " -> " & ex.Message & vbCrLf & ex.StackTrace)
                    End Try
                Catch ex As Exception
                    noEnviados += 1
                    sb.AppendLine("[EXCEPCIÓN] " & email & " -> " & ex.Message)
                End Try
            Next

            sb.AppendLine("---------------------------------------------------")
            sb.AppendLine($"Envío finalizado: {enviados} enviados, {noEnviados} con error.")
            File.WriteAllText(rutaArchivo, sb.ToString(), Encoding.UTF8)
            ' The final counts match the last line of the log: sent plus with-error equals the
            ' number of addresses.
            MsgBox("Envío finalizado: " & enviados & " enviados, " & noEnviados & " con error.")
        Catch ex As Exception
            Mensaje("Error en el envío de correo: " & ex.Message)
        End Try



    End Sub
End Class
End Namespace
