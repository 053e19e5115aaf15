Imports System.Xml
Namespace Stock
Partial Public Class ConfigurarProcesoTarjetas

#Region " Código generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' Data-layer object used for both directions:
    ''' DsRecorrerCodigo/DsRecorrerDescripcionProcesoTarjetasConfig load the saved setup, and
    ''' InsertarProcesoTarjetas stores the edited detail table.
    ''' </summary>
    Dim VentasConfig As New SentAjustes.ComprobantesConfig
    ''' <summary>
    ''' Colour names of the two gradient pickers, assigned in ColorChanged and written into the
    ''' Color1/Color2 keys of ElriVo.xml when the form closes.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Source of the Validar_Tabla and Descripcion_Tabla lookups used by the Validated handlers to
    ''' turn typed numbers into codes and descriptions.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentAuditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Used by buscarGrilla to AllTrim grid values before comparing them with the search text.
    ''' </summary>
    Dim sentcadena As New Funcion.Cadenas
    ''' <summary>
    ''' Gate for VerificarDatos: while True the next call reloads from the database and then sets it
    ''' False, so later calls return at once; Grabar sets it back to True to force a reload after
    ''' saving.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    ''' <summary>
    ''' dtCodigo holds the header rows whose CODPROCESO is bound briefly to TextBox2.Tag,
    ''' dtDescripcion holds the saved lines for that code, and dtDetalle is the working table built
    ''' by MakeTable, edited in memory and shown in dgDetalle.
    ''' </summary>
    Private dtCodigo, dtDescripcion, dtDetalle As DataTable
    ''' <summary>
    ''' 1-based line number of the grid row picked with the mouse, read from the Lin column; every
    ''' row access uses Linea - 1, and 0 means no row is selected.
    ''' </summary>
    Private Linea As Integer

    ''' <summary>
    ''' Detail mode: 0 adds a new row, 2 means CargarLinea loaded row Linea and the next MakeDataSet
    ''' overwrites it instead of appending.
    ''' </summary>
    Private EstadoDetalle As Integer
    Public win As WinPopup.WinPopup
    ''' <summary>
    ''' POS handed in by the second constructor. While enviarCodPos is nonzero, Limpiar and
    ''' limpiarDetalle leave TextBox8 and Label12 alone, so every line entered reuses that POS;
    ''' EnviarDatosPOS writes the three values on load.
    ''' </summary>
    Public enviarCodPos As Int64 = 0
    Public enviarNumPos As String = "0"
    Public enviarDesPos As String = "0"
    Private dtListaBuscar As DataTable

    ''' <summary>
    ''' MakeTable has to run before Limpiar, because Limpiar starts by clearing dtDetalle.Rows and
    ''' would fail on a table that was never created.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
        Principal.ConfiguracionProduccion()
    End Sub
    ''' <summary>
    ''' Same setup as the default constructor, except that the POS fields are stored before Limpiar
    ''' runs, so that its enviarCodPos check already sees the passed POS and skips clearing TextBox8
    ''' and Label12.
    ''' </summary>
    Public Sub New(ByVal CodPos As Int64, ByVal NumPos As String, ByVal DesPos As String)
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        Principal.AsignarEventos(Me)
        Configuraciones()
        Principal.ConfiguracionProduccion()

        'Llenamos las variables con los datos enviados
        Me.enviarCodPos = CodPos
        Me.enviarNumPos = NumPos
        Me.enviarDesPos = DesPos
        Limpiar()
    End Sub
#End Region

    ''' <summary>
    ''' Repaints so OnPaintBackground draws the new gradient, then keeps the colour names that
    ''' _Closing saves.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor. A
    ''' zero-sized client area, as when the form is minimized, makes the brush constructor throw;
    ''' the empty Catch then skips painting, and Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim b As Drawing.Brush = Nothing
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a full repaint on resize stretches it to
    ''' the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml next to the executing assembly.
    ''' A missing file or a missing configuration/Usuario node throws here, during construction.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MyAssembly As System.Reflection.Assembly
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemblyPath As String = MyAssembly.Location
        Dim AssemblyFolder As String = AssemblyPath
        AssemblyFolder = System.IO.Path.GetDirectoryName(AssemblyPath)
        ' ElriVo.xml is looked up in the folder of the running assembly, not the current working
        ' directory.
        Dim MyXMLFile As New System.IO.FileInfo(AssemblyFolder & "\ElriVo.xml")
        Dim MyXMLDoc As New XmlDocument
        MyXMLDoc.Load(MyXMLFile.FullName)
        Dim NodoHijo As XmlNode
        ' Each add node under configuration/Usuario is matched by its key attribute against
        ' Me.Name, Me.Name & "Color1" and Me.Name & "Color2"; for a form named X the keys are "X",
        ' "XColor1" and "XColor2". Every add node must carry a key attribute, or GetNamedItem
        ' returns Nothing and .Value throws.
        For Each NodoHijo In MyXMLDoc.Item("configuration").Item("Usuario")
            If NodoHijo.Name = "add" Then
                If NodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the value "1" maximizes; "0" or any other text opens the window in
                    ' Normal state.
                    If NodoHijo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                'Color1 <> ColorPicker.Color
                If NodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored value is a colour name as produced by Color.Name, turned back
                    ' into a colour with Color.FromName.
                    TopLeftColor.Color = Color.FromName(NodoHijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                'BottomRightColor
                If NodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(NodoHijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the window state and colours back to ElriVo.xml. Only existing add nodes are
    ''' updated, and no missing key is created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As System.Reflection.Assembly
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemblyPath As String = MyAssembly.Location
        Dim AssemblyFolder As String = AssemblyPath
        AssemblyFolder = System.IO.Path.GetDirectoryName(AssemblyPath)
        Dim MyXMLFile As New System.IO.FileInfo(AssemblyFolder & "\ElriVo.xml")
        Dim MyXMLDoc As New XmlDocument
        MyXMLDoc.Load(MyXMLFile.FullName)
        Dim NodoHijo As XmlNode
        For Each NodoHijo In MyXMLDoc.Item("configuration").Item("Usuario")
            If NodoHijo.Name = "add" Then
                ' Uses the same key scheme as Configuraciones: "1" is written only when maximized,
                ' so a minimized or normal window is stored as "0".
                If NodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        NodoHijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoHijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                'Color1 <> ColorPicker.Color
                If NodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    NodoHijo.Attributes.GetNamedItem("value").Value = Color1
                End If
                'BottomRightColor
                If NodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    NodoHijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back over the same file, so every other section keeps what
        ' was loaded.
        MyXMLDoc.Save(MyXMLFile.FullName)
    End Sub

    ''' <summary>
    ''' Hooked up in Texto with KeyPreview on, so pressing Escape (character 27) in any child
    ''' control closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates dtCodigo and dtDescripcion, which VerificarDatos clears before
    ''' reloading; EnviarDatosPOS runs after the load so a passed POS replaces any POS left in
    ''' TextBox8 by the loaded lines.
    ''' </summary>
    Private Sub ConfigurarCuentasProceso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Limpiar()
        Me.VerificarDatos()
        Me.EnviarDatosPOS()
        Me.ActiveControl = TxtMoneda1
    End Sub


    ''' <summary>
    ''' Sets captions and tooltips, creates the working tables, fills the search combo and attaches
    ''' the Escape handler.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label2.Text = "Entidad Procesadora"
        Me.Label3.Text = "Nº de Cuenta Bancaria"
        Me.Label5.Text = "Tipo de Crédito"
        Me.Label4.Text = "Afecta Caja"
        Me.Label9.Text = "Tipo de Egreso"
        Me.Label11.Text = "POS"
        Me.Label15.Text = "Porcentaje Comisión"
        Me.Label16.Text = "Porcentaje IVA s/Comisión"
        Me.Label17.Text = "Porcentaje Renta s/IVA s/Comisión"
        Me.Label20.Text = "Porcentaje Comisión DÉB."
        Me.Label21.Text = "Porcentaje IVA s/Comisión DÉB."
        Me.Label22.Text = "Porcentaje Renta s/IVA s/Comisión DÉB."
        Me.GroupBox2.Text = "Tipo Tarjeta"
        Me.RadioButton1.Text = "Débito"
        Me.RadioButton2.Text = "Crédito"
        Me.dgDetalle.CaptionText = "POS"
        'buscadores
        dtListaBuscar = New DataTable("LISTA")
        Me.ComboBox1.Items.Clear()
        Try
            ' The combo only ever gets the single item "CODIGO"; the Try keeps a failure to select
            ' index 0 from stopping the load.
            CargarComboBusqueda()
            Me.ComboBox1.SelectedIndex = 0
        Catch ex As Exception
        End Try

        Tool1.SetToolTip(cmdProcesar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdSalir, "Cancela la acción actual")
        Tool1.SetToolTip(btnAgregarLinea, "Agrega una línea")
        Tool1.SetToolTip(btnEliminarLinea, "Elimina la línea seleccionada")
        ' KeyPreview lets the form's KeyPress, and with it Salir, see keys before the focused
        ' control does.
        Me.KeyPreview = True
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub

    Private Sub CargarComboBusqueda()
        Me.ComboBox1.Items.Add("CODIGO")
    End Sub

    ''' <summary>
    ''' Resets the whole screen: empties dtDetalle and detaches it from the grid, clears every entry
    ''' field and label, sets the percentage boxes to five decimals and selects Débito. Linea and
    ''' EstadoDetalle are not touched here; Grabar resets them itself before calling this.
    ''' </summary>
    Private Sub Limpiar()

        dtDetalle.Rows.Clear()
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing

        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""

        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""
        Me.TextBox13.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda1.TxtMonedaDecimales = 5
        Me.TxtMoneda2.TxtMonedaDecimales = 5

        Me.TextBox1.Tag = 0
        Me.TextBox6.Tag = 0
        Me.TextBox13.Tag = 0


        Me.TxtConta1.Tag = 0
        Me.TxtConta1.Reset = True
        Me.Label1.Text = ""
        Me.Label6.Text = ""
        Me.Label7.Text = ""
        Me.Label8.Text = ""
        Me.Label10.Text = ""
        Me.Label13.Text = ""
        Me.Label14.Text = ""
        Me.Label18.Text = ""
        Me.Label19.Text = ""
        Me.Label24.Text = ""
        Me.Label6.Tag = 0
        Me.Label8.Tag = 0
        Me.RadioButton1.Checked = True
        Me.RadioButton2.Checked = False
        ' TextBox8 is read-only, so a POS can only arrive through the asterisk lookup, a loaded
        ' line or the constructor.
        Me.TextBox8.ReadOnly = True
        ' With a POS passed in, its number and description survive the reset.
        If Me.enviarCodPos = 0 Then
            Me.TextBox8.Tag = 0
            Me.TextBox8.Text = ""
            Me.Label12.Tag = 0
            Me.Label12.Text = ""
        End If
        Me.TxtMoneda1.Focus()
    End Sub

    ''' <summary>
    ''' Loads the stored configuration only while CargarDatos is True, then lowers the flag. The
    ''' table returned for Principal.EmpCodigo replaces dtCodigo, and AsignarDataBinds rebuilds
    ''' dtDetalle from it.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = VentasConfig.DsRecorrerCodigoProcesoTarjetasConfig(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Puts the constructor-supplied POS into the POS field; with the default constructor
    ''' enviarCodPos is 0 and nothing changes.
    ''' </summary>
    Private Sub EnviarDatosPOS()
        If Me.enviarCodPos > 0 Then
            Me.TextBox8.Tag = Me.enviarCodPos
            Me.TextBox8.Text = Me.enviarNumPos
            Me.Label12.Text = Me.enviarDesPos
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds dtDetalle from the database. A temporary binding copies CODPROCESO from the current
    ''' dtCodigo row into TextBox2.Tag, and that code selects the saved lines in dtDescripcion. Each
    ''' line is written into the entry controls, appended by MakeDataSet as if typed, and the
    ''' controls are cleared again. The binding is removed at the end.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()

        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtCodigo, "CODPROCESO"))
        dtDescripcion.Rows.Clear()
        ' Val turns the bound tag into the numeric process code passed to the line query.
        dtDescripcion = VentasConfig.DsRecorrerDescripcionProcesoTarjetasConfig(Val(Me.TextBox2.Tag), Principal.EmpCodigo)
        limpiarDetalle()
        ' Try/Finally with no Catch: if copying a row fails, the grid is still set up with the
        ' rows added so far, and the exception then reaches the caller.
        Try
            Dim filas As Integer = Me.dtDescripcion.Rows.Count - 1
            For i As Integer = 0 To filas
                Me.TextBox3.Tag = Me.dtDescripcion.Rows(i).Item("CODPROCESADORA")
                Me.TextBox3.Text = Me.dtDescripcion.Rows(i).Item("NUMPROCESADORA")
                Me.Label1.Text = Me.dtDescripcion.Rows(i).Item("DESPROCESADORA")
                Me.TextBox1.Tag = Me.dtDescripcion.Rows(i).Item("CODCUENTABANCARIA")
                Me.TextBox1.Text = Me.dtDescripcion.Rows(i).Item("NUMCUENTABANCARIA")
                Me.Label6.Text = Me.dtDescripcion.Rows(i).Item("DESCUENTABANCARIA")
                Me.TextBox4.Tag = Me.dtDescripcion.Rows(i).Item("CODTIPOCREDITO")
                Me.TextBox4.Text = Me.dtDescripcion.Rows(i).Item("NUMTIPOCREDITO")
                Me.Label7.Text = Me.dtDescripcion.Rows(i).Item("DESTIPOCREDITO")
                ' The cash box keeps two values: NUMCAJA goes into the tag and NUMEROCAJA into the
                ' text, matching the NumCaja and NumeroCaja columns.
                Me.TextBox5.Tag = Me.dtDescripcion.Rows(i).Item("NUMCAJA")
                Me.TextBox5.Text = Me.dtDescripcion.Rows(i).Item("NUMEROCAJA")
                Me.Label8.Text = Me.dtDescripcion.Rows(i).Item("DESCOBRADOR")
                ' Card type code into the tag and its text into the box; MakeDataSet stores them
                ' as TipoTarjeta and DesTipoTarjeta.
                Me.TextBox6.Tag = Me.dtDescripcion.Rows(i).Item("TIPOTARJETA")
                Me.TextBox6.Text = Me.dtDescripcion.Rows(i).Item("TIPOTARJETADES")
                Me.Label6.Tag = Me.dtDescripcion.Rows(i).Item("CODBANCO")
                Me.TextBox7.Tag = Me.dtDescripcion.Rows(i).Item("CODTIPOEGRESO")
                Me.TextBox7.Text = Me.dtDescripcion.Rows(i).Item("NUMTIPOEGRESO")
                Me.Label10.Text = Me.dtDescripcion.Rows(i).Item("DESTIPOEGRESO")
                Me.TextBox8.Tag = Me.dtDescripcion.Rows(i).Item("CODPOS")
                Me.TextBox8.Text = Me.dtDescripcion.Rows(i).Item("NUMPOS")
                Me.Label12.Text = Me.dtDescripcion.Rows(i).Item("DESPOS")
                Me.TxtMoneda1.Text = Me.dtDescripcion.Rows(i).Item("PORCENTAJECOMISION")
                ' The PORIVA and PORRENTA values fill the tags that MakeDataSet stores in the
                ' CodIva and CodTipoReten columns; the debit pair below works the same way.
                Me.TextBox9.Tag = Me.dtDescripcion.Rows(i).Item("PORIVA")
                Me.TextBox9.Text = Me.dtDescripcion.Rows(i).Item("NUMIVA")
                Me.Label13.Text = Me.dtDescripcion.Rows(i).Item("DESIVA")
                Me.TextBox10.Tag = Me.dtDescripcion.Rows(i).Item("PORRENTA")
                Me.TextBox10.Text = Me.dtDescripcion.Rows(i).Item("NUMTIPORETEN")
                Me.Label14.Text = Me.dtDescripcion.Rows(i).Item("DESTIPORETEN")
                Me.TxtMoneda2.Text = Me.dtDescripcion.Rows(i).Item("PORCENTAJECOMISIONDEB")
                Me.TextBox11.Tag = Me.dtDescripcion.Rows(i).Item("PORIVADEB")
                Me.TextBox11.Text = Me.dtDescripcion.Rows(i).Item("NUMIVADEB")
                Me.Label18.Text = Me.dtDescripcion.Rows(i).Item("DESIVADEB")
                Me.TextBox12.Tag = Me.dtDescripcion.Rows(i).Item("PORRENTADEB")
                Me.TextBox12.Text = Me.dtDescripcion.Rows(i).Item("NUMTIPORETENDEB")
                Me.Label19.Text = Me.dtDescripcion.Rows(i).Item("DESTIPORETENDEB")
                'Verificamos el tipo de tarjeta
                If Me.RadioButton1.Tag <> 0 Then
                    If Me.RadioButton1.Tag = 1 Then
                        Me.RadioButton1.Checked = True
                        Me.RadioButton2.Checked = False
                    Else
                        Me.RadioButton1.Checked = False
                        Me.RadioButton2.Checked = True
                    End If
                Else
                    Me.RadioButton1.Checked = True
                    Me.RadioButton2.Checked = False
                End If
                ' EstadoDetalle is 0 during a load, so each saved line is appended as a new row,
                ' with Lin numbered 1, 2, 3 in the order returned.
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            ' The table style has to be in place before DataSource is set, so the grid shows the
            ' styled columns.
            MakeDataStyle()
            Me.dgDetalle.DataSource = Me.dtDetalle
            ' With rows, the current cell moves to the last row; with none, the style and source
            ' are removed so the grid shows empty.
            If dtDetalle.Rows.Count <> 0 Then
                Dim filas As Integer = Me.dtDetalle.Rows.Count - 1
                Dim oDataGridCell As New DataGridCell(filas, 0)
                Me.dgDetalle.CurrentCell = oDataGridCell
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If
        End Try
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Removes every binding on the form and its entry controls. Leaving the CODPROCESO binding in
    ''' place would tie TextBox2 to dtCodigo, and a second AsignarDataBinds call would try to add
    ''' another binding for the same Tag property, which WinForms rejects.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()

        Me.Label1.DataBindings.Clear()
        Me.Label6.DataBindings.Clear()
        Me.Label7.DataBindings.Clear()
        Me.Label8.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
        Me.Label13.DataBindings.Clear()
        Me.Label14.DataBindings.Clear()
        Me.Label18.DataBindings.Clear()
        Me.Label19.DataBindings.Clear()

        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()

        Me.TxtConta1.DataBindings.Clear()
        Me.RadioButton1.DataBindings.Clear()
        Me.RadioButton2.DataBindings.Clear()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Grabar()
    End Sub

    ''' <summary>
    ''' Saves the whole detail table in one call, together with Principal.EmpCodigo,
    ''' Principal.UsuCodigo and the card type picked on the form. On failure it reports and returns
    ''' with the grid and fields unchanged, so the user can try again; on success it clears
    ''' everything and reloads from the database.
    ''' </summary>
    Sub Grabar()
        Dim Texto As String
        Dim Tipo As Long
        Texto = "&Grabar"
        ' Comprobamos la clase de tarjetas
        If RadioButton1.Checked Then
            Tipo = 1
        Else
            Tipo = 2
        End If

        If Texto = "&Grabar" Then
            If VentasConfig.InsertarProcesoTarjetas(Principal.EmpCodigo, Principal.UsuCodigo, Me.dtDetalle, Tipo) Then
                Principal.Mensaje("Registro guardado correctamente")
            Else
                Principal.Mensaje("Registro no se ha guardado")
                Exit Sub
            End If
        End If

        ' Linea and EstadoDetalle go back to "nothing selected, add mode" so the reloaded grid
        ' starts fresh.
        dtDescripcion.Rows.Clear()
        dtDetalle.Rows.Clear()
        Linea = 0
        EstadoDetalle = 0
        ' Must be set before VerificarDatos, which otherwise returns without reloading.
        CargarDatos = True
        Limpiar()
        VerificarDatos()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The add is routed through txtFocus: the marker text "linea" tells its GotFocus handler to
    ''' build the line.
    ''' </summary>
    Private Sub btnAgregarLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarLinea.Click
        Me.txtFocus.Text = "linea"
        Me.txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Adds a line only when the marker is "linea". After an add the marker stays "nolimpiar", so
    ''' later visits to txtFocus, by Tab for example, only send focus to TxtMoneda1 and add nothing.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' agregarDetalle clears the entry fields itself only when the line is added, so the
            ' fields are kept when validation rejects the line.
            txtFocus.Text = "nolimpiar"
            Me.agregarDetalle()
            Me.TxtMoneda1.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            Me.TxtMoneda1.Focus()
        End If
    End Sub

    'detalle
    Sub agregarDetalle()
        ' Checks the required fields in screen order (processor, account, credit type, cash box,
        ' egress type, POS, then the credit and debit percentage fields) and stops at the first
        ' empty one with a message and focus on it. Only Text lengths are checked, not tags; the
        ' card type is not checked because the radio handlers always fill TextBox6.
        Dim i As Integer
        ' Controlamos que no se repita el codigo

        If Me.TextBox3.Text.Length = 0 Then
            Principal.Mensaje("Ingrese una Entidad Procesadora")
            Me.TextBox3.Focus()
        ElseIf Me.TextBox1.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Número de Cuenta")
            Me.TextBox1.Focus()
        ElseIf Me.TextBox4.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Tipo de Crédito")
            Me.TextBox4.Focus()
        ElseIf Me.TextBox5.Text.Length = 0 Then
            Principal.Mensaje("Ingrese una Caja")
            Me.TextBox5.Focus()
        ElseIf Me.TextBox7.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Tipo de Egreso")
            Me.TextBox7.Focus()
        ElseIf Me.TextBox8.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un POS")
            Me.TextBox8.Focus()
        ElseIf Me.TxtMoneda1.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Porcentaje de Comisión")
            Me.TxtMoneda1.Focus()
        ElseIf Me.TextBox9.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Porcentaje de IVA")
            Me.TextBox9.Focus()
        ElseIf Me.TextBox10.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Porcentaje de Renta")
            Me.TextBox10.Focus()
        ElseIf Me.TxtMoneda2.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Porcentaje de Comisión Débito")
            Me.TxtMoneda2.Focus()
        ElseIf Me.TextBox11.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Porcentaje de IVA Débito")
            Me.TextBox11.Focus()
        ElseIf Me.TextBox12.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Porcentaje de Renta Débito")
            Me.TextBox12.Focus()
        Else
            ' Duplicate check over the rows, with i 1-based. In edit mode the row being edited (i
            ' = Linea) is skipped and a match needs POS, processor, account, credit type, cash box
            ' number and card type all equal. In add mode only POS, processor, account and card
            ' type are compared. Example: a row with POS 10, processor 1, account 100, Débito
            ' blocks a new line with those four values whatever its cash box, while an edited line
            ' differing only in cash box is accepted.
            For i = 1 To dtDetalle.Rows.Count
                If EstadoDetalle = 2 And Not (i = Linea) Then 'Primero Editar Controlar
                    If dtDetalle.Rows(i - 1).Item("NumPos") = Me.TextBox8.Text And dtDetalle.Rows(i - 1).Item("NumProcesadora") = Me.TextBox3.Text And dtDetalle.Rows(i - 1).Item("NumNumCuenta") = Me.TextBox1.Text And dtDetalle.Rows(i - 1).Item("NumTipoCredito") = Me.TextBox4.Text And dtDetalle.Rows(i - 1).Item("NumeroCaja") = Me.TextBox5.Text And dtDetalle.Rows(i - 1).Item("TipoTarjeta") = Me.TextBox6.Tag Then
                        Principal.Mensaje("Ya existe este código en el detalle, ATENCIÓN!")
                        Me.TextBox3.Focus()
                        Exit Sub
                    End If
                ElseIf EstadoDetalle = 0 Then
                    If dtDetalle.Rows(i - 1).Item("NumPos") = Me.TextBox8.Text And dtDetalle.Rows(i - 1).Item("NumProcesadora") = Me.TextBox3.Text And dtDetalle.Rows(i - 1).Item("NumNumCuenta") = Me.TextBox1.Text And dtDetalle.Rows(i - 1).Item("TipoTarjeta") = Me.TextBox6.Tag Then
                        Principal.Mensaje("Ya existe un POS con: esta CTA. BANCARIA, este TIPO DE TARJETA, esta PROCESADORA. Favor verificar.")
                        Me.TextBox3.Focus()
                        Exit Sub
                    End If
                End If
            Next i
            ' Only a line that passes both checks reaches this point, so the entry fields are
            ' cleared only on success.
            MakeDataSet()
            MakeDataStyle()
            limpiarDetalle()
            If dtDetalle.Rows.Count > 0 Then
                Me.dgDetalle.DataSource = Me.dtDetalle
                Dim filas As Integer = Me.dtDetalle.Rows.Count - 1
                Dim oDataGridCell As New DataGridCell(filas, 0)
                Me.dgDetalle.CurrentCell = oDataGridCell
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the schema of the working table. Lin holds the 1-based line number that the grid
    ''' shows first and that dgDetalle_MouseUp reads back into Linea. The Int16 columns convert
    ''' whatever tag is assigned, so a tag that is not numeric, or lies outside -32768 to 32767,
    ''' throws on assignment. The percentages are kept as strings, in the text form the money boxes
    ''' produce, and CargarLinea converts them back.
    ''' </summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("dtDetalle")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodProcesadora As New DataColumn("CodProcesadora", GetType(System.Int16))
        Dim NumProcesadora As New DataColumn("NumProcesadora", GetType(System.String))
        Dim DesProcesadora As New DataColumn("DesProcesadora", GetType(System.String))
        ' Stored as a string because TextBox1.Tag holds the account number text returned by
        ' Descripcion_Tabla, not a numeric key.
        Dim CodNumCuenta As New DataColumn("CodNumCuenta", GetType(System.String))
        Dim NumNumCuenta As New DataColumn("NumNumCuenta", GetType(System.String))
        Dim DesNumCuenta As New DataColumn("DesNumCuenta", GetType(System.String))
        Dim CodTipoCredito As New DataColumn("CodTipoCredito", GetType(System.Int16))
        Dim NumTipoCredito As New DataColumn("NumTipoCredito", GetType(System.String))
        Dim DesTipoCredito As New DataColumn("DesTipoCredito", GetType(System.String))
        Dim NumCaja As New DataColumn("NumCaja", GetType(System.Int16))
        Dim NumeroCaja As New DataColumn("NumeroCaja", GetType(System.String))
        Dim DesCobrador As New DataColumn("DesCobrador", GetType(System.String))
        Dim TipoTarjeta As New DataColumn("TipoTarjeta", GetType(System.Int16))
        Dim DesTipoTarjeta As New DataColumn("DesTipoTarjeta", GetType(System.String))
        Dim CodBanco As New DataColumn("CodBanco", GetType(System.Int16))
        Dim CodTipoEgreso As New DataColumn("CodTipoEgreso", GetType(System.Int16))
        Dim NumTipoEgreso As New DataColumn("NumTipoEgreso", GetType(System.String))
        Dim DesTipoEgreso As New DataColumn("DesTipoEgreso", GetType(System.String))
        Dim CodPos As New DataColumn("CodPos", GetType(System.Int16))
        Dim NumPos As New DataColumn("NumPos", GetType(System.String))
        Dim DesPos As New DataColumn("DesPos", GetType(System.String))
        Dim PorcentajeComision As New DataColumn("PorcentajeComision", GetType(System.String))
        Dim CodIva As New DataColumn("CodIva", GetType(System.Int16))
        Dim NumIva As New DataColumn("NumIva", GetType(System.String))
        Dim DesIva As New DataColumn("DesIva", GetType(System.String))
        Dim CodTipoReten As New DataColumn("CodTipoReten", GetType(System.Int16))
        Dim NumTipoReten As New DataColumn("NumTipoReten", GetType(System.String))
        Dim DesTipoReten As New DataColumn("DesTipoReten", GetType(System.String))
        Dim PorcentajeComisionDeb As New DataColumn("PorcentajeComisionDeb", GetType(System.String))
        Dim CodIvaDeb As New DataColumn("CodIvaDeb", GetType(System.Int16))
        Dim NumIvaDeb As New DataColumn("NumIvaDeb", GetType(System.String))
        Dim DesIvaDeb As New DataColumn("DesIvaDeb", GetType(System.String))
        Dim CodTipoRetenDeb As New DataColumn("CodTipoRetenDeb", GetType(System.Int16))
        Dim NumTipoRetenDeb As New DataColumn("NumTipoRetenDeb", GetType(System.String))
        Dim DesTipoRetenDeb As New DataColumn("DesTipoRetenDeb", GetType(System.String))

        dtDetalle.Columns.Add(Lin)
        dtDetalle.Columns.Add(CodProcesadora)
        dtDetalle.Columns.Add(NumProcesadora)
        dtDetalle.Columns.Add(DesProcesadora)
        dtDetalle.Columns.Add(CodNumCuenta)
        dtDetalle.Columns.Add(NumNumCuenta)
        dtDetalle.Columns.Add(DesNumCuenta)
        dtDetalle.Columns.Add(CodTipoCredito)
        dtDetalle.Columns.Add(NumTipoCredito)
        dtDetalle.Columns.Add(DesTipoCredito)
        dtDetalle.Columns.Add(NumCaja)
        dtDetalle.Columns.Add(NumeroCaja)
        dtDetalle.Columns.Add(DesCobrador)
        dtDetalle.Columns.Add(TipoTarjeta)
        dtDetalle.Columns.Add(DesTipoTarjeta)
        dtDetalle.Columns.Add(CodBanco)
        dtDetalle.Columns.Add(CodTipoEgreso)
        dtDetalle.Columns.Add(NumTipoEgreso)
        dtDetalle.Columns.Add(DesTipoEgreso)
        dtDetalle.Columns.Add(CodPos)
        dtDetalle.Columns.Add(NumPos)
        dtDetalle.Columns.Add(DesPos)
        dtDetalle.Columns.Add(PorcentajeComision)
        dtDetalle.Columns.Add(CodIva)
        dtDetalle.Columns.Add(NumIva)
        dtDetalle.Columns.Add(DesIva)
        dtDetalle.Columns.Add(CodTipoReten)
        dtDetalle.Columns.Add(NumTipoReten)
        dtDetalle.Columns.Add(DesTipoReten)
        dtDetalle.Columns.Add(PorcentajeComisionDeb)
        dtDetalle.Columns.Add(CodIvaDeb)
        dtDetalle.Columns.Add(NumIvaDeb)
        dtDetalle.Columns.Add(DesIvaDeb)
        dtDetalle.Columns.Add(CodTipoRetenDeb)
        dtDetalle.Columns.Add(NumTipoRetenDeb)
        dtDetalle.Columns.Add(DesTipoRetenDeb)
    End Sub

    ''' <summary>
    ''' Copies the entry controls into dtDetalle. In edit mode it overwrites row Linea - 1 and then
    ''' returns to add mode, so the next line is appended. In add mode it appends a row with Lin set
    ''' to the new count.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            'Si estoy editando
            dtDetalle.Rows(Linea - 1).Item("CodProcesadora") = Me.TextBox3.Tag
            dtDetalle.Rows(Linea - 1).Item("NumProcesadora") = Me.TextBox3.Text
            dtDetalle.Rows(Linea - 1).Item("DesProcesadora") = Me.Label1.Text
            dtDetalle.Rows(Linea - 1).Item("CodNumCuenta") = Me.TextBox1.Tag
            dtDetalle.Rows(Linea - 1).Item("NumNumCuenta") = Me.TextBox1.Text
            dtDetalle.Rows(Linea - 1).Item("DesNumCuenta") = Me.Label6.Text
            dtDetalle.Rows(Linea - 1).Item("CodTipoCredito") = Me.TextBox4.Tag
            dtDetalle.Rows(Linea - 1).Item("NumTipoCredito") = Me.TextBox4.Text
            dtDetalle.Rows(Linea - 1).Item("DesTipoCredito") = Me.Label7.Text
            dtDetalle.Rows(Linea - 1).Item("NumCaja") = Me.TextBox5.Tag
            dtDetalle.Rows(Linea - 1).Item("NumeroCaja") = Me.TextBox5.Text
            dtDetalle.Rows(Linea - 1).Item("DesCobrador") = Me.Label8.Text
            dtDetalle.Rows(Linea - 1).Item("TipoTarjeta") = Me.TextBox6.Tag
            dtDetalle.Rows(Linea - 1).Item("DesTipoTarjeta") = Me.TextBox6.Text
            dtDetalle.Rows(Linea - 1).Item("CodBanco") = Me.Label6.Tag
            dtDetalle.Rows(Linea - 1).Item("CodTipoEgreso") = Me.TextBox7.Tag
            dtDetalle.Rows(Linea - 1).Item("NumTipoEgreso") = Me.TextBox7.Text
            dtDetalle.Rows(Linea - 1).Item("DesTipoEgreso") = Me.Label10.Text
            dtDetalle.Rows(Linea - 1).Item("CodPos") = Me.TextBox8.Tag
            dtDetalle.Rows(Linea - 1).Item("NumPos") = Me.TextBox8.Text
            dtDetalle.Rows(Linea - 1).Item("DesPos") = Me.Label12.Text
            dtDetalle.Rows(Linea - 1).Item("PorcentajeComision") = Me.TxtMoneda1.Text
            dtDetalle.Rows(Linea - 1).Item("CodIva") = Me.TextBox9.Tag
            dtDetalle.Rows(Linea - 1).Item("NumIva") = Me.TextBox9.Text
            dtDetalle.Rows(Linea - 1).Item("DesIva") = Me.Label13.Text
            dtDetalle.Rows(Linea - 1).Item("CodTipoReten") = Me.TextBox10.Tag
            dtDetalle.Rows(Linea - 1).Item("NumTipoReten") = Me.TextBox10.Text
            dtDetalle.Rows(Linea - 1).Item("DesTipoReten") = Me.Label14.Text
            dtDetalle.Rows(Linea - 1).Item("PorcentajeComisionDeb") = Me.TxtMoneda2.Text
            dtDetalle.Rows(Linea - 1).Item("CodIvaDeb") = Me.TextBox11.Tag
            dtDetalle.Rows(Linea - 1).Item("NumIvaDeb") = Me.TextBox11.Text
            dtDetalle.Rows(Linea - 1).Item("DesIvaDeb") = Me.Label18.Text
            dtDetalle.Rows(Linea - 1).Item("CodTipoRetenDeb") = Me.TextBox12.Tag
            dtDetalle.Rows(Linea - 1).Item("NumTipoRetenDeb") = Me.TextBox12.Text
            dtDetalle.Rows(Linea - 1).Item("DesTipoRetenDeb") = Me.Label19.Text
            ' Clearing the selection here means a later Eliminar or add does not act on the row
            ' just edited.
            Linea = 0
            EstadoDetalle = 0
        Else
            'Si estoy agregando un item
            Dim NewDetalle As DataRow
            Dim I As Integer
            I = dtDetalle.Rows.Count + 1
            NewDetalle = dtDetalle.NewRow()
            NewDetalle.Item("Lin") = I
            dtDetalle.Rows.Add(NewDetalle)
            dtDetalle.Rows(I - 1).Item("CodProcesadora") = Me.TextBox3.Tag
            dtDetalle.Rows(I - 1).Item("NumProcesadora") = Me.TextBox3.Text
            dtDetalle.Rows(I - 1).Item("DesProcesadora") = Me.Label1.Text
            dtDetalle.Rows(I - 1).Item("CodNumCuenta") = Me.TextBox1.Tag
            dtDetalle.Rows(I - 1).Item("NumNumCuenta") = Me.TextBox1.Text
            dtDetalle.Rows(I - 1).Item("DesNumCuenta") = Me.Label6.Text
            dtDetalle.Rows(I - 1).Item("CodTipoCredito") = Me.TextBox4.Tag
            dtDetalle.Rows(I - 1).Item("NumTipoCredito") = Me.TextBox4.Text
            dtDetalle.Rows(I - 1).Item("DesTipoCredito") = Me.Label7.Text
            dtDetalle.Rows(I - 1).Item("NumCaja") = Me.TextBox5.Tag
            dtDetalle.Rows(I - 1).Item("NumeroCaja") = Me.TextBox5.Text
            dtDetalle.Rows(I - 1).Item("DesCobrador") = Me.Label8.Text
            dtDetalle.Rows(I - 1).Item("TipoTarjeta") = Me.TextBox6.Tag
            dtDetalle.Rows(I - 1).Item("DesTipoTarjeta") = Me.TextBox6.Text
            dtDetalle.Rows(I - 1).Item("CodBanco") = Me.Label6.Tag
            dtDetalle.Rows(I - 1).Item("CodTipoEgreso") = Me.TextBox7.Tag
            dtDetalle.Rows(I - 1).Item("NumTipoEgreso") = Me.TextBox7.Text
            dtDetalle.Rows(I - 1).Item("DesTipoEgreso") = Me.Label10.Text
            dtDetalle.Rows(I - 1).Item("CodPos") = Me.TextBox8.Tag
            dtDetalle.Rows(I - 1).Item("NumPos") = Me.TextBox8.Text
            dtDetalle.Rows(I - 1).Item("DesPos") = Me.Label12.Text
            dtDetalle.Rows(I - 1).Item("PorcentajeComision") = Me.TxtMoneda1.Text
            dtDetalle.Rows(I - 1).Item("CodIva") = Me.TextBox9.Tag
            dtDetalle.Rows(I - 1).Item("NumIva") = Me.TextBox9.Text
            dtDetalle.Rows(I - 1).Item("DesIva") = Me.Label13.Text
            dtDetalle.Rows(I - 1).Item("CodTipoReten") = Me.TextBox10.Tag
            dtDetalle.Rows(I - 1).Item("NumTipoReten") = Me.TextBox10.Text
            dtDetalle.Rows(I - 1).Item("DesTipoReten") = Me.Label14.Text
            dtDetalle.Rows(I - 1).Item("PorcentajeComisionDeb") = Me.TxtMoneda2.Text
            dtDetalle.Rows(I - 1).Item("CodIvaDeb") = Me.TextBox11.Tag
            dtDetalle.Rows(I - 1).Item("NumIvaDeb") = Me.TextBox11.Text
            dtDetalle.Rows(I - 1).Item("DesIvaDeb") = Me.Label18.Text
            dtDetalle.Rows(I - 1).Item("CodTipoRetenDeb") = Me.TextBox12.Tag
            dtDetalle.Rows(I - 1).Item("NumTipoRetenDeb") = Me.TextBox12.Text
            dtDetalle.Rows(I - 1).Item("DesTipoRetenDeb") = Me.Label19.Text
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid style for dtDetalle. MappingName must equal the table name set in MakeTable,
    ''' or the style is ignored and every column shows. Lin must remain column 0, because
    ''' dgDetalle_MouseUp reads Linea from that column. Only number and description columns are
    ''' shown; the Cod columns and CodBanco stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim Table As DataGridTableStyle
        Dim ColLin, ColCod, ColNom, ColNumCta, ColNomCta As DataGridTextBoxColumn
        Dim ColTipoCra, ColTipoEg As DataGridTextBoxColumn

        Table = New DataGridTableStyle()
        Table.MappingName = "dtDetalle"
        Table.AlternatingBackColor = Color.LightGray
        ' With sorting off, the display order equals the table order, which is what lets MouseUp
        ' and CargarLinea reach a row through Lin - 1.
        Table.AllowSorting = False

        ColLin = New DataGridTextBoxColumn
        ColLin.MappingName = "Lin"
        ColLin.HeaderText = "Nº"
        ColLin.Width = 25
        Table.GridColumnStyles.Add(ColLin)

        ColCod = New DataGridTextBoxColumn
        ColCod.MappingName = "NumPos"
        ColCod.HeaderText = "Cód. POS"
        ColCod.Width = 70
        ColCod.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColCod)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesPos"
        ' Shows the POS description next to the Cód. POS column with no header of its own.
        ColNom.HeaderText = ""
        ColNom.Width = 110
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "PorcentajeComision"
        ColNom.HeaderText = "% Comisión Créd."
        ColNom.Width = 110
        ColNom.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesIva"
        ColNom.HeaderText = "IVA Créd."
        ColNom.Width = 100
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesTipoReten"
        ColNom.HeaderText = "Cód. Retención Créd."
        ColNom.Width = 130
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "PorcentajeComisionDeb"
        ColNom.HeaderText = "% Comisión Déb."
        ColNom.Width = 110
        ColNom.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesIvaDeb"
        ColNom.HeaderText = "IVA Déb."
        ColNom.Width = 100
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesTipoRetenDeb"
        ColNom.HeaderText = "Cód. Retención Déb."
        ColNom.Width = 130
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "NumProcesadora"
        ColNom.HeaderText = "Cód. Procesadora"
        ColNom.Width = 110
        ColNom.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesProcesadora"
        ColNom.HeaderText = "Entidad"
        ColNom.Width = 100
        Table.GridColumnStyles.Add(ColNom)

        ColNumCta = New DataGridTextBoxColumn
        ColNumCta.MappingName = "NumNumCuenta"
        ColNumCta.HeaderText = "Cód. Cuenta"
        ColNumCta.Width = 90
        ColNumCta.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColNumCta)

        ColNomCta = New DataGridTextBoxColumn
        ColNomCta.MappingName = "DesNumCuenta"
        ColNomCta.HeaderText = "Cuenta Bancaria"
        ColNomCta.Width = 250
        Table.GridColumnStyles.Add(ColNomCta)

        ColTipoCra = New DataGridTextBoxColumn
        ColTipoCra.MappingName = "NumTipoCredito"
        ColTipoCra.HeaderText = "Cód. Tipo Crédito"
        ColTipoCra.Width = 110
        ColTipoCra.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColTipoCra)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesTipoCredito"
        ColNom.HeaderText = "Tipo Crédito"
        ColNom.Width = 150
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "NumeroCaja"
        ColNom.HeaderText = "Número Caja"
        ColNom.Width = 80
        ColNom.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesCobrador"
        ColNom.HeaderText = "Cobrador"
        ColNom.Width = 200
        Table.GridColumnStyles.Add(ColNom)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesTipoTarjeta"
        ColNom.HeaderText = "Tipo Tarjeta"
        ColNom.Width = 80
        Table.GridColumnStyles.Add(ColNom)

        ColTipoEg = New DataGridTextBoxColumn
        ColTipoEg.MappingName = "NumTipoEgreso"
        ColTipoEg.HeaderText = "Cód. Tipo Egreso"
        ColTipoEg.Width = 110
        ColTipoEg.Alignment = HorizontalAlignment.Right
        Table.GridColumnStyles.Add(ColTipoEg)

        ColNom = New DataGridTextBoxColumn
        ColNom.MappingName = "DesTipoEgreso"
        ColNom.HeaderText = "Tipo Egreso"
        ColNom.Width = 200
        Table.GridColumnStyles.Add(ColNom)

        Table.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so lines change only through the entry fields and agregarDetalle.
        ' Clearing before adding replaces the previous style, since a second style with the same
        ' MappingName would be rejected.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(Table)
    End Sub

    ''' <summary>
    ''' Resets the entry controls to blank add-mode defaults: codes 0, card type text Débito with
    ''' tag 1, and empty descriptions. Unlike Limpiar it leaves dtDetalle, the grid, Linea and
    ''' EstadoDetalle as they are. The POS fields are kept when a POS came from the constructor.
    ''' </summary>
    Private Sub limpiarDetalle()
        Me.TextBox1.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = "Débito"
        Me.TextBox7.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""

        Me.TextBox1.Tag = 0
        Me.TextBox3.Tag = 0
        Me.TextBox4.Tag = 0
        Me.TextBox5.Tag = 0
        Me.TextBox6.Tag = 1
        Me.TextBox7.Tag = 0
        Me.TextBox9.Tag = 0
        Me.TextBox10.Tag = 0
        Me.TextBox11.Tag = 0
        Me.TextBox12.Tag = 0
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtConta1.Tag = 0
        Me.TxtConta1.Text = ""
        Me.TxtConta1.Reset = True
        Me.Label1.Text = ""
        Me.Label6.Text = ""
        Me.Label7.Text = ""
        Me.Label8.Text = ""
        Me.Label10.Text = ""
        Me.Label13.Text = ""
        Me.Label14.Text = ""
        Me.Label18.Text = ""
        Me.Label19.Text = ""
        Me.Label6.Tag = 0
        Me.Label8.Tag = 0
        Me.Label10.Tag = 0
        If Me.enviarCodPos = 0 Then
            Me.TextBox8.Tag = 0
            Me.TextBox8.Text = ""
            Me.Label12.Tag = 0
            Me.Label12.Text = ""
        End If
    End Sub

    Private Sub btnEliminarLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarLinea.Click
        Me.EliminarDetalle()
    End Sub

    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            ' Principal.EmpDescripcion is used as the title of the confirmation box.
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Principal.EmpDescripcion) = MsgBoxResult.Yes Then
                Dim dsEliminar As New DataSet
                Dim I As Integer
                I = Linea - 1
                ' Cleared before deleting, so the form is back to "no selection" even if the
                ' delete fails.
                Linea = 0 'Porque ya no lo necesito más
                Try
                    ' Rows still in the Added state, as MakeDataSet leaves them, are removed
                    ' outright by Delete, so Rows.Count drops and the renumbering loop covers only
                    ' the remaining rows.
                    dtDetalle.Rows(I).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una linea!")
                End Try
                'Ahora reordeno los numeros de linea
                For I = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(I).Item("Lin") = I + 1
                Next
                EstadoDetalle = 0
            Else
                'Si no contesto SI quito la selección de la grilla
                Linea = 0
                EstadoDetalle = 0
                Me.dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                'Si no contesto SI lo mando al campo Nombre
                Me.TextBox1.Focus()
            End If
            limpiarDetalle()
        End If

        ' Refreshes the grid whether or not anything was deleted: the current cell goes to the
        ' last row, or the grid is emptied when no rows remain.
        If dtDetalle.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = Me.dtDetalle
            Dim filas As Integer = Me.dtDetalle.Rows.Count - 1
            Dim oDataGridCell As New DataGridCell(filas, 0)
            Me.dgDetalle.CurrentCell = oDataGridCell
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
        Me.TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Turns a click into a selection: the hit test gives the display row under the pointer, its
    ''' column 0 value (Lin) becomes Linea, the row is highlighted and CargarLinea fills the fields.
    ''' If any of these steps fails, the empty Catch ignores it.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim oDataGrid As DataGrid = CType(sender, DataGrid)
            Dim oHitTestInfo As DataGrid.HitTestInfo = oDataGrid.HitTest(e.X, e.Y)
            Linea = Me.dgDetalle.Item(oHitTestInfo.Row, 0)
            dgDetalle.Select(oHitTestInfo.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reverses MakeDataSet: copies row Linea - 1 back into the entry controls, sets the radio
    ''' buttons from TipoTarjeta (1 Débito, anything else Crédito) and ends in edit mode, so the
    ''' next agregarDetalle overwrites this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        Me.TextBox3.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodProcesadora")
        Me.TextBox3.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumProcesadora")
        Me.Label1.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesProcesadora")
        Me.TextBox1.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodNumCuenta")
        Me.TextBox1.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumNumCuenta")
        Me.Label6.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesNumCuenta")
        Me.TextBox4.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodTipoCredito")
        Me.TextBox4.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumTipoCredito")
        Me.Label7.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesTipoCredito")
        Me.TextBox5.Tag = Me.dtDetalle.Rows(Linea - 1).Item("NumCaja")
        Me.TextBox5.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumeroCaja")
        Me.Label8.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesCobrador")
        Me.TextBox6.Tag = Me.dtDetalle.Rows(Linea - 1).Item("TipoTarjeta")
        Me.TextBox6.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesTipoTarjeta")
        'Verificamos el tipo de tarjeta
        If Me.TextBox6.Tag = 1 Then
            Me.RadioButton1.Checked = True
            Me.RadioButton2.Checked = False
        Else
            Me.RadioButton2.Checked = True
            Me.RadioButton1.Checked = False
        End If
        Me.Label6.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodBanco")
        Me.TextBox7.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodTipoEgreso")
        Me.TextBox7.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumTipoEgreso")
        Me.Label10.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesTipoEgreso")
        Me.TextBox8.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodPos")
        Me.TextBox8.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumPos")
        Me.Label12.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesPos")
        ' The stored percentage text is turned into dot-decimal form by removing dots and then
        ' turning commas into dots; for example "1.234,50000" becomes "1234.50000" before TextoSQL
        ' is applied.
        Dim Txt1 As String = Me.dtDetalle.Rows(Linea - 1).Item("PorcentajeComision")
        Txt1 = Txt1.Replace(".", "")
        Txt1 = Txt1.Replace(",", ".")
        Me.TxtMoneda1.Text = Txt1
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TextBox9.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodIva")
        Me.TextBox9.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumIva")
        Me.Label13.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesIva")
        Me.TextBox10.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodTipoReten")
        Me.TextBox10.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumTipoReten")
        Me.Label14.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesTipoReten")
        Dim Txt2 As String = Me.dtDetalle.Rows(Linea - 1).Item("PorcentajeComisionDeb")
        Txt2 = Txt2.Replace(".", "")
        Txt2 = Txt2.Replace(",", ".")
        Me.TxtMoneda2.Text = Txt2
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TextBox11.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodIvaDeb")
        Me.TextBox11.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumIvaDeb")
        Me.Label18.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesIvaDeb")
        Me.TextBox12.Tag = Me.dtDetalle.Rows(Linea - 1).Item("CodTipoRetenDeb")
        Me.TextBox12.Text = Me.dtDetalle.Rows(Linea - 1).Item("NumTipoRetenDeb")
        Me.Label19.Text = Me.dtDetalle.Rows(Linea - 1).Item("DesTipoRetenDeb")
        Me.TxtMoneda1.Focus()
        ' Set last, so the mode only switches once every field has been filled.
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Asterisk (character 42) runs the MdBuscador lookup over PLANCUENTAS, limited to ASENTABLE =
    ''' 1 and the company, and a nonzero key copies code, number and description into TxtConta1 and
    ''' Label1. Setting KeyAscii to 0 marks the key handled so the asterisk is not typed. Enter
    ''' moves on to TextBox1.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TxtConta1.Tag = MdBuscador.Campo_clave_tablas
                Me.TxtConta1.SetText(MdBuscador.Campo_numero_tablas)
                Me.Label1.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Me.TextBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed account number to its code with the same ASENTABLE = 1 and company
    ''' condition. On a match Label1 gets the description and the tag the code; on a miss the
    ''' control is reset, the tag set to 0 and focus sent back.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If Me.TxtConta1.Cuenta <> "" Then
            Dim Devuelve As Int64
            Devuelve = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", Me.TxtConta1.Cuenta, "" & Principal.EmpCodigo & "  and asentable = 1")
            If Devuelve <> 0 Then
                Me.Label1.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Devuelve.ToString, Principal.EmpCodigo)
                Me.TxtConta1.Tag = Devuelve
            Else
                Principal.Mensaje("La cuenta contable no existe, ingrese otra")
                Me.TxtConta1.Cuenta = "0"
                Me.TxtConta1.Reset = True
                Me.TxtConta1.Mask = Me.TxtConta1.Mask

                Me.TxtConta1.Tag = 0

                Me.TxtConta1.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Both Up and Down leave TxtConta1 for TextBox1.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        If e.KeyCode = Keys.Down Then
            Me.TextBox1.Focus()
        End If
        If e.KeyCode = Keys.Up Then
            Me.TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move through the first block of fields: TextBox3, TextBox1, TextBox4, TextBox5
    ''' and TextBox7, wrapping round at both ends. Marking the key handled stops the text box's own
    ''' cursor movement.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Any character not in Principal.StringCadena is swallowed, because KeyAscii 0 ends in
    ''' e.Handled. The filter runs first, so Enter and the asterisk only act if StringCadena
    ''' contains them. Enter moves to TextBox1, and the asterisk opens the PROCESADORATARJETA lookup
    ''' and fills code, number and description when the key it returns is nonzero.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            Me.TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PROCESADORATARJETA", "DESPROCESADORA", "CODPROCESADORA", "NUMPROCESADORA", "Buscar Entidad Procesadora", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox3.Text = MdBuscador.Campo_numero_tablas
                Me.Label1.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On leaving the field, Principal.funcion.validacion_codigo_tabla_dependiente checks the
    ''' entered number against PROCESADORATARJETA, with the field, its description label and
    ''' cmdProcesar passed in, and its result text goes to Principal.Mensaje. TextBox4, TextBox7,
    ''' TextBox8, TextBox9, TextBox10, TextBox11 and TextBox12 use the same call with their own
    ''' tables.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox3, Me.Label1, "CODPROCESADORA", "PROCESADORATARJETA", "DESPROCESADORA", "NUMPROCESADORA", Principal.EmpCodigo))

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' The bank account lookup filters on CTAACTIVA = 1 and the company and uses NUMCUENTA as both
    ''' key and number, so success is tested on the number result ("0" means nothing picked). The
    ''' tag then holds the account number, and the text and Label6 are fetched again by that number.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            Me.TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CUENTABANCARIA", "DESCRIPCION", "NUMCUENTA", "NUMCUENTA", "Buscar Cuenta Bancaria", "CTAACTIVA = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_numero_tablas <> "0" Then
                Me.TextBox1.Tag = MdBuscador.Campo_numero_tablas
                Me.TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCUENTA", "CUENTABANCARIA", "CTAACTIVA = 1 AND NUMCUENTA", MdBuscador.Campo_numero_tablas, Principal.EmpCodigo)
                Me.Label6.Text = sentFuncion.Descripcion_Tabla("DESCRIPCION", "CUENTABANCARIA", "CTAACTIVA = 1 AND NUMCUENTA", MdBuscador.Campo_numero_tablas, Principal.EmpCodigo)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A typed account number is checked by fetching NUMCUENTA for it; the result "0" means no
    ''' active account matches. On a match the description and CODBANCO are fetched, the bank code
    ''' going to Label6.Tag, which MakeDataSet stores as CodBanco. An empty field is not allowed: it
    ''' is reset and focus sent back with a message.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If Me.TextBox1.Text <> "" Then
            Me.TextBox1.Tag = sentFuncion.Descripcion_Tabla("NUMCUENTA", "CUENTABANCARIA", "CTAACTIVA = 1 AND NUMCUENTA", Me.TextBox1.Text, Principal.EmpCodigo)
            If Me.TextBox1.Tag = "0" Then
                Principal.Mensaje("Cuenta Bancaria no existe")
                Me.TextBox1.Focus()
            Else
                Me.Label6.Text = sentFuncion.Descripcion_Tabla("DESCRIPCION", "CUENTABANCARIA", "CTAACTIVA = 1 AND NUMCUENTA", Me.TextBox1.Text, Principal.EmpCodigo)
                Me.Label6.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "CUENTABANCARIA", "CTAACTIVA = 1 AND NUMCUENTA", Me.TextBox1.Tag, Principal.EmpCodigo)
            End If
        Else
            Me.TextBox1.Text = ""
            Me.TextBox1.Tag = 0
            Me.Label6.Text = ""
            Principal.Mensaje("¡INGRESE UNA CUENTA BANCARIA!")
            Me.TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Same filter and Enter handling as TextBox3; the asterisk opens the TIPOCREDITO lookup and
    ''' Enter moves on to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Me.TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCREDITO", "DESTIPOCREDITO", "CODTIPOCREDITO", "NUMTIPOCREDITO", "Buscar Tipo de Crédito", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox4.Text = MdBuscador.Campo_numero_tablas
                Me.Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox4, Me.Label7, "CODTIPOCREDITO", "TIPOCREDITO", "DESTIPOCREDITO", "NUMTIPOCREDITO", Principal.EmpCodigo))

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' The cash box lookup joins CAJA with COBRADOR for the company; the key it returns is
    ''' CO.CODCOBRADOR, the number CA.NUMEROCAJA and the description CO.DESCOBRADOR.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Me.TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CAJA CA INNER JOIN COBRADOR CO ON CO.CODCOBRADOR = CA.CODCOBRADOR", "CO.DESCOBRADOR", "CO.CODCOBRADOR", "CA.NUMEROCAJA", "Buscar Cobrador", "CA.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label8.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed cash box number in two steps: NUMCAJA from CAJA by NUMEROCAJA, then
    ''' CODCOBRADOR for that NUMCAJA, then DESCOBRADOR from COBRADOR. A result of 0 means no cash
    ''' box matches; an empty field is rejected with a message and focus sent back.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.TextBox5.Text <> "" Then
            Me.TextBox5.Tag = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", Me.TextBox5.Text, Principal.EmpCodigo)
            If Me.TextBox5.Tag = 0 Then
                Principal.Mensaje("Caja no existe")
                Me.TextBox5.Focus()
            Else
                Me.Label8.Tag = sentFuncion.Descripcion_Tabla("CODCOBRADOR", "CAJA", "NUMCAJA", Me.TextBox5.Tag, Principal.EmpCodigo)
                Me.Label8.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", Me.Label8.Tag, Principal.EmpCodigo)
            End If
        Else
            Me.TextBox5.Text = ""
            Me.TextBox5.Tag = 0
            Me.Label8.Text = ""
            Principal.Mensaje("¡INGRESE UN NÚMERO DE CAJA!")
            Me.TextBox5.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Keeps TextBox6 in step with the card type: Débito is tag 1, Crédito tag 2. Switching raises
    ''' both radio handlers, and both write the same pair, so the result does not depend on which
    ''' runs first.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            Me.TextBox6.Tag = 1
            Me.TextBox6.Text = "Débito"
        Else
            Me.TextBox6.Tag = 2
            Me.TextBox6.Text = "Crédito"
        End If

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            Me.TextBox6.Tag = 2
            Me.TextBox6.Text = "Crédito"
        Else
            Me.TextBox6.Tag = 1
            Me.TextBox6.Text = "Débito"
        End If
    End Sub

    ''' <summary>
    ''' Down from TextBox7 wraps to TextBox3, the start of the first block.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Enter here adds the line through txtFocus, just as btnAgregarLinea does, so a line can be
    ''' entered from the keyboard alone; the asterisk opens the TIPOEGRESO lookup.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If KeyAscii = 42 Then  'Asterisco para buscar
            MdBuscador.Buscar_Tabla("TIPOEGRESO", "DESTIPOEGRESO", "CODTIPOEGRESO", "NUMTIPOEGRESO", "Buscar Tipo de Egreso", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox7.Text = MdBuscador.Campo_numero_tablas
                Me.Label10.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox7, Me.Label10, "CODTIPOEGRESO", "TIPOEGRESO", "DESTIPOEGRESO", "NUMTIPOEGRESO", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Re-derives the card type from the radio buttons whenever TextBox6 loses focus, so its tag
    ''' and text never drift from the selected button.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If RadioButton1.Checked Then
            Me.TextBox6.Tag = 1 'Debito
            Me.TextBox6.Text = "Débito"
        Else
            Me.TextBox6.Tag = 2 'Credito
            Me.TextBox6.Text = "Crédito"
        End If
    End Sub

    ''' <summary>
    ''' Up returns to TextBox7 and Down wraps to TextBox3.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Uses its own character list instead of Principal.StringCadena: letters including ñ and
    ''' accented vowels, digits, / &amp; # @, asterisk, backspace (Chr 8), Enter and space. TextBox8
    ''' is read-only, so typing does not change its text, but KeyPress still runs, which keeps Enter
    ''' and the lookup working. A POS lookup that returns key 0 clears the POS fields rather than
    ''' keeping the old values.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Filter As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & vbCr & " "
        If InStr(Filter, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TxtMoneda1.Focus()
            End If
            'Para buscar
            If KeyAscii = 42 Then
                KeyAscii = 0

                MdBuscador.Buscar_Tabla("POS", "DESPOS", "CODPOS", "NUMPOS", "Buscar POS", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    Me.TextBox8.Tag = 0
                    Me.TextBox8.Text = ""
                    Me.Label12.Text = ""
                Else
                    Me.TextBox8.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox8.Text = MdBuscador.Campo_numero_tablas
                    Me.Label12.Text = MdBuscador.Campo_descripcion_tablas
                End If
            End If

            'Si es cero que no envíe nada
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The POS is checked only while cmdProcesar is enabled.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If Me.cmdProcesar.Enabled = True Then
            Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox8, Me.Label12, "CODPOS", "POS", "DESPOS", "NUMPOS", Principal.EmpCodigo))
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move through the second block: TxtMoneda1, TextBox9, TextBox10, TxtMoneda2,
    ''' TextBox11 and TextBox12; Up from TxtMoneda1 goes back to TextBox7 in the first block.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Filters through Principal.StringCadena like the other fields; there is no lookup here, and
    ''' Enter moves on to the IVA field.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Here the Enter and asterisk checks sit in the Else branch, so they run only for characters
    ''' the filter lets through. The asterisk opens the IVA lookup for the credit side.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar IVA", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    Me.TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
                    Me.Label13.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox9, Me.Label13, "CODIVA", "IVA", "DESIVA", "NUMIVA", Principal.EmpCodigo))

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda2.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' The asterisk opens the TIPORETENCION lookup for the credit retention, and Enter moves on to
    ''' the debit commission.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TxtMoneda2.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPORETENCION", "DESTIPORETEN", "CODTIPORETEN", "NUMTIPORETEN", "Buscar Tipo de Retención", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    Me.TextBox10.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox10.Text = MdBuscador.Campo_numero_tablas
                    Me.Label14.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox10, Me.Label14, "CODTIPORETEN", "TIPORETENCION", "DESTIPORETEN", "NUMTIPORETEN", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same IVA lookup as TextBox9, but its results fill the debit fields TextBox11 and Label18.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox12.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar IVA", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    Me.TextBox11.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox11.Text = MdBuscador.Campo_numero_tablas
                    Me.Label18.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox11, Me.Label18, "CODIVA", "IVA", "DESIVA", "NUMIVA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Debit retention lookup; Enter wraps focus back to TextBox3 to start the next line.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPORETENCION", "DESTIPORETEN", "CODTIPORETEN", "NUMTIPORETEN", "Buscar Tipo de Retención", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    Me.TextBox12.Tag = MdBuscador.Campo_clave_tablas
                    Me.TextBox12.Text = MdBuscador.Campo_numero_tablas
                    Me.Label19.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox11.Focus()
                e.Handled = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Debit commission entry: filtered like TxtMoneda1, and Enter moves to the debit IVA field.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Me.TextBox11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdProcesar, Me.TextBox12, Me.Label19, "CODTIPORETEN", "TIPORETENCION", "DESTIPORETEN", "NUMTIPORETEN", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Search box for the grid: Enter runs buscarGrilla with the typed text.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            buscarGrilla()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Finds the first grid row whose trimmed value in the chosen column equals the text of
    ''' TextBox13 exactly. The only combo item, "CODIGO", maps to NUMPOS, which reaches the NumPos
    ''' column because DataTable column names are matched without regard to case. A match selects
    ''' and focuses that row, landing on column 1 (Cód. POS); it does not load the row into the
    ''' fields or change Linea. The search box is cleared in both cases.
    ''' </summary>
    Private Sub buscarGrilla()
        Dim Texto As String
        Dim Encontrado As Integer = 0
        Dim Columna As String
        Dim Fila As Integer
        Dim indice As Integer
        Dim op As Object
        op = Me.ComboBox1.SelectedItem
        If op = "CODIGO" Then
            Columna = "NUMPOS"
        End If
        'Deseleccionar
        If dtDetalle.Rows.Count > 0 Then
            ' Removes any earlier highlight so only the row found is marked.
            For Fila = 1 To dtDetalle.Rows.Count
                Me.dgDetalle.UnSelect(Fila - 1) 'Desmarcar
            Next
        End If
        'Seleccionar
        If dtDetalle.Rows.Count > 0 Then
            For Fila = 1 To dtDetalle.Rows.Count
                Texto = sentcadena.AllTrim(dtDetalle.Rows(Fila - 1).Item(Columna))
                If Texto = TextBox13.Text Then
                    Encontrado = 1
                    ' Exit For leaves Fila on the matching 1-based row; for example, a match in
                    ' the third row leaves Fila at 3 and selects index 2.
                    Exit For
                End If
            Next
        End If
        If Encontrado = 0 Then
            ' Shown when no row matches, including when the grid is empty.
            MsgBox("Dato ingresado inexistente", MsgBoxStyle.OkOnly)
        Else
            indice = Fila
            Dim oDataGridCell As New DataGridCell(indice - 1, 1)
            dgDetalle.Select(indice - 1) 'Marcar
            Me.dgDetalle.CurrentCell = oDataGridCell
        End If
        TextBox13.Text = ""
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
End Class
End Namespace
