' Lets the user browse, create, change, delete and search records that have a code and a
' description, through calls on a SentPais.Pais object, on a form painted with a two-color
' gradient. On load, captions and tooltips are set, window state and gradient colors are read from
' ElriVo.xml, and the record keys are fetched into dtCodigo. Navigation moves a BindingContext
' position over that table, and AsignarDataBinds turns the key at that position into the text box
' contents. The CargarDatos flag holds back a requery until the next navigation after a save,
' cancel or delete. Whether Grabar inserts or updates depends on the caption of cmdGrabar, which
' Modificar changes and Grabar or Cancelar restore; on closing, window state and colors go back
' into the XML file.
Namespace Stock
Partial Public Class Medida
    ' Object of Class Pais
    Private ReadOnly SentPais As New SentPais.Pais()
    ''' <summary>
    ''' True means dtCodigo must be requeried on the next VerificarDatos call; it starts True so the
    ''' call made from _Load fills the table the first time.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds the record keys (CODPAIS column) that the navigation buttons step through; its
    ''' BindingContext position decides which record is shown.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Holds the detail of the single record being shown, fetched again each time the position or
    ''' the searched key changes.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Report order passed to informe.infPais: 1 when the user typed 2 on a right click of
    ''' cmdReporte, otherwise 0.
    ''' </summary>
    Private tipo As Integer
    ''' <summary>
    ''' Color names kept only so _Closing can write them back; they are set only when a color picker
    ''' raises ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so OnPaintBackground draws the gradient with the newly picked color.
        Refresh()
        ' Color.Name is stored because Configuraciones restores the colors with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        Dim lgb As Drawing2D.LinearGradientBrush
        Try
            'Creates the gradient brush.
            lgb = New Drawing2D.LinearGradientBrush(MyBase.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' A zero-sized client area, as when the form is minimized, makes the brush constructor
            ' throw; the empty Catch then skips painting instead of failing the paint.
            e.Graphics.FillRectangle(lgb, MyBase.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle, so it is disposed on every paint whether filling
            ' succeeded or not.
            If Not lgb Is Nothing Then
                lgb.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The gradient is sized to the client rectangle, so a resize needs a full repaint or the
        ' old gradient would be stretched or cut.
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' The settings file is ElriVo.xml next to the executing assembly. A missing file, a missing
    ''' configuration/Usuario node, or an add node without key or value makes this throw. Keys that
    ''' are absent leave the designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()
        '*************************************************************************************************************
        '******************************codigo para la lectura del xml*******************************
        Dim asseBase As Reflection.Assembly

        asseBase = Reflection.Assembly.GetExecutingAssembly()
        Dim appPath As String = asseBase.Location
        appPath = System.IO.Path.GetDirectoryName(appPath)
        Dim fXML As System.IO.FileInfo = New System.IO.FileInfo(appPath & "\ElriVo.xml")
        Dim usuarioXML As New Xml.XmlDocument()
        usuarioXML.Load(fXML.FullName)
        For Each miNodo As Xml.XmlNode In usuarioXML("configuration")("Usuario")
            If miNodo.Name = "add" Then
                ' For a form named Medida, key "Medida" sets the window state, "MedidaColor1" the
                ' top-left color and "MedidaColor2" the bottom-right color; each add node is
                ' checked against all three keys.
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only the exact value "1" maximizes; any other value gives a normal window.
                    If miNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(miNodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(miNodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    Private Sub _Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '*********************************************************************************
        '******************codigo para actualizar el estado del formulario en el xml
        Dim asseBase As Reflection.Assembly

        asseBase = Reflection.Assembly.GetExecutingAssembly()
        Dim appPath As String = asseBase.Location
        appPath = System.IO.Path.GetDirectoryName(appPath)
        Dim fXML As System.IO.FileInfo = New System.IO.FileInfo(appPath & "\ElriVo.xml")
        Dim usuarioXML As New Xml.XmlDocument()
        usuarioXML.Load(fXML.FullName)
        ' The file is loaded again at closing, so only keys already present are updated; no new
        ' add nodes are created for missing keys.
        For Each miNodo As Xml.XmlNode In usuarioXML("configuration")("Usuario")
            If miNodo.Name = "add" Then
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Stores "1" for maximized and "0" otherwise, matching the single value
                    ' Configuraciones treats as maximized.
                    If Me.WindowState = FormWindowState.Maximized Then
                        miNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        miNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If miNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    miNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        usuarioXML.Save(fXML.FullName)
        '*********************************************************************************
    End Sub

    Private Sub Salir(sender As Object, e As KeyPressEventArgs)
        Dim x As Short
        x = Asc(e.KeyChar)
        ' Character code 27 is Escape, so pressing Escape closes the form through the usual
        ' Closing path, which saves settings.
        If x = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse state: navigation, search, report and record actions on, save and cancel off; the
    ''' reverse of DeshabilitarBotones.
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
    End Sub

    ''' <summary>
    ''' Edit state: only save and cancel are enabled, so the user cannot move to another record
    ''' while a new or changed record is pending.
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
    End Sub

    Private Sub VerificarDatos()
        If CargarDatos Then
            'Limpiar y Rellenar DataTable dtCodigo
            dtCodigo.Rows.Clear()
            ' The fetched table is a new object, so BindingContext hands out a new position
            ' manager for it that starts at the first row.
            dtCodigo = SentPais.DsRecorrerCodigoMedida(EmpCodigo)
            'Limpiar DataBindings y Asignarlos al DataTable
            AsignarDataBinds()
            'decimos que cargue total y descripcion una vez
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' A Tag of 0 marks that no stored record is loaded; Eliminar checks for it before
        ' deleting.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Texto()
        'Creamos los DataTables
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        ' Setting "&Grabar" here puts Grabar in insert mode at start-up; Grabar compares against
        ' this exact text.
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

        ' Salir is attached here rather than through Handles, so the form's own key presses can
        ' close it with Escape.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Order matters: Texto builds the tables that VerificarDatos fills, and Configuraciones
        ' throws if ElriVo.xml cannot be read, which stops the later steps.
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cmdReporte_Click(sender As Object, e As EventArgs) Handles cmdReporte.Click
        infPais()
    End Sub

    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    Private Sub Modificar()
        ' The code is locked because the update is keyed by TextBox1.Tag, not by the typed code.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        ' The changed caption is the only signal Grabar and Cancelar use to tell an update from an
        ' insert.
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub Grabar()
        If TextBox1.Text.Trim() = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.Trim() = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If

        ' Insert mode when the caption is the start-up text; "&Grabar Mod." set by Modificar
        ' selects the update branch.
        If cmdGrabar.Text = "&Grabar" Then
            If SentPais.InsertarMedida(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' Leaving here on failure keeps the form in edit state with the typed values, so
                ' the user can correct and save again.
                Exit Sub
            End If
        Else
            ' Val turns the key held in Tag into a number; a Tag of 0 from Limpiar would pass 0 as
            ' the key.
            If SentPais.ModificarMedida(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the next VerificarDatos to requery so the saved record appears in the key list.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert the list is reloaded and the last row is shown; with 5 keys the
            ' position becomes 5 - 1 = 4.
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub


    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Marks the list for requery; in update mode the reload happens on the next navigation,
        ' not here.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            ' Fetches the record again by its key, discarding the user's unsaved edits in both
            ' text boxes.
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Tag)))
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        ' Does nothing unless a stored record is shown; Limpiar and a new record leave Tag at 0.
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            ' Deletion runs only when the confirmation form closes with Yes; any other result
            ' leaves the record alone.
            If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                If SentPais.EliminarMedida(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    ' Requeries right away so the deleted key is no longer in the navigation list.
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' At the first row 0 - 1 becomes -1, which the position manager clamps back to 0, so the
        ' same record is shown again.
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub


    Private Sub Siguiente()
        VerificarDatos()
        ' At the last row the position manager clamps the new value to Count - 1, so pressing
        ' further keeps the last record.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        ' With an empty key list Count - 1 is -1, which the position manager clamps to 0.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    'Buscadora 
    Private Sub Buscar()
        ' The chosen key comes back in Campo_clave_tablas; 0 means nothing was chosen, and the
        ' form is left unchanged.
        Buscar_Tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "Buscar Medida", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' Storing the key in Tag lets Modificar, Cancelar and Eliminar act on the found
            ' record.
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ' Limpiar DataBindings y Asignarlos al DataTable
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' Adding the binding copies the key of the row at the current dtCodigo position into Tag
        ' at once; that value then picks the detail record below.
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPAIS"))
        'Otro metodo para limpiar DataTables que se esta usando
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentPais.DsRecorrerDescripcionMedida(Val(TextBox1.Tag))
        ' Each binding fills its text box from the first row of dtDescripcion as soon as it is
        ' added.
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPAIS"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPAIS"))
        ' Removing the bindings right after they fill the boxes leaves plain text, so later typing
        ' does not write back into the tables and the next fetch can replace dtDescripcion freely.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds but takes the key directly instead of reading it from the dtCodigo
    ''' position, so Tag is not touched here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = SentPais.DsRecorrerDescripcionMedida(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPAIS"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPAIS"))
        LimpiarDatabinds()
    End Sub


    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim x As Short
        x = Asc(e.KeyChar)
        ' Any character missing from StringCadena is swallowed, control keys such as Enter or
        ' Backspace included; Enter moves focus only if it is in that set.
        If InStr(StringCadena, Chr(x)) = 0 Then
            x = 0
        Else
            ' Character code 13 is Enter, which moves on to the description box.
            If x = 13 Then
                TextBox2.Focus()
            End If
        End If
        If (x = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim x As Short
        x = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(x)) = 0 Then
            x = 0
        Else
            If x = 13 Then
                ' Enter in the description box moves to the save button, so a second Enter saves.
                cmdGrabar.Focus()
            End If
        End If
        If (x = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case (e.KeyCode)
            ' With only two fields, Up and Down both jump to the other box.
            Case (Keys.Up)
                Me.TextBox2.Focus()
                e.Handled = True
            Case (Keys.Down)
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            Case (Keys.Up)
                Me.TextBox1.Focus()
                e.Handled = True
            Case (Keys.Down)
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        ' The result is always passed to Mensaje, so what the user sees on leaving the code box
        ' depends only on the string returned.
        Dim resultado As String = funcion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox1, Me.TextBox2, "NUMTALLE", "TALLE", "NUMTALLE", EmpCodigo)
        Mensaje(resultado)
    End Sub


    Private Sub infPais()
        Ver = New VerInformes
        reporte = New Reportes.infPais
        ' tipo picks the order of the report data; it stays 0 until a right click on cmdReporte
        ' changes it.
        reporte.SetDataSource(informe.infPais(tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show, not ShowDialog, so the report window stays open while this form remains usable.
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdReporte.MouseDown
        ' Only a right click asks for the order; a left click raises Click and runs the report
        ' with the current tipo.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Resp As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            ' Only the answer "2" selects order 1; "1", any other text or an empty answer from
            ' Cancel give 0.
            If Resp = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
End Class
End Namespace
