' A Windows Forms screen for keeping "Motivo" records of the company in Principal.EmpCodigo:
' browse, search, insert, modify and delete, each with a related code picked from a combo box. On
' load it styles the controls, sets captions, reads window state and gradient colors from
' ElriVo.xml, and loads the list of keys into ds. Navigation moves the BindingContext position
' over ds, and AsignarDataBinds then reads the key at that position, fetches the detail row into
' DsMover and copies it into the text boxes. CargarDatos is the shared flag that makes the next
' VerificarDatos reload ds after any change. Grabar picks insert or update from the caption of
' cmdGrabar, which Modificar changes, and closing the form writes the window state and colors back
' to the XML file.
Option Compare Text
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.IO.IsolatedStorage
Imports System.IO.IsolatedStorage.IsolatedStorageFile

Imports Funcion
Imports sentAutorizacionPresupuesto
Imports BD
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D

Namespace stock
Partial Public Class Motivo
    ''' <summary>
    ''' Every read and write of Motivo rows in this form goes through this object.
    ''' </summary>
    Private sentMarca As New SentMarca.Marca
    Private sentFuncion As New Funcion.Funcion
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads ds from the database. Save, cancel, delete
    ''' and search set it back to True.
    ''' </summary>
    Private CargarDatos As Boolean = True

    ''' <summary>
    ''' The list of keys used for navigation. Its "Table" holds CODMOTIVO, and BindingContext(ds,
    ''' "Table").Position is the current record.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the detail row for the key on screen. It is replaced each time a record is shown.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' These are assigned only in ColorChanged and are written to the MARCAColor1/MARCAColor2
    ''' entries on close.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw the gradient with the new color.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' The names are kept so they can be written on close. Color.Name gives "SteelBlue" for a
        ' named color but a hex ARGB string for any other color, which Color.FromName does not
        ' recognise, so AColor reads that hex value on load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two picker colors. Any exception
    ''' is swallowed, so the background stays unpainted instead of failing the paint. An example is
    ''' an empty client rectangle, which the brush constructor rejects.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradientBrush As Brush
        Try
            gradientBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' gradientBrush is still Nothing if the constructor threw, so it is checked before
            ' Dispose.
            If gradientBrush IsNot Nothing Then gradientBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over the whole client area, so it has to be redrawn at the new
    ''' size.
    ''' </summary>
    Private Sub MARCA_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. The file and its configuration/Usuario
    ''' element must exist, because XmlDocument.Load throws on a missing file.
    ''' </summary>
    Public Sub Configuraciones()
        ' The path comes from the executing assembly, so the XML file is found beside the binary
        ' whatever the current directory is.
        Dim appAssembly As Assembly = [Assembly].GetExecutingAssembly()
        Dim path As String = appAssembly.Location
        Dim FullDir As String = path
        FullDir = System.IO.Path.GetDirectoryName(path)

        Dim fi As New FileInfo(FullDir + "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(fi.FullName)
        ' If configuration or Usuario is missing, the indexer yields Nothing and the For Each
        ' throws.
        For Each xNode As XmlNode In xDoc("configuration")("Usuario")
            If (xNode.Name = "add") Then
                ' Option Compare Text makes these comparisons ignore case, so "Marca" also matches
                ' the "MARCA" key that the closing handler writes.
                If xNode.Attributes.GetNamedItem("key").Value = "Marca" Then
                    ' "1" means maximized. Any other value, including "0", gives a normal window.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "MARCAColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "MARCAColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the file, rewrites the window-state and color entries, then saves. Only existing add
    ''' elements are changed; missing keys are not created.
    ''' </summary>
    Private Sub MARCA_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim appAssembly As Assembly = [Assembly].GetExecutingAssembly()
        Dim path As String = appAssembly.Location
        Dim FullDir As String = path
        FullDir = System.IO.Path.GetDirectoryName(path)

        Dim fi As New FileInfo(FullDir + "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(fi.FullName)
        For Each xNode As XmlNode In xDoc("configuration")("Usuario")
            If (xNode.Name = "add") Then
                ' Writes "1" or "0", the format Configuraciones reads.
                If xNode.Attributes.GetNamedItem("key").Value = "MARCA" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "MARCAColor1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = "MARCAColor2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xDoc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Visits only the direct children of elControl, without recursion. Every child gets the Escape
    ''' handler. Styling matches the exact runtime class name, so a subclass is styled only if its
    ''' name is listed, as TxtConta is. Each size is the setting plus 0.25; for example, a TAMANO1
    ''' of 8 gives 8.25 pt for text boxes, radio buttons and check boxes.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim func As New Funcion.Funcion
        Dim Tamaño1 As Single = Principal.TAMANO1 + 0.25
        Dim Tamaño2 As Single = Principal.TAMANO2 + 0.25
        Dim Tamaño3 As Single = Principal.TAMANO3 + 0.25
        Dim Tamaño4 As Single = Principal.TAMANO4 + 0.25

        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamaño1, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                ' Builds the color from the red, green and blue parts that func returns for the
                ' stored setting.
                ctl.ForeColor = Color.FromArgb(func.ColorRed(Principal.CONCOLOR1), func.ColorGreen(Principal.CONCOLOR1), func.ColorBlue(Principal.CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamaño2, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                ctl.ForeColor = Color.FromArgb(func.ColorRed(Principal.CONCOLOR2), func.ColorGreen(Principal.CONCOLOR2), func.ColorBlue(Principal.CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamaño1, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                ctl.ForeColor = Color.FromArgb(func.ColorRed(Principal.CONCOLOR4), func.ColorGreen(Principal.CONCOLOR4), func.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamaño3, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                ctl.ForeColor = Color.FromArgb(func.ColorRed(Principal.CONCOLOR3), func.ColorGreen(Principal.CONCOLOR3), func.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape's character code is 27, which equals Keys.Escape, so comparing Asc with the Keys
        ' value works.
        Select Case Asc(e.KeyChar)
            Case Keys.Escape   'Cuando se presiona la tecla Escape
                Me.Close()     'se sale
        End Select
    End Sub

    ''' <summary>
    ''' Browse mode: Grabar and Cancelar are off and everything else is on. DeshabilitarBotones is
    ''' the exact inverse, used while editing.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False

        cmdEliminar.Enabled = True

        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True

        cmdEliminar.Enabled = False

        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' "0" (after trimming) means "no message". This lets results such as the one from
    ''' crear_validated_codigo be passed straight in without showing a popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar.Trim <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads only when flagged, so repeated navigation reuses the same ds and keeps its position.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = Me.sentMarca.DsRecorrerCodigoM(Principal.EmpCodigo)
            ' The reloaded set gets a fresh position of 0, so this shows its first record.
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
    End Sub
    Public Sub Texto()
        Me.Text = "Motivo"
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        ' TextBox1 holds the hidden internal key (CODMOTIVO). The user works with the number in
        ' TextBox2.
        Me.TextBox1.Visible = False

        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"

        Me.cmdEliminar.Text = "&Eliminar"

        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"
        ' The combo box gets its data source here, before VerificarDatos tries to select a value
        ' from the first record.
        CargarComboboxSet()
    End Sub
    Sub CargarComboboxSet()
        cbxMotivoSET.DataBindings.Clear()
        ' The Codigo values of this list are what the record stores as CODMOTIVOEMISION and what
        ' Grabar sends as SelectedValue.
        cbxMotivoSET.DataSource = FacturacionElectronica.Configuracion.dSource.GetMotivos(5)
        cbxMotivoSET.DisplayMember = "Nombre"
        cbxMotivoSET.ValueMember = "Codigo"
    End Sub
    ''' <summary>
    ''' The order matters: Texto fills the combo box before VerificarDatos binds the first record,
    ''' and HabilitarBotones sets browse mode before the data is shown.
    ''' </summary>
    Private Sub MOTIVO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' The caption of cmdGrabar stays "&amp;Grabar" here, which is what makes Grabar insert.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()

            Limpiar()
            Me.TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The number is locked and the caption change tells Grabar to update. The update is keyed by
    ''' the hidden TextBox1, not by the number.
    ''' </summary>
    Public Sub Modificar()
        Try
            Me.TextBox2.ReadOnly = True
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            Me.TextBox2.Focus()
        Catch
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Both fields must be non-blank after trimming. The two caption checks are exclusive because
    ''' the insert branch does not change the caption before the second check.
    ''' </summary>
    Public Sub Grabar()
        If Me.TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar un Código")
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If Me.TextBox3.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            Me.TextBox3.Focus()
            Exit Sub
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then
            If Me.sentMarca.InsertarMotivo(TextBox2.Text, TextBox3.Text, Principal.UsuCodigo, Principal.EmpCodigo, Me.cbxMotivoSET.SelectedValue) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' After a failed insert the fields are cleared and the typed data is lost.
                Limpiar()
            End If
        End If
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            ' Val turns an empty or non-numeric key into 0.
            If Me.sentMarca.ModificarMotivo(Val(TextBox1.Text), TextBox3.Text, Principal.UsuCodigo, Principal.EmpCodigo, Me.cbxMotivoSET.SelectedValue) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        Me.TextBox2.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Forces the VerificarDatos below, and the next navigation, to reload the list.
        CargarDatos = True
        ' After a modify, only the caption is restored and the edited values stay on screen. After
        ' an insert, the list is reloaded and moved to its last row; for example, with 12 rows it
        ' moves to position 11.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If

    End Sub

    ''' <summary>
    ''' Ends editing without saving, mirroring the end of Grabar. Cancelling a new record reloads
    ''' the list and shows its first row.
    ''' </summary>
    Public Sub Cancelar()
        Me.TextBox2.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Val("") is 0, so nothing happens when no record is loaded. Deletion needs a Yes from the
    ''' confirmation dialog.
    ''' </summary>
    Public Sub Eliminar()
        If Val(TextBox1.Text) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Esta seguro de eliminar el Motivo " & TextBox3.Text & "?"
            msg.ShowDialog()
            If msg.DialogResult = DialogResult.Yes Then
                If Me.sentMarca.EliminarMotivo(TextBox1.Text) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' CurrencyManager clamps Position to the range 0..Count-1. So Anterior on the first row stays
    ''' at 0, and Siguiente on the last row stays there.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Campo_clave_tablas is the key the search returns, and 0 means nothing was chosen. ds is only
    ''' flagged for reload, not moved. After a search, the next navigation reloads the list at
    ''' position 0, so Siguiente goes to the second row, not to the row after the found record.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("MOTIVO", "DESMOTIVO", "CODMOTIVO", "NUMMOTIVO", "Motivo", "", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Binding TextBox1 to ds is used only to read the key at the current position. That key
    ''' fetches the detail row, whose binding fills the other boxes. All bindings are then removed,
    ''' so the boxes keep plain text and edits never write back into either dataset.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODMOTIVO"))
        ' The previous detail set is released before it is replaced.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentMarca.DsRecorrerDescripcionM(Val(Me.TextBox1.Text), Principal.EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMOTIVO"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMOTIVO"))
        ' If no detail row is found, the combo box keeps its previous selection.
        If DsMover.Tables(0).Rows.Count > 0 Then
            ' A CODMOTIVOEMISION of 0 means no related code. SelectedIndex -1 then leaves the
            ' combo box blank.
            If DsMover.Tables(0).Rows(0)("CODMOTIVOEMISION") <> 0 Then
                Me.cbxMotivoSET.SelectedValue = DsMover.Tables(0).Rows(0)("CODMOTIVOEMISION")
            Else
                Me.cbxMotivoSET.SelectedValue = 0
                Me.cbxMotivoSET.SelectedIndex = -1
            End If
        End If

        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the key is passed in and TextBox1 is left to the caller.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentMarca.DsRecorrerDescripcionM(parametro_busqueda, Principal.EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMOTIVO"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMOTIVO"))
        If DsMover.Tables(0).Rows.Count > 0 Then
            If DsMover.Tables(0).Rows(0)("CODMOTIVOEMISION") <> 0 Then
                Me.cbxMotivoSET.SelectedValue = DsMover.Tables(0).Rows(0)("CODMOTIVOEMISION")
            Else
                Me.cbxMotivoSET.SelectedValue = 0
                Me.cbxMotivoSET.SelectedIndex = -1
            End If
        End If

        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Any key whose character is not in this list is swallowed by setting Handled. For
        ' example, "-" is dropped. Backspace, Enter (vbCr) and space are listed so they keep
        ' working.
        Dim permitidos As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                ' Enter on an empty number shows a message and keeps the focus. Otherwise it moves
                ' to the description.
                If TextBox2.Text = "" Then
                    Mensaje("Debe Insertar Codigo de Motivo")
                    TextBox2.Focus()
                Else
                    Me.TextBox3.Focus()
                End If
        End Select
        If InStr(permitidos, Chr(Asc(e.KeyChar)), CompareMethod.Text) = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim permitidos As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                ' Enter from the description goes to Grabar while editing, or to Nuevo when
                ' browsing.
                If Me.cmdGrabar.Enabled = True Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If
        End Select
        If InStr(permitidos, Chr(Asc(e.KeyChar)), CompareMethod.Text) = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' With only two fields, Up and Down both move to the other box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' While editing (Grabar enabled), the check of the typed number is left to
    ''' crear_validated_codigo, and its result is shown unless it is "0". When browsing,
    ''' Validar_Tabla turns the typed number into the internal key, where 0 means not found, and a
    ''' found key shows that record.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim exec As String
            exec = sentFuncion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox3, "CODMOTIVO", "MOTIVO", "NUMMOTIVO", Principal.EmpCodigo)
            Mensaje(exec)
        Else
            If Me.TextBox2.Text.Trim.Length > 0 Then
                Me.TextBox1.Text = sentFuncion.Validar_Tabla("CODMOTIVO", "MOTIVO", "NUMMOTIVO", TextBox2.Text, Principal.EmpCodigo, True)
                If Me.TextBox1.Text <> 0 Then
                    AsignarDataBindsBuscar(Me.TextBox1.Text)
                Else
                    Mensaje("Codigo de Motivo no existe...")
                    Me.TextBox2.Focus()
                    ' Selecting the typed text lets the next keystroke replace it.
                    Me.TextBox2.SelectionStart = 0
                    Me.TextBox2.SelectionLength = Me.TextBox2.Text.Trim.Length
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The report is started from here and does not depend on the record on screen.
    ''' </summary>
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformePlanModelo()
    End Sub
End Class
End Namespace
