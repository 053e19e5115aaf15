' Windows Forms screen for keeping the current company's POS records: a code, a description, a
' branch, a card network and four more text fields, saved and deleted through a
' SentFeriados.Feriados instance. The form switches between a browse mode and an edit mode by
' toggling its buttons, and the caption of cmdGrabar tells a save whether to insert or to modify.
' Browsing moves a position over dtCodigo, a table of record keys. For the current key it loads
' dtDescripcion and copies its columns into the controls through short-lived data bindings. The
' CargarDatos flag makes the key list reload lazily after a save, cancel or delete, and ElriVo.xml
' beside the executable keeps the window state and the two gradient colours between sessions.
Namespace Stock
Partial Public Class POS
    ''' <summary>
    ''' Data access object behind every load, insert, modify and delete on this form.
    ''' </summary>
    Dim SentFeriados As New SentFeriados.Feriados
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads dtCodigo. It starts True so the first
    ''' navigation after load fetches the list, and save, cancel and delete set it again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Key list that the navigation buttons move through; its CODIGO column feeds TextBox1.Tag.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail rows for the single record whose key is in TextBox1.Tag; it is replaced on every
    ''' navigation or search.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Colour names written to ElriVo.xml on closing; they are only assigned when one of the colour
    ''' controls raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Repaints at once so the gradient shows the new colour, then keeps both names for _Closing to
    ''' save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Try
            ' ForwardDiagonal runs the gradient from the top-left corner to the bottom-right over
            ' the whole client area.
            Using gradient As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gradient, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is stretched over the client rectangle, so any size change needs a full
        ' repaint rather than just the newly exposed part.
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The form Name ("POS") keys the
    ''' window state, where "1" means maximised, and Name plus "Color1"/"Color2" key the colour
    ''' names. The file and its configuration/Usuario element must exist, since no handler surrounds
    ''' this call in _Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path As String = assem.Location
        Dim path2 As String = path
        path2 = System.IO.Path.GetDirectoryName(path)

        Dim MyFile As New System.IO.FileInfo(path2 + "\ElriVo.xml")
        Dim objXML As New System.Xml.XmlDocument
        'Obtenemos la ruta donde se encuentra el archivo de configuraciones
        objXML.Load(MyFile.FullName)

        ' Only add elements under configuration/Usuario are read; a key that is missing leaves the
        ' designer's window state or colour unchanged.
        For Each itm As Xml.XmlNode In objXML("configuration")("Usuario")
            If itm.Name = "add" Then
                If itm.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If itm.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If itm.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(CStr(itm.Attributes.GetNamedItem("value").Value))
                End If
                If itm.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(CStr(itm.Attributes.GetNamedItem("value").Value))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the value of each add element whose key matches, then
    ''' saves the file. Keys that are not already present are never created, so the file must hold
    ''' them in advance for the settings to persist.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path As String = assem.Location
        Dim path2 As String = path
        path2 = System.IO.Path.GetDirectoryName(path)

        Dim MyFile As New System.IO.FileInfo(path2 + "\ElriVo.xml")
        Dim objXML As New System.Xml.XmlDocument
        'Obtenemos la ruta donde se encuentra el archivo de configuraciones
        objXML.Load(MyFile.FullName)
        For Each itm As Xml.XmlNode In objXML("configuration")("Usuario")
            If itm.Name = "add" Then
                If itm.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stored as "1" for maximised and "0" otherwise, the same encoding that
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        itm.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        itm.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If itm.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    itm.Attributes.GetNamedItem("value").Value = Color1
                End If
                If itm.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    itm.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites ElriVo.xml in place with the updated values.
        objXML.Save(MyFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape and closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, report and the card-configuration button are enabled, and
    ''' Grabar and Cancelar are disabled. cmdAgregarConfigTarjeta_Click reads cmdGrabar.Enabled as
    ''' its mode test.
    ''' </summary>
    Private Sub HabilitarBotones()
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
        cmdAgregarConfigTarjeta.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode, the exact opposite of HabilitarBotones, so the user can only save or cancel while
    ''' a record is being typed.
    ''' </summary>
    Private Sub DeshabilitarBotones()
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
        cmdAgregarConfigTarjeta.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the key list only when flagged. The new table is a different object, so its
    ''' BindingContext entry starts again at position 0, which is why callers set the position after
    ''' this call.
    ''' </summary>
    Private Sub VerificarDatos()

        If CargarDatos = True Then
            ' Needs dtCodigo to exist already; Texto creates it, so _Load must run Texto before
            ' the first call.
            dtCodigo.Rows.Clear()
            dtCodigo = SentFeriados.DsRecorrerCodigoPOS(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to an empty record. A Tag of 0 on TextBox1 is the marker that Eliminar
    ''' checks for "no record loaded", and Infonet (RadioButton2) is the default network.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label4.Text = ""
        RadioButton1.Checked = False
        RadioButton2.Checked = True
        cmdAgregarConfigTarjeta.Visible = True
        TextBox1.SendToBack()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Besides captions and tooltips, this creates the two tables and hooks Escape, so it has to
    ''' run before anything that touches dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Sucursal"
        GroupBox1.Text = "Red"
        RadioButton1.Text = "Dinelco"
        RadioButton2.Text = "Infonet"
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        cmdAgregarConfigTarjeta.Text = "&Agregar en Configuracion de Tarjetas"
        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        Tool1.SetToolTip(cmdAgregarConfigTarjeta, "Se ubica en la pantalla Configurar Proceso Tarjetas")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: the tables are created in Texto, saved settings are applied in
    ''' Configuraciones, then the form enters browse mode and VerificarDatos loads the key list
    ''' while CargarDatos is still True.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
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

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InfPOS()
    End Sub

    ''' <summary>
    ''' Enters edit mode on a cleared form. cmdGrabar keeps its "&amp;Grabar" caption, so Grabar
    ''' will insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' The caption change is the only thing that separates modify from insert in Grabar and
    ''' Cancelar; the fields keep the record shown.
    ''' </summary>
    Private Sub Modificar()
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Checks code, description and branch, then maps the network button to a number: Dinelco is 1,
    ''' Infonet 2 and RadioButton3 is 3. It then inserts or modifies depending on the cmdGrabar
    ''' caption. On failure it stays in edit mode so the user can correct and retry.
    ''' </summary>
    Private Sub Grabar()
        Dim Dato As Long
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Código")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox4.Focus()
            Exit Sub
        End If
        ' RadioButton3 has no caption set here, but it is counted as a valid choice and saved as
        ' network 3.
        If RadioButton1.Checked = False And RadioButton2.Checked = False And RadioButton3.Checked = False Then
            Mensaje("No se marcó la red de la tarjeta. Seleccionar Dinelco o Infonet")
            RadioButton1.Focus()
            Exit Sub
        Else
            If RadioButton1.Checked Then
                Dato = 1
            Else
                If RadioButton2.Checked Then
                    Dato = 2
                Else
                    If RadioButton3.Checked Then
                        Dato = 3
                    End If
                End If
            End If

            If cmdGrabar.Text = "&Grabar" Then
                ' The branch is sent as TextBox4.Tag, the key set by the '*' lookup or by binding,
                ' not the number typed in TextBox4.Text.
                If SentFeriados.InsertarPOS(TextBox2.Text, TextBox3.Text, Dato, UsuCodigo, EmpCodigo, TextBox4.Tag, TextBox5.Text, TextBox6.Text, TextBox7.Text, TextBox8.Text) = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else
                ' TextBox1.Tag carries the key of the record that was loaded before Modificar was
                ' pressed.
                If SentFeriados.ModificarPOS(TextBox1.Tag, TextBox2.Text, TextBox3.Text, Dato, UsuCodigo, EmpCodigo, TextBox4.Tag, TextBox5.Text, TextBox6.Text, TextBox7.Text, TextBox8.Text) = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Forces the next VerificarDatos to reload the key list so the saved change is
            ' visible.
            CargarDatos = True
            ' After a modify, only the caption is restored and the fields keep what was saved.
            ' After an insert, the list is reloaded and shown at its last row; for example, with 5
            ' keys the position becomes 4.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
                Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode. A cancelled modify keeps the edited text on screen, while a cancelled
    ''' insert clears the form and reloads the key list.
    ''' </summary>
    Private Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        Dim res As DialogResult

        ' A Tag of 0 (set by Limpiar) means no record is loaded, so nothing is deleted and no
        ' question is asked.
        If Val(TextBox1.Tag) = 0 Then
            Exit Sub
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            frm.ShowDialog()
            res = frm.DialogResult
            frm.Dispose()

            ' Only a Yes result from the frmMensaje dialog deletes; any other result leaves the
            ' record untouched.
            If res = Windows.Forms.DialogResult.Yes Then
                If SentFeriados.EliminarPOS(Val(TextBox1.Tag), TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method first reloads the key list if flagged, then moves the shared position
    ''' of dtCodigo and rebinds the current key. The currency manager keeps the position between 0
    ''' and Count - 1, so pressing Anterior on the first row or Siguiente on the last row stays put.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        ' The chosen key comes back in Campo_clave_tablas; 0 means nothing was picked and the form
        ' is left as it was.
        Buscar_Tabla("POS", "DESPOS", "CODPOS", "NUMPOS", "Buscar POS", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
        If Campo_clave_tablas = 0 Then Return
        TextBox1.Tag = Campo_clave_tablas
        ' Loads the detail directly by key without moving the dtCodigo position, so the next
        ' Anterior or Siguiente moves from the row that was shown before the search.
        AsignarDataBindsBuscar(Campo_clave_tablas)
    End Sub

    ''' <summary>
    ''' Covers every control that AsignarDataBinds binds, so the two stay in step. RadioButton3 is
    ''' never bound and is not listed.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label4.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        RadioButton2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binds TextBox1.Tag to the current dtCodigo row to get its key, then fetches that key's
    ''' detail into dtDescripcion and binds each field to it. The bindings are cleared again at the
    ''' end, so the controls keep the values they were given but typing in them does not write back
    ''' into either table.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtCodigo, "CODIGO"))
        dtDescripcion.Rows.Clear()
        ' The Tag must already hold the current key, so the TextBox1 binding above has to come
        ' first; Val turns an empty or missing key into 0.
        dtDescripcion = SentFeriados.DsRecorrerDescripcionPOS(Val(TextBox1.Tag))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPOS"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPOS"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COMMERCECODE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "LOCALCODE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "URL_TRANSACCION"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TERMINALID_DINELCO"))
        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODRED"))
        ' CODRED selects the network: 1 checks Dinelco, 3 checks RadioButton3, and any other
        ' value, including 0, falls back to Infonet.
        If RadioButton1.Tag <> 0 Then
            If RadioButton1.Tag = 1 Then
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            Else
                If RadioButton1.Tag = 3 Then
                    RadioButton1.Checked = False
                    RadioButton3.Checked = True
                Else
                    RadioButton1.Checked = False
                    RadioButton2.Checked = True
                End If
            End If
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but it takes the key from the search result instead of the
    ''' dtCodigo position. TextBox1.Tag is set by Buscar before this call.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)

        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = SentFeriados.DsRecorrerDescripcionPOS(parametro)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMPOS"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESPOS"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COMMERCECODE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "LOCALCODE"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "URL_TRANSACCION"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TERMINALID_DINELCO"))
        RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODRED"))
        If RadioButton1.Tag <> 0 Then
            If RadioButton1.Tag = 1 Then
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            Else
                If RadioButton1.Tag = 3 Then
                    RadioButton1.Checked = False
                    RadioButton3.Checked = True
                Else
                    RadioButton1.Checked = False
                    RadioButton2.Checked = True
                End If
            End If
        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        End If
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Opens the POS report in a separate maximised viewer, filled from informe.infPOS. The viewer
    ''' is shown without being modal, so this form stays usable.
    ''' </summary>
    Private Sub InfPOS()
        Ver = New VerInformes
        reporte = New Reportes.InfPOS
        reporte.SetDataSource(informe.infPOS)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Arrow keys move around the fields in a ring: Down goes 2, 3, 4, 5, 6, 8, 7 and back to 2,
    ''' and Up goes the reverse way. Marking the key handled stops the text box from acting on it as
    ''' well.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Only characters found in StringCadena get through. Enter moves on to the description field,
    ''' and any other character is swallowed by marking the event handled.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Letters including ñ and accented vowels, digits, a few symbols, backspace, Enter, space
        ' and '*' are allowed; every other character is dropped.
        Dim permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *" 'Chr(8) = backspase
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then Me.TextBox5.Focus()

        'sucursales
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "TIPO = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = "0" Then
                TextBox4.Tag = Val(Campo_clave_tablas)
                TextBox4.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works only in browse mode, while Grabar is disabled. It refuses a POS that already has a row
    ''' in PROCESOTARJETASCONFIG, and otherwise opens ConfigurarProcesoTarjetas modally, pre-filled
    ''' with this POS's key, code and description.
    ''' </summary>
    Private Sub cmdAgregarConfigTarjeta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAgregarConfigTarjeta.Click
        Dim ConfigTarjetas As ConfigurarProcesoTarjetas
        Dim dato As Long

        If Not cmdGrabar.Enabled Then
            ' A result greater than 0 is taken to mean the current key already appears in the
            ' configuration table for this company.
            dato = funcion.Validar_Tabla("ISNULL(CODPOS,0)", "PROCESOTARJETASCONFIG", "CODPOS", TextBox1.Tag, EmpCodigo)
            If dato > 0 Then
                Mensaje("Este POS ya está configurado. Favor verificar!!!")
                cmdAgregarConfigTarjeta.Focus()
                Exit Sub
            End If
            Mensaje("Ingresará este Código POS en Configurar Proceso Tarjetas")
            ConfigTarjetas = New ConfigurarProcesoTarjetas(TextBox1.Tag, TextBox2.Text, TextBox3.Text)
            ConfigTarjetas.TextBox8.Tag = TextBox1.Tag
            ConfigTarjetas.TextBox8.Text = TextBox2.Text
            ConfigTarjetas.Label12.Text = TextBox3.Text
            ConfigTarjetas.TextBox3.Focus()
            ConfigTarjetas.ShowDialog()
            ConfigTarjetas.Dispose()
            Me.Enabled = True
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Whatever text the shared validation returns for the typed branch is shown to the user
        ' through Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox4, Label4, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same character filter as TextBox4 without the lookup; Enter moves on to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *" 'Chr(8) = backspase
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then Me.TextBox6.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *" 'Chr(8) = backspase
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' The Enter order skips TextBox7 here and goes 6, 8, 7, then to the Grabar button,
        ' matching the arrow-key ring.
        If KeyAscii = 13 Then Me.TextBox8.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *" 'Chr(8) = backspase
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' Enter in this last field moves focus to Grabar, so a record can be typed and saved from
        ' the keyboard alone.
        If KeyAscii = 13 Then Me.cmdGrabar.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & vbCr & " *" 'Chr(8) = backspase
        If InStr(permitidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then Me.TextBox7.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
