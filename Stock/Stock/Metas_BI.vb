' Form for keeping target records per year, branch and month, each with an amount plus the Verde,
' Amarillo and Rojo values. It offers header navigation, a detail grid, and saving through
' sentMetasBI. VerificarDatos reads the record list into ds, and the form's BindingContext walks
' it. On each move, AsignarDataBinds briefly binds the header controls to ds and to the per-record
' DsMover, copies the values, unbinds them, and then lets CargarColumnas refill the in-memory
' metasBI table shown in DataGrid1. MakeDataSet writes typed detail lines into metasBI, and Grabar
' sends the whole table to Insertar or Modificar. Three pieces of shared state steer the flow:
' CargarDatos decides whether the list is re-queried, the cmdGrabar caption tells insert from
' modify, and the text of txtFocus acts as a command when it gets focus.
Imports WinPopup.WinPopup ' para usar el metodo mensaje

Namespace Stock
Partial Public Class Metas_BI
    ''' <summary>
    ''' Data-access object behind every load, save and delete on this form; Insertar, Modificar and
    ''' Eliminar receive the metasBI table itself, so whatever rows it holds at that moment are what
    ''' gets sent.
    ''' </summary>
    Dim sentMetasBI As New sentMetasBI.MetasBI
    Dim sentFuncion As New Funcion.Funcion
    Private estado As Integer = 0
    ''' <summary>
    ''' When True, the next VerificarDatos call re-reads the whole record list; Grabar, Cancelar and
    ''' Eliminar set it back to True so navigation sees their changes, and VerificarDatos clears it
    ''' so plain moves do not query again.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Record list walked by Primero, Anterior, Siguiente and Ultimo through BindingContext on its
    ''' "Table"; VerificarDatos replaces the whole object rather than refilling it.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds only the descriptive row of the record currently shown, re-queried from its year and
    ''' branch codes on every move.
    ''' </summary>
    Dim DsMover As New DataSet
    Dim color1 As String, color2 As String
    ''' <summary>
    ''' Detail lines shown in DataGrid1, with the columns built by MakeTable; the table name
    ''' "Metas_BI" must match the MappingName in MakeDataStyle for the grid style to apply.
    ''' </summary>
    Dim metasBI As New DataTable("Metas_BI")
    ''' <summary>
    ''' Declared as Object, so its Tables and tables calls are resolved at run time; Nuevo swaps it
    ''' for a new, empty DataSet.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")
    ''' <summary>
    ''' One-based line number (the "Lin" value) of the grid row picked for editing, so the row index
    ''' is Linea - 1; -1 means no line is picked. Clicking the third row gives Linea 3 and row index
    ''' 2.
    ''' </summary>
    Dim Linea As Decimal = -1      'para obtener la linea o fila seleccionada
    Private FuckIt As Integer
    ''' <summary>
    ''' Read by MakeDataSet to choose between appending and overwriting; CargarLinea sets it to 2
    ''' and MakeDataSet puts it back to 0 after an overwrite.
    ''' </summary>
    Private EstadoDetalle As Integer        '0 = nuevo detalle  2 = modificar detalle
    Dim DesPlanCuentas As String = ""
    Dim sentencia_where As String
    ''' <summary>
    ''' Column indexes selected by clicking grid headers, exposed through ColSelections.
    ''' </summary>
    Dim _colSelections As ArrayList
    Public mes As Integer
    ''' <summary>
    ''' Decimal places computed by DecimalMoneda and pushed to the four amount boxes.
    ''' </summary>
    Dim canDecimales As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        ' Created here because ColSelections hands this list out directly and the grid mouse
        ' handlers use it without a Nothing check.
        _colSelections = New ArrayList
    End Sub

    ''' <summary>
    ''' Keeps the chosen colour names so _Closing can store them; the refresh repaints the gradient
    ''' with the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh the whole form
        Me.Refresh()

        ' Get the new colors
        color1 = TopLeftColor.Color.Name.ToString() 'top left color
        ' color1 and color2 stay Nothing until the user changes a colour, and _Closing writes them
        ' only when set, so untouched colours keep their stored value.
        color2 = BottomRightColor.Color.Name.ToString() 'bottom right

    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush

        ' Painting errors are swallowed; if the brush constructor throws, br stays Nothing, which
        ' is why the Finally block checks it before disposing.
        Try
            'Set br to a new LineaGradientBrush
            '  using our top left color, 
            '  our bottom right color,
            '  and using a diagional gradient
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
              Me.TopLeftColor.Color, _
              Me.BottomRightColor.Color, _
              Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
        Finally
            ' Need to dispose 
            If Not br Is Nothing Then br.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid style on every resize because the Sucursal column width is computed from
    ''' the form width in MakeDataStyle; errors while controls are not ready are ignored.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads OndaNet.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' "add" entries keyed by the form's Name set the window state: value "1" maximizes and any
    ''' other value gives Normal. Entries keyed Name &amp; "Color1" and Name &amp; "Color2" set the
    ''' gradient colours through Color.FromName. For example, key "Metas_BI" with value "1" opens
    ''' this form maximized.
    ''' </summary>
    Private Sub Configuraciones()
        Dim dir As String
        Dim fi As System.IO.FileInfo
        Dim xmlnodeList As System.Xml.XmlNodeList
        Dim xmlnode As System.Xml.XmlNode

        Dim miAssembly As System.Reflection.Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        'creo una objeto FileInfo y lo inizializo con el 
        ' path del Assembly + el fichero de configuracion
        dir = miAssembly.Location
        Dim directorio As String = dir
        directorio = System.IO.Path.GetDirectoryName(dir)
        fi = New System.IO.FileInfo(directorio & "\OndaNet.xml")

        Dim doc As New System.Xml.XmlDocument
        ' With no resolver, external resources referenced by the file, such as DTDs, are not
        ' fetched while it loads.
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)

        ' The file must contain a configuration element with a Usuario child; if either is missing
        ' the indexer returns Nothing and the loop fails.
        For Each xmlnode In doc("configuration")("Usuario")

            If xmlnode.Name = "add" Then
                ' Each "add" entry is expected to carry both key and value attributes, since
                ' GetNamedItem results are used without a Nothing check.
                If xmlnode.Attributes.GetNamedItem("key").Value = CType(Me.Name.ToString, String) Then
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = CType(Me.Name.ToString & "Color1", String) Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = CType(Me.Name.ToString & "Color2", String) Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It only rewrites entries already present in OndaNet.xml (window
    ''' state, and each colour the user changed) and adds none. The file is saved on every close.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim dir As String
        Dim xmlnodeList As System.Xml.XmlNodeList
        Dim xmlnode As System.Xml.XmlNode
        Dim fi As System.IO.FileInfo

        Dim miAssembly As System.Reflection.Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        'creo una objeto FileInfo y lo inizializo con el 
        ' path del Assembly + el fichero de configuracion
        dir = miAssembly.Location
        Dim directorio As String = dir
        directorio = System.IO.Path.GetDirectoryName(dir)
        fi = New System.IO.FileInfo(directorio & "\OndaNet.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(fi.FullName)

        For Each xmlnode In doc("configuration")("Usuario")

            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = CType(Me.Name.ToString, String) Then
                    ' Any state other than Maximized, Minimized included, is stored as "0".
                    If WindowState = FormWindowState.Maximized Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = CType(Me.Name.ToString & "Color1", String) AndAlso Not color1 Is Nothing Then
                    xmlnode.Attributes.GetNamedItem("value").Value = color1
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = CType(Me.Name.ToString & "Color2", String) AndAlso Not color2 Is Nothing Then
                    xmlnode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' Overwrites the whole configuration file, including entries this form did not touch.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto; an Escape character closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

#Region "Metodos iniciales"
    ''' <summary>
    ''' Browse mode: navigation and New/Modify/Delete/Search enabled, Save and Cancel disabled.
    ''' DataGrid1_MouseUp and TextBox2_Validated read cmdGrabar.Enabled to tell whether an edit is
    ''' in progress.
    ''' </summary>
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

    ''' <summary>
    ''' Edit mode, the exact opposite of HabilitarBotones; Nuevo and Modificar enter it and Grabar
    ''' and Cancelar leave it.
    ''' </summary>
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

    ''' <summary>
    ''' Sets captions and tooltips; the &amp; in each button caption makes the following letter its
    ''' Alt access key. Because it also attaches Salir, each extra call adds the handler once more.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Año"
        Label2.Text = "Sucursal"
        Label3.Text = "Mes"
        Label4.Text = "Importe"
        Label5.Text = "Verde"
        Label6.Text = "Amarillo"
        Label7.Text = "Rojo"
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
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Resets header and detail fields, refills the month list, selects month "1", hides the two
    ''' code boxes, and puts the current year in TextBox2 with that box disabled. The direct
    ''' FlatComboBox1_Validated call then turns "1" into "ENERO" in Label9.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = 0
        TxtMoneda6.Text = 0
        TxtMoneda7.Text = 0
        TextBox8.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        ' Errors from refilling or selecting the month list are ignored so the rest of the reset
        ' still runs.
        Try
            CargarComboBoxMes()
            Me.FlatComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try
        TextBox1.Visible = False
        TextBox8.Visible = False    'codigo del detalle de sucursal
        TextBox2.Text = Now.Year
        TextBox2.Enabled = False
        FlatComboBox1_Validated(Nothing, Nothing)
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the detail fields; TextBox1, TextBox2, TextBox8 and Label8 stay, so the next
    ''' detail line keeps the same header.
    ''' </summary>
    Public Sub LimpiarDetalle()
        TextBox3.Text = "" 'sucursal
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = 0
        TxtMoneda6.Text = 0
        TxtMoneda7.Text = 0
        Label8.Text = ""
        Label9.Text = ""
        Me.FlatComboBox1.Text = "" 'mes
    End Sub

    ''' <summary>
    ''' Bindings are removed after their values have been copied, so later edits and Trim
    ''' assignments stay in the controls and are not written back into ds or DsMover.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox8.DataBindings.Clear()  'codigo del detalle de sucursal
        Me.FlatComboBox1.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label9.DataBindings.Clear()
    End Sub

    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Draws a frame of six line controls around control a, which is late-bound and must expose
    ''' Location, Width and Height. For a control at (100, 50) with width 120, Linea2 goes to (98,
    ''' 69) with width 124 and height 3. Load calls it with the form itself and Mostrar False, which
    ''' only hides the lines.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        'MONEDA,NOMBRE
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        'MARCO DEL NOMBRE
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)   'arriba
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2) 'derecha

        'MARCO DEL SIMBOLO DE MONEDA
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)  'arriba
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25) 'derecha

        'LINEA DE ABAJO DEL CAMPO
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub


#End Region

#Region "Metodos de movimientos"
    ''' <summary>
    ''' Order matters: Limpiar sets defaults before Texto and Configuraciones, HabilitarBotones
    ''' enters browse mode, and VerificarDatos loads the list (CargarDatos starts True) so that
    ''' Primero can bind the first record without querying again.
    ''' </summary>
    Private Sub Metas_BI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MoverLinea(sender, False)
        Limpiar()
        Texto()
        AsignarEventos(Me)
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        Primero()
    End Sub

    ''' <summary>
    ''' Starts a new record: drops the header bindings, clears the fields, and sets TextBox1 to "0"
    ''' as the key that does not exist yet. It then enters edit mode and builds a fresh empty
    ''' metasBI. The new DataSet has no tables, so the name lookup yields Nothing and the grid is
    ''' emptied until agregarDetalle or CargarColumnas attaches metasBI.
    ''' </summary>
    Public Sub Nuevo()
        Try
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            TxtMoneda4.DataBindings.Clear()
            Limpiar()
            TextBox1.Text = "0"
            TextBox3.Focus()
            DeshabilitarBotones()
            MakeTable()
            MakeDataStyle()
            myDataSet = New DataSet("MetasBI")
            ' Errors anywhere in this sequence are ignored; the month label and focus below are
            ' still set.
            DataGrid1.DataSource = myDataSet.tables("MetasBI")
        Catch ex As Exception
        Finally
        End Try
        FlatComboBox1_Validated(Nothing, Nothing)
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Grabar and Cancelar compare against the exact caption "&amp;Grabar Mod.", so this text is
    ''' the only marker of modify mode and must not change independently.
    ''' </summary>
    Public Sub Modificar()
        Try
            TextBox2.ReadOnly = True
            TextBox3.Focus()
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        Catch ex As Exception
        Finally
        End Try
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' The mode is chosen by the cmdGrabar caption. Insert stores Insertar's result in TextBox1 and
    ''' treats a number above 0 as success, clearing the form on failure. Modify treats -1 from
    ''' Modificar as success and restores the caption. Both paths then force a reload on the next
    ''' navigation and return to browse mode.
    ''' </summary>
    Public Sub Grabar()
        If cmdGrabar.Text = "&Grabar" Then
            ' TextBox3.Tag carries the internal branch code set by the search or by
            ' TextBox3_Validated, not the branch number shown in TextBox3.
            TextBox1.Text = sentMetasBI.Insertar(metasBI, CType(TextBox3.Tag, String), UsuCodigo, EmpCodigo)
            If CType(TextBox1.Text, Double) > 0 Then
                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado")
                Limpiar()
            End If
        End If
        ' Checked after the insert branch; the insert branch never changes the caption, so only
        ' one of the two runs per call.
        If cmdGrabar.Text = "&Grabar Mod." Then
            If sentMetasBI.Modificar(metasBI, CType(TextBox3.Tag, String), UsuCodigo, EmpCodigo) = -1 Then
                Mensaje("Registro modificado correctamente")
            Else
                Mensaje("Registro no se ha modificado")
            End If
            cmdGrabar.Text = "&Grabar"
        End If
        CargarDatos = True
        HabilitarBotones()
        TextBox2.ReadOnly = False
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' In modify mode only the caption is restored and the shown record stays on screen; in insert
    ''' mode the form is cleared. Rows already added to metasBI are left as they are.
    ''' </summary>
    Public Sub Cancelar()
        TextBox2.ReadOnly = False
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
        End If
        HabilitarBotones()
        CargarDatos = True
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Asks for confirmation through frmMensaje. Only on Yes does it call Eliminar, using the year
    ''' from TextBox1 and the branch code from TextBox3.Tag. The dialog is disposed whether or not
    ''' anything was deleted.
    ''' </summary>
    Public Sub Eliminar()
        Dim objeto As New frmMensaje
        objeto.lblMensaje.Text = "¿Desea eliminar la Meta para la sucursal " & Label8.Text.Trim & " ?"
        objeto.ShowDialog()
        If objeto.DialogResult = DialogResult.Yes Then
            If sentMetasBI.Eliminar(metasBI, TextBox1.Text, CType(TextBox3.Tag, String), UsuCodigo, EmpCodigo) Then
                CargarDatos = True
                Limpiar()
                Mensaje("Registro eliminado correctamente")
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        objeto.Dispose()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Opens the shared search over METAS_BI joined with SUCURSAL, keyed by MBI.CODSUCURSAL. The
    ''' outcome comes back through Campo_clave_tablas, which holds "0" when the search is cancelled.
    ''' </summary>
    Public Sub Buscar()
        Dim dssalida As String
        Buscar_Tabla("METAS_BI MBI INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MBI.CODSUCURSAL", "S.DESSUCURSAL", "MBI.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Metas",
        "MBI.CODEMPRESA = ", "", "", "MBI.DESMES", "Mes", "MBI.IMPORTE", "Importe", "", "", "", "", "")

        'CADA VEZ QUE LLAMAMOS AL FORM BUSCADOR SE DEBE OBTENER LA SALIDA DE AQUI
        If CType(Campo_clave_tablas, Double) <> 0 Then
            ' The value put into TextBox1 is overwritten by the year binding in
            ' AsignarDataBindsBuscar, which positions the list on the first record of the chosen
            ' branch.
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(CType(Campo_clave_tablas, Long))
        End If
    End Sub

    ''' <summary>
    ''' Each move reloads the list first if flagged; the binding manager keeps Position within
    ''' 0..Count-1, so Siguiente on the last record stays on it.
    ''' </summary>
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the index of the last record.
        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' ds is replaced, not refilled, with the company's records from DsRecorrerCodigo; clearing the
    ''' flag means later moves reuse the same list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentMetasBI.DsRecorrerCodigo(CType(EmpCodigo, Long))
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Works in two stages. Temporary bindings read CODANHO and CODSUCURSAL from the current ds
    ''' row, and those codes fetch DsMover. Header controls are then bound to DsMover, copied and
    ''' unbound, and the detail grid is loaded for the same year and branch. For example, year code
    ''' 5 and branch code 3 give DsRecorrerDescripcion(5, 3) and CargarColumnas(5, 3).
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODANHO"))     'codigo de anho
        TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.CODSUCURSAL")) 'codigo de sucursal

        ' The old DsMover was unbound by LimpiarDatabinds above, so it can be released before the
        ' new set replaces it.
        DsMover.Dispose()
        DsMover.Clear()
        ' Val turns empty text into 0, so with no current row both codes passed here are 0.
        DsMover = sentMetasBI.DsRecorrerDescripcion(CType(Val(TextBox1.Text.Trim), Long), CType(Val(TextBox8.Text.Trim), Long))

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.CODANHO"))
        ' TextBox3 gets two bindings: Tag receives the internal branch code used by Grabar and the
        ' delete methods, and Text receives the branch number the user sees.
        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        Label8.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))

        FlatComboBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.MES")) 'cod de mes

        ' Called directly so Label9 shows the month name for the MES value just bound.
        FlatComboBox1_Validated(Nothing, Nothing)

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim 'codigo de anho
        TextBox3.Text = TextBox3.Text.Trim 'codigo de sucursal

        ' Sets the decimal places of the amount boxes before CargarColumnas fills the grid for
        ' this record.
        DecimalMoneda()

        ' After this point the controls hold plain copies, so editing them cannot change ds or
        ' DsMover.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        CargarColumnas(CType(Val(TextBox1.Text.Trim), Integer), CType(Val(TextBox8.Text.Trim), Integer))
    End Sub

    ''' <summary>
    ''' Same sequence as AsignarDataBinds, but first moves to the first row whose CODSUCURSAL equals
    ''' the searched code; if no row matches, the current position is kept.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        VerificarDatos()
        Dim i As Integer
        For i = 0 To ds.Tables("Table").Rows.Count - 1
            ' Val compares numerically, so a stored "007" matches 7.
            If Val(ds.Tables("Table").Rows(i)("CODSUCURSAL").ToString) = parametro_busqueda Then
                Me.BindingContext.Item(ds, "Table").Position = i
                Exit For
            End If
        Next
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODANHO"))     'codigo de anho
        TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.CODSUCURSAL")) 'codigo de sucursal

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentMetasBI.DsRecorrerDescripcion(CType(Val(TextBox1.Text.Trim), Long), CType(Val(TextBox8.Text.Trim), Long))

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.CODANHO"))
        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        Label8.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))

        FlatComboBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.MES")) 'cod de mes

        FlatComboBox1_Validated(Nothing, Nothing)

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim 'codigo de anho
        TextBox3.Text = TextBox3.Text.Trim 'codigo de sucursal

        DecimalMoneda()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        CargarColumnas(CType(Val(TextBox1.Text.Trim), Integer), CType(Val(TextBox8.Text.Trim), Integer))
    End Sub
#End Region

    Private Sub Si_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter (character 13) sends focus to the save button.
        If tecla = 13 Then cmdGrabar.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Keys pattern shared by the KeyPress handlers: a character not found in StringCadena becomes
    ''' 0 and is swallowed through e.Handled. Because the Enter check sits in the Else branch, Enter
    ''' only moves focus if it is itself in StringCadena.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TextBox3.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        ' Enter moves on to the month box, under the same StringCadena rule as above.
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then Me.FlatComboBox1.Focus()

        ' Asterisk (character 42) opens the branch search; it only reaches this check if
        ' StringCadena allows it, since otherwise it was already turned into 0.
        If tecla = 42 Then
            ' The filter keeps the search to the current company and leaves out the listed branch
            ' codes; Buscar_Tabla appends the company value after "CODEMPRESA = ".
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal",
            "CODSUCURSAL NOT IN (11,13,19,20,21,23,25,30,33) AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' On a chosen branch, the code goes to Tag, the visible number to Text and the name to
            ' Label8, which is the same split AsignarDataBinds uses.
            If Campo_clave_tablas <> "0" Then     'Si se cancela un buscado campo_clave_tablas se pone a "0"
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    'ver el codigo en la tabla de tipos de gasto, cuando sale el foco
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' An empty year keeps focus in the box and skips the rest of the check.
        If TextBox2.Text = "" Then
            Mensaje("Debe de cargar un código")
            TextBox2.Focus()
            Exit Sub
        End If

        ' Enabled save plus the plain "&Grabar" caption means a new record is being entered.
        If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
            If TextBox2.Text.Length = 0 Then
                Exit Sub
            End If
            TextBox1.Text = funcion.Validar_Tabla("CODTIPOGASTO", "TIPOGASTO", "NUMTIPOGASTO", TextBox2.Text, CType(EmpCodigo, String))
            If CType(TextBox1.Text, Double) = 0 Then
                Mensaje("Código Nuevo!!!")
                TxtMoneda4.Focus()
            Else
                Mensaje("Código Existe..!!!")
                Limpiar()
                TextBox2.Focus()
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus around a fixed ring: TextBox2, TextBox3, FlatComboBox1,
    ''' TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7 and back; the other KeyDown handlers keep the
    ''' same ring.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = e.KeyCode.Down Then
            TextBox3.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda7.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = e.KeyCode.Down Then
            Me.FlatComboBox1.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TextBox2.Focus()
        End If
    End Sub

    ' ejemplo de linea bajo el control
    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shows the line frame around whichever control raised the event.
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    ' fin del ejemplo de linea bajo el control

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TxtMoneda6.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TxtMoneda7.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

#Region "DataGrid"
    ''' <summary>
    ''' Builds a new detail table named "Metas_BI" to match the grid style. Lin is an Int64 line
    ''' number and every other column is a string. Later lookups such as "CODANHO" still find
    ''' "CodAnho" because DataTable column names match case-insensitively when no exact match
    ''' exists.
    ''' </summary>
    Private Sub MakeTable()
        metasBI = New DataTable("Metas_BI")

        Dim MyDataColumn As DataColumn
        Dim MyDataColumn1 As DataColumn 'anho
        Dim MyDataColumn2 As DataColumn 'sucursal
        Dim MyDataColumn3 As DataColumn
        Dim MyDataColumn4 As DataColumn
        Dim MyDataColumn5 As DataColumn
        Dim MyDataColumn6 As DataColumn
        Dim MyDataColumn7 As DataColumn
        Dim MyDataColumn8 As DataColumn
        Dim MyDataColumn9 As DataColumn

        'crear el objeto
        MyDataColumn = New DataColumn("Lin", GetType(System.Int64))

        MyDataColumn1 = New DataColumn("CodAnho", GetType(System.String))
        MyDataColumn2 = New DataColumn("CodSucursal", GetType(System.String))
        MyDataColumn3 = New DataColumn("Mes", GetType(System.String))
        MyDataColumn4 = New DataColumn("DesMes", GetType(System.String))
        MyDataColumn5 = New DataColumn("Importe", GetType(System.String))

        MyDataColumn6 = New DataColumn("Verde", GetType(System.String))
        MyDataColumn7 = New DataColumn("Amarillo", GetType(System.String))
        MyDataColumn8 = New DataColumn("Rojo", GetType(System.String))

        metasBI.Columns.Add(MyDataColumn)
        metasBI.Columns.Add(MyDataColumn1)
        metasBI.Columns.Add(MyDataColumn2)
        metasBI.Columns.Add(MyDataColumn3)
        metasBI.Columns.Add(MyDataColumn4)
        metasBI.Columns.Add(MyDataColumn5)
        metasBI.Columns.Add(MyDataColumn6)
        metasBI.Columns.Add(MyDataColumn7)
        metasBI.Columns.Add(MyDataColumn8)

    End Sub

    ''' <summary>
    ''' Writes the detail fields into metasBI. If EstadoDetalle is 2 it overwrites row Linea - 1;
    ''' otherwise it appends a row. For example, with 3 rows an append gets Lin 4 and is filled at
    ''' index 3, while with Linea 2 the overwrite goes to index 1.
    ''' </summary>
    Private Sub MakeDataSet()    'Grilla
        ' Adds metasBI to the grid's DataSet the first time so that myDataSet.tables("Metas_BI")
        ' can find it.
        If myDataSet.Tables.Contains("Metas_BI") = False Then
            myDataSet.Tables.Add(metasBI)
        End If

        ' Round-tripping through Decimal normalizes the typed amounts; empty text cannot convert,
        ' which is why agregarDetalle turns empty amounts into 0 before calling this.
        TxtMoneda4.Text = CType(TxtMoneda4.Text, Decimal)
        TxtMoneda5.Text = CType(TxtMoneda5.Text, Decimal)
        TxtMoneda6.Text = CType(TxtMoneda6.Text, Decimal)
        TxtMoneda7.Text = CType(TxtMoneda7.Text, Decimal)

        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        ' The CodSucursal column stores the branch number from TextBox3.Text, the same value
        ' CargarColumnas puts there from NUMSUCURSAL.
        If EstadoDetalle = 2 Then
            'cargar los datos del detalle en la linea grabada o alterada
            metasBI.Rows(CType(Linea - 1, Integer))("CodAnho") = TextBox2.Text.Trim
            metasBI.Rows(CType(Linea - 1, Integer))("CodSucursal") = TextBox3.Text.Trim
            metasBI.Rows(CType(Linea - 1, Integer))("Mes") = FlatComboBox1.Text
            metasBI.Rows(CType(Linea - 1, Integer))("DesMes") = Label9.Text
            metasBI.Rows(CType(Linea - 1, Integer))("Importe") = TxtMoneda4.Text
            metasBI.Rows(CType(Linea - 1, Integer))("Verde") = TxtMoneda5.Text
            metasBI.Rows(CType(Linea - 1, Integer))("Amarillo") = TxtMoneda6.Text
            metasBI.Rows(CType(Linea - 1, Integer))("Rojo") = TxtMoneda7.Text

            ' Resets to append mode so the next saved line becomes a new row unless another grid
            ' line is picked.
            Linea = -1
            EstadoDetalle = 0 'para agregar un detalle nuevo ala grilla
        Else
            'cargar los datos del detalle en una linea nueva
            Dim mdr As DataRow
            ' Rows.Add appends at the end, so after the add the new row sits at index Lin - 1.
            Dim Lin As Integer = metasBI.Rows.Count + 1
            mdr = metasBI.NewRow()
            mdr("Lin") = Lin
            metasBI.Rows.Add(mdr)
            metasBI.Rows(Lin - 1)("CodAnho") = TextBox2.Text.Trim
            metasBI.Rows(Lin - 1)("CodSucursal") = TextBox3.Text.Trim
            metasBI.Rows(Lin - 1)("Mes") = FlatComboBox1.Text
            metasBI.Rows(Lin - 1)("DesMes") = Label9.Text
            metasBI.Rows(Lin - 1)("Importe") = TxtMoneda4.Text
            metasBI.Rows(Lin - 1)("Verde") = TxtMoneda5.Text
            metasBI.Rows(Lin - 1)("Amarillo") = TxtMoneda6.Text
            metasBI.Rows(Lin - 1)("Rojo") = TxtMoneda7.Text
        End If
    End Sub

    ''' <summary>
    ''' Builds one grid style for tables named "Metas_BI". Columns appear in the order added here,
    ''' with Lin first, which DataGrid1_MouseUp relies on when it reads column 0. Every column
    ''' except Lin is read-only. The Sucursal width follows the form: a form 900 wide gives 570.
    ''' </summary>
    Private Sub MakeDataStyle()   'estilo de la grilla
        Dim TS As New DataGridTableStyle
        Dim TextCol As DataGridTextBoxColumn, TextCol1 As DataGridTextBoxColumn,
        TextCol2 As DataGridTextBoxColumn, TextCol3 As DataGridTextBoxColumn,
        TextCol4 As DataGridTextBoxColumn, TextCol5 As DataGridTextBoxColumn,
        TextCol6 As DataGridTextBoxColumn, TextCol7 As DataGridTextBoxColumn,
        TextCol8 As DataGridTextBoxColumn

        TS.MappingName = "Metas_BI"
        TS.AlternatingBackColor = Color.LightGray

        TextCol1 = New DataGridTextBoxColumn
        TextCol1.MappingName = "Lin"
        TextCol1.HeaderText = "N°"
        TextCol1.Width = 40
        TS.GridColumnStyles.Add(TextCol1)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CodAnho"
        TextCol.HeaderText = "Anho"
        TextCol.Width = 60
        TextCol.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol)

        TextCol2 = New DataGridTextBoxColumn
        TextCol2.MappingName = "CodSucursal"
        TextCol2.HeaderText = "Sucursal"
        TextCol2.Width = Me.Width - 330
        TextCol2.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol2)

        TextCol8 = New DataGridTextBoxColumn
        TextCol8.MappingName = "Mes"
        TextCol8.HeaderText = "Mes"
        TextCol8.Width = 125
        TextCol8.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol8)

        TextCol3 = New DataGridTextBoxColumn
        TextCol3.MappingName = "DesMes"
        TextCol3.HeaderText = "DesMes"
        TextCol3.Width = 125
        TextCol3.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol3)

        TextCol4 = New DataGridTextBoxColumn
        TextCol4.MappingName = "Importe"
        TextCol4.HeaderText = "Importe"
        TextCol4.Width = 125
        TextCol4.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol4)

        TextCol5 = New DataGridTextBoxColumn
        TextCol5.MappingName = "Verde"
        TextCol5.HeaderText = "Verde"
        TextCol5.Width = 125
        TextCol5.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol5)

        TextCol6 = New DataGridTextBoxColumn
        TextCol6.MappingName = "Amarillo"
        TextCol6.HeaderText = "Amarillo"
        TextCol6.Width = 125
        TextCol6.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol6)

        TextCol7 = New DataGridTextBoxColumn
        TextCol7.MappingName = "Rojo"
        TextCol7.HeaderText = "Rojo"
        TextCol7.Width = 125
        TextCol7.ReadOnly = True
        TS.GridColumnStyles.Add(TextCol7)

        TS.SelectionBackColor = Color.PaleTurquoise
        TS.RowHeadersVisible = False
        TS.AllowSorting = False
        DataGrid1.AllowSorting = False

        ' Clearing first leaves a single style for the mapping name, since the styles collection
        ' does not accept two styles with the same MappingName.
        DataGrid1.TableStyles.Clear()
        DataGrid1.TableStyles.Add(TS)
        DataGrid1.AllowSorting = False
    End Sub

    Private Sub EstirarColumna()   'DETALLE DE TIPOS GASTO
        'Recorrer cada columna y hallar el ancho total del encabezado del grid
        Dim Ancho As Integer, ColCount As Integer, I As Integer, Ancho1 As Integer
        Dim dt As DataTable = CType(DataGrid1.DataSource, DataTable)
        Try
            ColCount = dt.Columns.Count
        Catch expr As Exception
            ColCount = 0
        End Try

        If metasBI.Rows.Count < 7 Then
            Ancho1 = (DataGrid1.ClientSize.Width - Ancho - 4) + 35
        Else
            Ancho1 = (DataGrid1.ClientSize.Width - Ancho - 4) + 18
        End If

        Ancho = DataGrid1.TableStyles("TipoGasto").RowHeaderWidth

        For I = 0 To ColCount - 2
            Ancho += DataGrid1.TableStyles("TipoGasto").GridColumnStyles(I).Width
        Next

        'Modificar el ancho de la última columna
        Try
            If Ancho < Ancho1 Then
                DataGrid1.TableStyles("TipoGasto").GridColumnStyles(ColCount - 1).Width = (Ancho1 - Ancho)
            End If
        Catch expr As Exception
        End Try
    End Sub


    Private Sub DataGrid1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseMove
        Dim g As DataGrid
        g = CType(sender, DataGrid)
        Dim hti As DataGrid.HitTestInfo
        hti = g.HitTest(e.X, e.Y)
        If hti.Type = DataGrid.HitTestType.ColumnResize Then
            'puede ser hasta una muestra del mousex y mousey
        End If
    End Sub

    ''' <summary>
    ''' Picks a detail line for editing, but only while in edit mode; in browse mode the click just
    ''' sends focus to cmdNuevo.
    ''' </summary>
    Private Sub DataGrid1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try    'PARA ALTERAR
            Dim g As DataGrid
            g = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = g.HitTest(e.X, e.Y)
            ' Column 0 of the grid is Lin, so the value read is the line number: clicking the
            ' second row gives Linea 2.
            Linea = DataGrid1.Item(hti.Row, 0) 'la primera posicion 0 siempre;
            DataGrid1.Select(hti.Row)
            ' CargarLinea copies the row into the fields and sets EstadoDetalle to 2, so the next
            ' save overwrites this line; any failure, such as a click on no row, is ignored and
            ' focus still goes to TextBox3.
            CargarLinea()
        Catch
        Finally
            TextBox3.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Tracks column selections from header clicks. A plain row-header click clears them. On a
    ''' column header, Shift extends from the last selected column, Ctrl toggles the clicked one,
    ''' and a plain click replaces the selection and unselects all rows. Header clicks return early,
    ''' before the base MouseDown.
    ''' </summary>
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim ctrlPressed As Boolean
        Dim hti As DataGrid.HitTestInfo
        Dim pt As Point
        Dim shiftPressed As Boolean
        Dim lastCol, colUp, colDown As Integer

        pt = New Point(e.X, e.Y)
        shiftPressed = (Control.ModifierKeys And Keys.Shift) = Keys.Shift
        ctrlPressed = (Control.ModifierKeys And Keys.Control) = Keys.Control
        hti = DataGrid1.HitTest(pt)

        If hti.Type = DataGrid.HitTestType.RowHeader AndAlso Not shiftPressed AndAlso Not ctrlPressed Then
            ColSelections.Clear()
            Me.Invalidate()
        ElseIf hti.Type = DataGrid.HitTestType.ColumnHeader Then
            If shiftPressed AndAlso ColSelections.Count > 0 Then
                lastCol = CInt(ColSelections(ColSelections.Count - 1))
                ' Extending upward adds each column after the last one up to the clicked one,
                ' skipping those already present: last 2, click 5 adds 3, 4 and 5.
                If hti.Column > lastCol Then
                    For colUp = lastCol + 1 To hti.Column
                        If Not ColSelections.Contains(colUp) Then ColSelections.Add(colUp)
                    Next
                ElseIf hti.Column < lastCol Then
                    For colDown = lastCol + 1 To hti.Column Step -1
                        If Not ColSelections.Contains(colDown) Then ColSelections.Add(colDown)
                    Next
                End If
            Else
                If ctrlPressed Then
                    If ColSelections.Contains(hti.Column) Then
                        ColSelections.Remove(hti.Column)
                    Else
                        ColSelections.Add(hti.Column)
                    End If
                Else
                    ColSelections.Clear()
                    ClearRowSelections(DataGrid1)
                    ColSelections.Add(hti.Column)
                End If
            End If
            Me.Invalidate()
            Exit Sub
        ElseIf ColSelections.Count > 0 And Not shiftPressed And Not ctrlPressed Then
            ColSelections.Clear()
            Me.Invalidate()
        End If

        ' Raises the form's own MouseDown with the grid's event arguments.
        MyBase.OnMouseDown(e)

        ' Clicking an already selected row without modifiers drops any column selection.
        If Not shiftPressed And Not ctrlPressed And DataGrid1.IsSelected(DataGrid1.CurrentRowIndex) Then
            If ColSelections.Count > 0 Then
                ColSelections.Clear()
                Me.Invalidate()
            End If
        End If

        ' Keeps the grid from navigating to child tables, re-sorting or accepting drops after each
        ' click.
        DataGrid1.AllowNavigation = False
        DataGrid1.AllowSorting = False
        DataGrid1.AllowDrop = False
    End Sub

    ''' <summary>
    ''' Requires the grid's DataSource to be a DataTable, since it is cast to one; every selected
    ''' row index in that table is unselected.
    ''' </summary>
    Private Sub ClearRowSelections(ByVal datag As System.Windows.Forms.DataGrid)
        Dim I As Integer
        Dim dt As DataTable

        dt = datag.DataSource
        For I = 0 To dt.Rows.Count - 1
            If (datag.IsSelected(I)) Then
                datag.UnSelect(I)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the form's own list, not a copy, so changes made by callers change the selection
    ''' state directly.
    ''' </summary>
    Public ReadOnly Property ColSelections() As ArrayList
        Get
            Return _colSelections
        End Get
    End Property

    Private Sub Check(Optional ByVal Valor_A_Cambiar As Integer = 0)
        If Not Valor_A_Cambiar = 0 Then
            For i As Integer = 0 To metasBI.Rows.Count - 1
                metasBI.Rows(i)("Predeterminado") = False
            Next
            metasBI.Rows(Valor_A_Cambiar)("Predeterminado") = True
        Else
            Dim _Marcado As Boolean = False
            For i As Integer = 0 To metasBI.Rows.Count - 1
                If i = Linea - 1 Then
                    metasBI.Rows(i)("Predeterminado") = True
                    _Marcado = True
                Else
                    metasBI.Rows(i)("Predeterminado") = False
                End If
            Next
            If Not _Marcado Then
                Try
                    metasBI.Rows(0)("Predeterminado") = True
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

#End Region

#Region "DecimalMoneda"
    ''' <summary>
    ''' Sets the decimal places of the four amount boxes. If the DECIMALES value for currency "GS"
    ''' in the company is 0 they get 0, otherwise the global CANDECIMALESIMPORTE. Called on every
    ''' record shown.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", "GS", CType(EmpCodigo, Long)) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If
        ' The amount boxes take the count as text.
        TxtMoneda4.TxtMonedaDecimales = CType(canDecimales, String)
        TxtMoneda5.TxtMonedaDecimales = CType(canDecimales, String)
        TxtMoneda6.TxtMonedaDecimales = CType(canDecimales, String)
        TxtMoneda7.TxtMonedaDecimales = CType(canDecimales, String)
    End Sub
#End Region

#Region "Detalle"

    ''' <summary>
    ''' Loads grid line Linea - 1 into the detail fields, so Linea must already hold a valid line
    ''' number, as DataGrid1_MouseUp sets it. TextBox3 receives the branch number stored in
    ''' CodSucursal.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox2.Text = metasBI.Rows(CType(Linea - 1, Integer))("CODANHO")
        TextBox3.Text = metasBI.Rows(CType(Linea - 1, Integer))("CODSUCURSAL")
        FlatComboBox1.Text = metasBI.Rows(CType(Linea - 1, Integer))("MES")
        Label9.Text = metasBI.Rows(CType(Linea - 1, Integer))("DESMES")
        ' Amounts pass through Decimal before reaching the boxes, matching the normalization in
        ' MakeDataSet.
        TxtMoneda4.Text = CType(metasBI.Rows(CType(Linea - 1, Integer))("IMPORTE"), Decimal)
        TxtMoneda5.Text = CType(metasBI.Rows(CType(Linea - 1, Integer))("VERDE"), Decimal)
        TxtMoneda6.Text = CType(metasBI.Rows(CType(Linea - 1, Integer))("AMARILLO"), Decimal)
        TxtMoneda7.Text = CType(metasBI.Rows(CType(Linea - 1, Integer))("ROJO"), Decimal)

        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)


        TextBox3.Focus()

        ' Switches MakeDataSet to overwrite this row on the next save.
        EstadoDetalle = 2   'alterar el detalle alterar los datos de una linea seleccionada en la grilla

    End Sub

    'columnas

    Public Sub CargarColumnas(ByVal codAnho As Integer, ByVal codSucursal As Integer)
        ' Refills metasBI for one year and branch from the DescripcionDet reader, numbering the
        ' lines Lin 1..n in reading order: a reader with three rows gives Lin 1, 2 and 3. Whatever
        ' happens, the Finally block restyles the grid and points it at the table in myDataSet.
        Dim cant As Long
        Try
            cant = 0
            ' Creates and registers the table the first time, so the lookup in the Finally block
            ' finds it.
            If myDataSet.Tables.Contains("Metas_BI") = False Then
                MakeTable()
                myDataSet.Tables.Add(metasBI)
            End If
            ' Existing lines are dropped first, so the grid only ever shows the lines of the
            ' record being loaded.
            metasBI.Rows.Clear()
            Dim dr As SqlClient.SqlDataReader
            Try
                dr = sentMetasBI.DescripcionDet(codAnho, codSucursal)
                While dr.Read
                    Dim mdr As DataRow
                    Dim Lin As Integer = metasBI.Rows.Count + 1
                    mdr = metasBI.NewRow()
                    mdr("Lin") = Lin
                    metasBI.Rows.Add(mdr)

                    metasBI.Rows(Lin - 1)("CODANHO") = dr("CODANHO")
                    ' The CODSUCURSAL column gets the branch number, not the internal code, to
                    ' stay in step with what TextBox3 shows and CargarLinea reads back.
                    metasBI.Rows(Lin - 1)("CODSUCURSAL") = dr("NUMSUCURSAL")
                    metasBI.Rows(Lin - 1)("MES") = dr("MES")
                    metasBI.Rows(Lin - 1)("DESMES") = dr("DESMES")
                    metasBI.Rows(Lin - 1)("IMPORTE") = dr("IMPORTE")
                    metasBI.Rows(Lin - 1)("VERDE") = dr("VERDE")
                    metasBI.Rows(Lin - 1)("AMARILLO") = dr("AMARILLO")
                    metasBI.Rows(Lin - 1)("ROJO") = dr("ROJO")
                End While
                ' Errors while reading are ignored, so the grid shows whatever lines were added
                ' before the failure.
                dr.Close()
            Catch ex As Exception
            End Try
        Finally
            MakeDataStyle()
            ' The source is reached by name in myDataSet, which therefore needs a table called
            ' "Metas_BI" at this point.
            DataGrid1.DataSource = myDataSet.tables("Metas_BI")
        End Try

    End Sub

    ''' <summary>
    ''' Alternative fill from the DsRecorrerDetalle table. Each row is pushed through the detail
    ''' fields and MakeDataSet, so lines are appended only while EstadoDetalle is not 2. Afterwards
    ''' the grid shows metasBI with the last line current, or is emptied when there are no lines.
    ''' </summary>
    Public Sub CargarDetalle()
        LimpiarDetalle()
        Dim dt As DataTable = sentMetasBI.DsRecorrerDetalle(CType(Val(TextBox1.Text), Long), CType(EmpCodigo, Integer))
        metasBI.Rows.Clear()
        Dim a As Integer
        Try
            For a = 0 To dt.Rows.Count - 1
                TextBox2.Text = dt.Rows(a)("CODANHO")
                TextBox3.Text = dt.Rows(a)("CODSUCURSAL")
                Me.FlatComboBox1.Text = dt.Rows(a)("MES")
                TxtMoneda4.Text = dt.Rows(a)("IMPORTE")
                TxtMoneda5.Text = dt.Rows(a)("VERDE")
                TxtMoneda6.Text = dt.Rows(a)("AMARILLO")
                TxtMoneda7.Text = dt.Rows(a)("ROJO")

                ' Goes through MakeDataSet so these rows get the same Lin numbering and amount
                ' normalization as lines typed by hand.
                MakeDataSet()        'llenamos la tabla que devuelve los datos a la grilla
                LimpiarDetalle()
            Next
        Finally
            dt.Rows.Clear()
            MakeDataStyle()
            Try
                If metasBI.Rows.Count <> 0 Then
                    DataGrid1.DataSource = metasBI
                    Dim rowNumber As Integer = metasBI.Rows.Count - 1
                    Dim NewCell As New DataGridCell(rowNumber, 0)
                    DataGrid1.CurrentCell = NewCell
                Else
                    DataGrid1.TableStyles.Clear()
                    DataGrid1.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Unlike the other grid steps, a failure here is shown to the user instead of
                ' being ignored.
                MsgBox(ex.ToString)
            End Try
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Both boxes must hold integer text here: CType fails on empty text, whereas AsignarDataBinds
    ''' reads the same boxes through Val, which gives 0.
    ''' </summary>
    Private Sub CmdCargar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCargar1.Click
        CargarColumnas(CType(TextBox1.Text, Integer), CType(TextBox8.Text, Integer))
    End Sub

    ''' <summary>
    ''' txtFocus works as a command channel: its text says what to do when it receives focus. With
    ''' "linea", the text is first changed to "agregarNuevoDetalle()", so after agregarDetalle the
    ''' second check also matches in the same call and the fields are cleared for the next line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox3.Focus()
        End If
        ' The text stays "agregarNuevoDetalle()" afterwards, so any later focus on txtFocus clears
        ' the detail fields again.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox3.Focus()    'en el campo sucursal
        End If
        ' "nolimpiar" only hands focus back to the branch box without touching the fields.
        If txtFocus.Text = "nolimpiar" Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Saves the typed detail line into the grid. A branch is required; empty amounts become 0 so
    ''' the Decimal conversion in MakeDataSet succeeds. The grid is bound straight to metasBI, and
    ''' the current cell moves to the last line.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox3.Text = "" Then
            Mensaje("Ingrese la Sucursal")
            TextBox3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        If TxtMoneda5.Text = "" Then
            TxtMoneda5.Text = 0
        End If
        If TxtMoneda6.Text = "" Then
            TxtMoneda6.Text = 0
        End If
        If TxtMoneda7.Text = "" Then
            TxtMoneda7.Text = 0
        End If

        ' Appends or overwrites depending on EstadoDetalle, then restyles because the source is
        ' set again just below.
        MakeDataSet()
        MakeDataStyle()
        DataGrid1.DataSource = metasBI 'llenamos la tabla que devuelve los datos a la grilla
        LimpiarDetalle()
        If metasBI.Rows.Count > 0 Then
            Dim rowNumber As Integer = metasBI.Rows.Count - 1
            Dim NewCell As New DataGridCell(rowNumber, 0)
            DataGrid1.CurrentCell = NewCell
        Else
            DataGrid1.TableStyles.Clear()
            DataGrid1.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Clears the line fields for the next entry but keeps the year and Label8, so consecutive
    ''' lines are entered for the same header.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        TextBox3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = 0
        TxtMoneda6.Text = 0
        TxtMoneda7.Text = 0
        Me.FlatComboBox1.Text = ""
        Label9.Text = ""
        TextBox3.Focus()
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = e.KeyCode.Down Then
            TxtMoneda4.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda6.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = e.KeyCode.Down Then
            TxtMoneda5.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda7.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Forces append mode: with Linea -1 and EstadoDetalle 0 the next MakeDataSet adds a row
    ''' instead of overwriting the picked one.
    ''' </summary>
    Private Sub CmdNuevo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo1.Click
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""

        Linea = -1  'nuevo detalle
        EstadoDetalle = 0
        TextBox3.Focus()
    End Sub

    Private Sub CmdGrabar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGrabar1.Click
        GrabarColumnas()
    End Sub

    ''' <summary>
    ''' Goes through txtFocus so adding a line follows the same path as pressing Enter in TxtMoneda7
    ''' or TxtConta1.
    ''' </summary>
    Public Sub GrabarColumnas()
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub CmdBorrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBorrar1.Click
        EliminarColumna()
    End Sub
    Private Sub EliminarColumna()
        If Linea <= 0 Then
            Mensaje("No ha selecionado ningún detalle para eliminar")
        Else
            Dim objeto As New frmMensaje
            objeto.lblMensaje.Text = "¿Desea eliminar la Meta del mes de " & Label9.Text.Trim & " para la Sucursal " & _
            Label8.Text.Trim & " ?"
            objeto.ShowDialog()
            If objeto.DialogResult = DialogResult.Yes Then
                If sentMetasBI.EliminarDet(CType(TextBox1.Text, Long), CType(TextBox3.Tag, String), FlatComboBox1.Text, CType(UsuCodigo, String), CType(EmpCodigo, Long)) Then
                    metasBI.Rows.RemoveAt(CType(Linea - 1, Integer))
                    For i As Integer = 0 To metasBI.Rows.Count - 1
                        metasBI.Rows(i)("Lin") = i + 1
                    Next
                    ' No line is picked after a delete, so a second delete asks for a new
                    ' selection and the next save appends.
                    Linea = -1
                    Mensaje("Registro eliminado correctamente")
                    TextBox2.Text = ""
                    TextBox3.Text = ""
                    TxtMoneda4.Text = ""
                    TxtMoneda5.Text = ""
                    TxtMoneda6.Text = ""
                    TxtMoneda7.Text = ""


                    EstadoDetalle = 0 'para agregar un nuevo detalle ala grilla
                    TextBox3.Focus()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            objeto.Dispose()
        End If 'SI HAY ALGUN DATO SELECCIONADO
    End Sub
#End Region

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

#Region "Plancuentas"

    ''' <summary>
    ''' Checks an account typed into a late-bound control that exposes cuenta, Tag, Reset and Mask.
    ''' "0" means no account: the description is cleared and Tag set to 0. Otherwise Tag gets the
    ''' account code, with " and asentable = 1" added to the company condition. A zero Tag rejects
    ''' the entry, a second query rejects accounts whose ASENTABLE is 0, and the description of an
    ''' accepted account goes to DesPlanCuentas.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim descripcion As String
        If sender.cuenta <> "0" Then
            sender.tag = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, CType(EmpCodigo, String) & "  and asentable = 1")
            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.Focus()
            Else
                If Val(funcion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", CType(sender.Tag, String), CType(EmpCodigo, String))) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()

                    Exit Sub
                End If
                descripcion = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", CType(sender.tag, String), EmpCodigo)
                DesPlanCuentas = descripcion
            End If
        Else
            DesPlanCuentas = ""
            sender.tag = 0
        End If
    End Sub

    Public Sub Buscar_cuenta()
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda6.Focus()
        ElseIf e.KeyCode = e.KeyCode.Down Then
            TxtMoneda5.Focus()
        End If
    End Sub

    Private Sub TxtConta1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    'carga descripcion de cuentas
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Enter adds the current line through txtFocus, the same as in TxtMoneda7.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If tecla = 42 Then
            Dim ds As New DataSet
            Buscar_cuenta()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

    Private Sub FlatComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatComboBox1.KeyDown
        If e.KeyCode = e.KeyCode.Up Then
            TextBox3.Focus()
        ElseIf e.KeyCode = e.KeyCode.Down Then
            TxtMoneda4.Focus()
        End If
    End Sub
#Region "Combo mes"

    ''' <summary>
    ''' Same StringCadena filter as the other boxes; Enter moves on to the amount box.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TxtMoneda4.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = e.KeyCode.Down Then
            TxtMoneda5.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            FlatComboBox1.Focus()
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TxtMoneda5.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Items are the strings "1" to "12", exactly the values FlatComboBox1_Validated knows how to
    ''' name.
    ''' </summary>
    Private Sub CargarComboBoxMes()
        FlatComboBox1.Items.Clear()

        FlatComboBox1.Items.Add("1")
        FlatComboBox1.Items.Add("2")
        FlatComboBox1.Items.Add("3")
        FlatComboBox1.Items.Add("4")
        FlatComboBox1.Items.Add("5")
        FlatComboBox1.Items.Add("6")
        FlatComboBox1.Items.Add("7")
        FlatComboBox1.Items.Add("8")
        FlatComboBox1.Items.Add("9")
        FlatComboBox1.Items.Add("10")
        FlatComboBox1.Items.Add("11")
        FlatComboBox1.Items.Add("12")
    End Sub
    ''' <summary>
    ''' Also called directly with Nothing arguments from Limpiar, Nuevo and the binding methods.
    ''' Only text exactly "1" to "12" changes Label9; anything else, such as "01" or an empty box,
    ''' leaves the previous name. Label9 is what MakeDataSet stores as DesMes and what
    ''' TxtMoneda7_Validated compares with DESMES.
    ''' </summary>
    Private Sub FlatComboBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.Validated
        Select Case CType(FlatComboBox1.Text, String)
            Case "1"
                Label9.Text = "ENERO"
            Case "2"
                Label9.Text = "FEBRERO"
            Case "3"
                Label9.Text = "MARZO"
            Case "4"
                Label9.Text = "ABRIL"
            Case "5"
                Label9.Text = "MAYO"
            Case "6"
                Label9.Text = "JUNIO"
            Case "7"
                Label9.Text = "JULIO"
            Case "8"
                Label9.Text = "AGOSTO"
            Case "9"
                Label9.Text = "SETIEMBRE"
            Case "10"
                Label9.Text = "OCTUBRE"
            Case "11"
                Label9.Text = "NOVIEMBRE"
            Case "12"
                Label9.Text = "DICIEMBRE"
        End Select
    End Sub

#End Region

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = e.KeyCode.Down Then
            TextBox2.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda6.Focus()
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'Para mostrar la descripcion de la Sucursal
        Mensaje(funcion.descripcion_rango(TextBox3, Label8, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CType(EmpCodigo, String)))
        ' Replaces the internal branch code in Tag with the CODSUCURSAL of the typed number;
        ' single quotes are doubled so the text stays inside the SQL string literal.
        TextBox3.Tag = funcion.ExecuteScalar("SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" & Replace(TextBox3.Text.Trim, "'", "''") & "'")
    End Sub

#Region "moneda"

    ''' <summary>
    ''' Amount boxes continue the arrow ring: Up from TxtMoneda4 returns to the month box.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        If e.KeyCode = e.KeyCode.Down Then
            TxtMoneda5.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            FlatComboBox1.Focus()
        End If
    End Sub

    Private Sub TxtMoneda4_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TxtMoneda5.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        If e.KeyCode = e.KeyCode.Down Then
            TxtMoneda6.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda4.Focus()
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TxtMoneda6.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda6_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        If e.KeyCode = e.KeyCode.Down Then
            TxtMoneda7.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda5.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim CADENA As Object
        CADENA = StringCadena
        If InStr(CADENA, Chr(tecla)) = 0 Then tecla = 0 Else If tecla = 13 Then TxtMoneda7.Focus()
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        If e.KeyCode = e.KeyCode.Down Then
            TextBox3.Focus()
        End If
        If e.KeyCode = e.KeyCode.Up Then
            TxtMoneda6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other amount boxes, no StringCadena filter applies here; Enter adds the line
    ''' through txtFocus.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Before a line is added in insert mode, checks whether METAS_BI already has a target for this
    ''' year, branch, month name and company. If one exists, the user is warned, Importe is reset to
    ''' 0 and focus goes back to the branch box.
    ''' </summary>
    Private Sub TxtMoneda7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.Validated
        Dim codSucursal As String = TextBox3.Text.Trim
        ' Resolves the typed branch number to its internal code; quotes are doubled as in
        ' TextBox3_Validated.
        Dim sucursal As String = sentFuncion.ExecuteScalar("SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = '" &
                                                           Replace(codSucursal, "'", "''") & "' ")
        If cmdGrabar.Text = "&Grabar" Then
            ' COUNT(*) returns one row with one value; a branch number with no code is passed as
            ' "" through If(sucursal, "").
            If CLng(sentFuncion.Tabla_Parametros("SELECT COUNT(*) FROM METAS_BI WHERE CODANHO = @ANHO AND CODSUCURSAL = @SUCURSAL AND DESMES = @MES AND CODEMPRESA = @EMPRESA",
                                                 "@ANHO", TextBox2.Text, "@SUCURSAL", If(sucursal, ""), "@MES", Label9.Text, "@EMPRESA", EmpCodigo).Rows(0)(0)) > 0 Then
                Mensaje("La meta para esta sucursal ya fue definida en este mes. Verificar!!!")
                ' Only Importe is reset; the Verde, Amarillo and Rojo values stay as typed.
                TxtMoneda4.Text = 0
                TextBox3.Focus()
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.TextChanged
    End Sub
#End Region

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged

    End Sub
End Class
End Namespace
