' A Windows Forms screen for browsing and maintaining dependent-client records: stepping through
' them, creating, modifying, deleting, searching, and printing a report by titular client.
' Navigation works on dtCodigo, a list of record codes that is reloaded only while CargarDatos is
' True. Each move binds TextBox1.Tag to the current code, fetches that record into dtDescripcion,
' and binds the fields. It then drops all bindings, so the controls keep plain values that the
' user can edit. Saving, cancelling and deleting set CargarDatos so that the next navigation
' reloads the list. On load the window state and gradient colours are read from ElriVo.xml, and on
' closing they are written back to it.
Option Strict Off
Option Explicit On 

Imports SentClientes.ClienteDependiente
Imports Reportes.ClienteDependiente

Namespace Stock
Partial Public Class ClienteDependiente

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Acregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Data-access object that serves the code list, the record details, and inserts, updates and
    ''' deletes.
    ''' </summary>
    Dim sentClienteDependiente As New SentClientes.ClienteDependiente
    ''' <summary>
    ''' True means dtCodigo is stale and VerificarDatos must reload it before the next navigation.
    ''' It starts True so the first VerificarDatos call in _Load fills the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of record codes whose BindingContext position is the current record for Primero,
    ''' Anterior, Siguiente, Ultimo and the post-insert jump.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail row for the current code, fetched again on every move.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Report ordering chosen by right-clicking cmdReporte. 1 means numeric order and 0 means
    ''' alphabetical.
    ''' </summary>
    Dim tipo As Integer

    Private Color1, Color2 As String
    ''' <summary>
    ''' Repaints the gradient with the new colours and keeps their names so _Closing can save them
    ''' to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor across the whole client
    ''' area in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LinearGradient As System.Drawing.Brush
        ' LinearGradientBrush throws on an empty rectangle, for example when the form is minimised
        ' to a 0-height client area. The empty Catch skips painting in that case instead of
        ' failing.
        Try
            LinearGradient = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LinearGradient, Me.ClientRectangle)
        Catch
        Finally
            ' The constructor may throw before assignment, so the brush is disposed only if one
            ' was created.
            If Not LinearGradient Is Nothing Then LinearGradient.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched to the client size, so a resize must repaint everything, not only
    ''' the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Restores the window state and gradient colours from the "add" entries under
    ''' configuration/Usuario in ElriVo.xml, next to the executable. The keys are the form Name,
    ''' and the form Name plus "Color1" or "Color2". A value of "1" means maximized.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Lecturayo As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        Dim path As String = Lecturayo.DirectoryPath
        Dim File As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument()
        ' Clearing the resolver stops the load from fetching any external DTD or entity referenced
        ' by the file. If ElriVo.xml is missing, Load throws and the exception reaches the form's
        ' Load handler.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(File.FullName)
        Dim config As System.Xml.XmlNode
        ' Entries whose key matches none of the three names are ignored, and a missing key leaves
        ' the designer's state or colour unchanged.
        For Each config In xmldoc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If config.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Drawing.Color.FromName(config.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Drawing.Color.FromName(config.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it updates only "add" entries that already exist, with no new
    ''' entries created, and rewrites the whole file. It saves "1" for maximized and "0" otherwise,
    ''' plus the colour names from the last ColorChanged.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Lecturayo As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        Dim path As String = Lecturayo.DirectoryPath
        Dim File As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument()
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(File.FullName)
        Dim config As System.Xml.XmlNode

        For Each config In xmldoc("configuration")("Usuario")
            If config.Name = "add" Then
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        config.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        config.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    config.Attributes.GetNamedItem("value").Value = Color1
                End If
                If config.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    config.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        xmldoc.Save(File.FullName)
    End Sub

    ''' <summary>
    ''' Esc (code 27) closes the form, which triggers _Closing and its save to ElriVo.xml. Texto
    ''' attaches this handler to the form's KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub


    ''' <summary>
    ''' Browse mode: navigation, search, editing commands and report are enabled, and Save and
    ''' Cancel are disabled. DeshabilitarBotones is its exact inverse for edit mode.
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
        Me.cmdReporte.Enabled = True
    End Sub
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
        Me.cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the code list only when flagged. Texto must run first, because it creates the
    ''' initial dtCodigo that Rows.Clear acts on. The fresh table gets its own currency manager, so
    ''' the reload shows the first record.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentClienteDependiente.DsRecorrerCodigo(EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 marks "no record" on TextBox1 and "no client chosen" on TextBox3. Eliminar relies
    ''' on the first, and the Insertar call passes it as the key of a new record.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label6.Text = ""
        CheckBox1.Checked = True
    End Sub
    ''' <summary>
    ''' Creates the two empty tables used before the first load, sets captions (the &amp; gives Alt
    ''' shortcuts) and tooltips, and hooks Esc to close.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "C.I."
        Label2.Text = "Nombre"
        Label10.Text = "Apellido (Razon Social)"
        Label3.Text = "Cliente*"
        Me.CheckBox1.Text = "Activo"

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

        Tool1.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(Me.cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(Me.cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' The order matters: Texto creates the tables that VerificarDatos clears, and HabilitarBotones
    ''' puts the form in browse mode before the first record is shown.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Limpiar()
        Call AsignarEventos(Me)
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        ReporteClienteDependiente()
    End Sub

    ''' <summary>
    ''' Starts an insert. Limpiar resets TextBox1.Tag to 0 and cmdGrabar keeps the caption
    ''' "&amp;Grabar", which is how Grabar knows to insert.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Call Limpiar()
        Call TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Starts an update. The cedula is locked and the Save caption becomes "&amp;Grabar Mod.",
    ''' which Grabar and Cancelar read as the modify-mode flag.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' The checks require a cedula, at least one of name or surname, and a titular client. Any
    ''' failure focuses the missing field and stays in edit mode.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un numero de cedula")
            Me.TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" And TextBox5.Text = "" Then
            Mensaje("Ingrese una Descripción")
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Cliente titular")
            Me.TextBox3.Focus()
            Exit Sub
        End If
        ' The button caption selects the operation: "&Grabar" inserts with key TextBox1.Tag (0
        ' after Nuevo), and "&Grabar Mod." updates the record whose code is in TextBox1.Tag.
        If cmdGrabar.Text = "&Grabar" Then
            If sentClienteDependiente.Insertar(TextBox1.Tag, TextBox3.Tag, UsuCodigo, EmpCodigo, TextBox1.Text, TextBox2.Text, TextBox5.Text, CheckBox1.Checked) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' A failed save exits here, leaving the form in edit mode with the typed values
                ' intact so the user can retry or cancel.
                Exit Sub
            End If
        Else
            If sentClienteDependiente.Modificar(Val(TextBox1.Tag), TextBox2.Text, TextBox5.Text, TextBox3.Tag, TextBox1.Text, UsuCodigo, EmpCodigo, CheckBox1.Checked) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If

        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' After a modify, the edited values are already on screen and the caption is reset. After
        ' an insert, the list is reloaded and the last row of the new list is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            Call AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. In modify mode the edited text stays visible until the next
    ''' navigation reloads the list. In insert mode the form is cleared and the first record is
    ''' shown.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no record is loaded (Tag 0). Otherwise it asks for confirmation and
    ''' deletes only on a Yes result.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) = 0 Then
            Exit Sub
        End If
        Dim obj As New frmMensaje
        obj.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
        obj.ShowDialog()
        If obj.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' On success the list is marked stale and reloaded, so the form shows the first
            ' remaining record.
            If sentClienteDependiente.Eliminar(Val(TextBox1.Tag), TextBox1.Text, TextBox2.Text, TextBox5.Text, UsuCodigo, EmpCodigo) Then
                Call Limpiar()
                CargarDatos = True
                Call VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")

            End If
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        VerificarDatos()
        ' CurrencyManager clamps Position to the range 0 to Count-1. At the first row Anterior
        ' stays on row 0, and at the last row Siguiente stays put, so no bounds checks are needed.
        Me.BindingContext(dtCodigo).Position() = 0
        Call AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared search dialog over dependents and reads the chosen code from
    ''' Campo_clave_tablas, where 0 means nothing was picked. The dtCodigo position is not moved, so
    ''' the next Siguiente or Anterior continues from the previously browsed row, not from the found
    ''' one.
    ''' </summary>
    Private Sub Buscar()
        Call Buscar_Tabla("CLIENTEDEPENDIENTE", "RTRIM(APELLIDODEPEN) + ' ' + RTRIM(NOMBREDEPEN)", "CODCLIENTEDEPEN", "CEDULADEPEN", "Buscar Cliente Dependiente", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            Call AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Me.Label6.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Binding Tag to dtCodigo pushes the code of the current row into TextBox1.Tag, which is then
    ''' used to fetch the details. The final LimpiarDatabinds removes every binding, but the pushed
    ''' values stay in the controls.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCLIENTEDEPEN"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentClienteDependiente.DsRecorrerDescripcion(Val(TextBox1.Tag))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CEDULADEPEN"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "apellido"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "CLIENTE"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))
        ' Without this unbinding, edits typed later would be written back into dtDescripcion, and
        ' the next rebind would fail on the duplicate Tag and Text bindings.
        Call LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, except the code comes from the search result instead of the
    ''' dtCodigo position. The caller has already set TextBox1.Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Call LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = sentClienteDependiente.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CEDULADEPEN"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRE"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "apellido"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "CLIENTE"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACTIVO"))
        Call LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' StringCadena is the set of characters allowed in these fields; any other key is
        ' swallowed. Enter moves to the next field only if it is in that set, since the check
        ' happens first.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows walk the field order TextBox1, TextBox2, TextBox5, TextBox3, Save. Up
    ''' from TextBox1 wraps to TextBox3.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
    End Sub
    ''' <summary>
    ''' Builds the report for the titular client in TextBox3.Tag, in the order held in tipo, and
    ''' opens it maximised in a separate, non-modal viewer window.
    ''' </summary>
    Private Sub ReporteClienteDependiente()
        Ver = New VerInformes()
        reporte = New Reportes.ClienteDependiente()
        reporte.SetDataSource(informe.infClienteDependiente(Val(TextBox3.Tag), tipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Only the answer "2" selects numeric order (tipo 1). Any other answer, including an
            ' empty one from Cancel, selects alphabetical order (tipo 0).
            Dim Order As String = InputBox("Ingrese el orden del reporte" & vbCrLf & "1 Orden Alfabético" & vbCrLf & "2 Orden Numerico")
            If Order = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                cmdGrabar.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter jumps to Save and is swallowed rather than typed.
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
                KeyAscii = 0
            End If

            ' The '*' key (code 42) opens a client search. A non-zero result fills the client
            ' code, its number and the displayed name, and the '*' itself is never typed.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("CLIENTES", "APELLIDO +' '+ NOMBRE", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label6.Text = funcion.Descripcion_Tabla("APELLIDO +' ' +NOMBRE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed client number to its code. Validar_Tabla returning 0 means no match, so
    ''' the field and the name label are cleared and focus returns for another attempt. An empty
    ''' field also resets Tag to 0, which Grabar rejects.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text <> "" Then
            TextBox3.Tag = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            Me.Label6.Text = funcion.Descripcion_Tabla("APELLIDO +' ' +NOMBRE", "CLIENTES", "CODCLIENTE", TextBox3.Tag, EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("¡Cliente no existe!")
                TextBox3.Text = ""
                Label6.Text = ""
                Me.TextBox3.Focus()
            End If
        Else
            Mensaje("Cliente no existe!")
            TextBox3.Tag = 0
            Me.Label6.Text = ""
        End If
    End Sub
End Class
End Namespace
