' Keeps a per-company list of lines, each pairing an order voucher type and branch with an intake
' voucher type and branch; the user edits the list in a grid and saves it as a whole. On load, the
' stored lines come through VentasConfig into the in-memory table dtDetalle, and the grid, the
' entry fields and the save all work from that one table. Fields are filled by typing, by '*'
' lookups, or by clicking a grid row. Adding a line goes through the txtFocus trigger into
' agregarDetalle, which checks for duplicates; MakeDataSet then appends a row or overwrites the
' one chosen by Linea and EstadoDetalle. Saving passes the whole table to InsertarProd and then
' reloads from storage, while window state and gradient colours are read from and written back to
' ElriVo.xml.
Imports System
Imports System.Drawing
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Xml
Imports Funcion
Imports WinPopup
Imports BD
Imports System.ComponentModel
Imports SentAjustes

Namespace Stock
Partial Public Class ConfigurarCuentasProcesoProd
    ''' <summary>
    ''' Data access object for this form: DsRecorrerCodigoProd and DsRecorrerDescripcionProd supply
    ''' the stored configuration, and InsertarProd receives the whole dtDetalle on save.
    ''' </summary>
    Dim VentasConfig As New ComprobantesConfig

    ''' <summary>
    ''' These colour names are captured on each ColorChanged, and _Closing writes them into the
    ''' Color1 and Color2 entries of ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads from storage. It starts True so the first
    ''' Load reads the data, is cleared after loading, and Grabar sets it again to force a reload
    ''' after a save.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo and dtDescripcion are first created empty in Texto, so the Rows.Clear calls in
    ''' VerificarDatos and AsignarDataBinds have an object to act on; both are then replaced by the
    ''' tables VentasConfig returns.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Detail table shown in dgDetalle and passed to InsertarProd, built once by MakeTable. Its Lin
    ''' column holds row position plus one, and grid selection and editing rely on that to map a
    ''' clicked line back to Rows(Linea - 1).
    ''' </summary>
    Dim dtDetalle As DataTable
    ''' <summary>
    ''' The 1-based Lin number of the line picked in the grid, or 0 when none is picked;
    ''' EliminarDetalle leaves the table alone while it is 0.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Set to 2 while a grid line loaded by CargarLinea is being edited, so MakeDataSet overwrites
    ''' that row and agregarDetalle skips it in the duplicate check; 0 means the next add appends a
    ''' new row.
    ''' </summary>
    Dim EstadoDetalle As Integer

    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
        ' MakeTable must run before Limpiar, because Limpiar clears dtDetalle.Rows and would fail
        ' on a table not yet created.
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        ' Reads the stored window state and colours; a missing or malformed ElriVo.xml makes
        ' construction throw.
        Configuraciones()
        Call Principal.ConfiguracionProduccion()
    End Sub
    ''' <summary>
    ''' Repaints with the new gradient and records the colour names for _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim Br As Brush = Nothing
        ' The empty Catch swallows painting errors, such as LinearGradientBrush rejecting a
        ' rectangle with zero width or height when the form is minimised; in that case nothing is
        ' filled. The Finally disposes the brush either way.
        Try
            Br = New Drawing2D.LinearGradientBrush(ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Br, ClientRectangle)
        Catch
        Finally
            If Br IsNot Nothing Then Br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so it is redrawn across the new size on every
    ''' resize.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        Dim DirApp As String = Ensamblado.Location
        Dim NombreEnsamblado As String
        NombreEnsamblado = DirApp
        ' Only the directory of the executing assembly is kept, and the configuration file is
        ' looked up in that folder.
        NombreEnsamblado = Path.GetDirectoryName(DirApp)
        ' ElriVo.xml sits next to the executing assembly. Load throws if it is missing, and a
        ' missing configuration or Usuario element fails at the loop.
        Dim fi As New FileInfo(NombreEnsamblado & "\ElriVo.xml")

        Dim LeerDocXML As New XmlDocument()
        LeerDocXML.Load(fi.FullName)
        'Comprobar si existe la clave 
        Dim LeerNodos As XmlNode
        ' Walks the children of configuration/Usuario. Every add element there must carry key and
        ' value attributes, since GetNamedItem returning Nothing would throw on .Value. Keys are
        ' matched against the form's Name: the plain name holds the window state, and the name
        ' with Color1 or Color2 appended holds the gradient colours.
        For Each LeerNodos In LeerDocXML("configuration")("Usuario")
            If LeerNodos.Name = "add" Then
                If LeerNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only the value "1" maximises the window; any other value, including "0",
                    ' gives a normal window, matching what _Closing writes.
                    If LeerNodos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If LeerNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    ' Colour names stored by _Closing are turned back into colours with
                    ' Color.FromName.
                    TopLeftColor.Color = Color.FromName(LeerNodos.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If LeerNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    BottomRightColor.Color = Color.FromName(LeerNodos.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like Configuraciones in reverse: it reloads ElriVo.xml, updates the values of the
    ''' existing add entries for this form, and saves the file. Entries are only updated, never
    ''' created, so a key absent from the file is not stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        Dim DirApp As String = Ensamblado.Location
        Dim NombreEnsamblado As String
        NombreEnsamblado = DirApp
        NombreEnsamblado = Path.GetDirectoryName(DirApp)
        Dim fi As New FileInfo(NombreEnsamblado & "\ElriVo.xml")

        Dim LeerDocXML As New XmlDocument()
        LeerDocXML.Load(fi.FullName)
        'Comprobar si existe la clave 
        Dim LeerNodos As XmlNode
        For Each LeerNodos In LeerDocXML("configuration")("Usuario")
            If LeerNodos.Name = "add" Then
                If LeerNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Writes "1" for maximised and "0" otherwise, the pair Configuraciones reads
                    ' back; a minimised form is therefore stored as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        LeerNodos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        LeerNodos.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If LeerNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    LeerNodos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If LeerNodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    LeerNodos.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The file is saved on every close, after all matching entries have been updated in
        ' memory.
        LeerDocXML.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Attached to KeyPress in Texto. With KeyPreview on, the form sees keys before the focused
    ''' control, so Escape (character 27) closes the form from any field.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Grabar As Short
        Grabar = Asc(e.KeyChar)
        If Grabar = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: Texto creates dtCodigo and dtDescripcion before VerificarDatos clears
    ''' and replaces them, and Limpiar empties the grid before it is refilled.
    ''' </summary>
    Private Sub ConfigurarCuentasProceso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call VerificarDatos()
    End Sub
    ''' <summary>
    ''' Also hooks Salir to KeyPress; since Load runs once per form instance, the handler is
    ''' attached once.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Tool1.SetToolTip(Me.cmdProcesar, "Graba los datos introducidos")
        Tool1.SetToolTip(Me.cmdSalir, "Cancela la acción actual")
        Me.KeyPreview = True
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Full reset: unlike limpiarDetalle, it also empties dtDetalle and unbinds the grid, so it is
    ''' used before a fresh load and after a save, not between line edits.
    ''' </summary>
    Private Sub Limpiar()
        Me.dtDetalle.Rows.Clear()

        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing

        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox6.Tag = 0
        TxtConta1.Tag = 0
        TxtConta1.Reset = True
        Label1.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
    End Sub
    ''' <summary>
    ''' Loads only when CargarDatos is True, so repeated calls do not reload the stored lines;
    ''' Grabar sets the flag to force a reload.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            Call dtCodigo.Rows.Clear()
            dtCodigo = VentasConfig.DsRecorrerCodigoProd(Principal.EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds dtDetalle from storage. A temporary binding copies the CodConfig of the current
    ''' dtCodigo row into TextBox2.Tag, which keys the second query. Each returned row is copied
    ''' into the entry fields and appended by MakeDataSet exactly as if typed, then the fields are
    ''' cleared for the next one. EstadoDetalle must be 0 here, or MakeDataSet would overwrite a row
    ''' instead of appending.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        TextBox2.DataBindings.Add(New Binding("Tag", dtCodigo, "CodConfig"))
        Call dtDescripcion.Rows.Clear()
        ' Val turns the bound Tag into a number; a Tag that is not numeric gives 0.
        dtDescripcion = VentasConfig.DsRecorrerDescripcionProd(Val(TextBox2.Tag), Principal.EmpCodigo)
        Call limpiarDetalle()
        Try
            Dim x As Integer
            ' For example, three stored rows produce dtDetalle rows with Lin 1, 2 and 3, in query
            ' order.
            For x = 0 To dtDescripcion.Rows.Count - 1
                TextBox3.Tag = dtDescripcion.Rows(x).Item("CODCOMPROBANTEORDEN")
                TextBox3.Text = dtDescripcion.Rows(x).Item("NUMCOMPROBANTEORDEN")
                Label1.Text = dtDescripcion.Rows(x).Item("DESCOMPROBANTEORDEN")
                TextBox1.Tag = dtDescripcion.Rows(x).Item("CODCOMPROBANTEINGRESO")
                TextBox1.Text = dtDescripcion.Rows(x).Item("NUMCOMPROBANTEINGRESO")
                Label6.Text = dtDescripcion.Rows(x).Item("DESCOMPROBANTEINGRESO")
                TextBox4.Tag = dtDescripcion.Rows(x).Item("CODSUCURSALORDEN")
                TextBox4.Text = dtDescripcion.Rows(x).Item("NUMSUCURSALORDEN")
                Label7.Text = dtDescripcion.Rows(x).Item("DESSUCURSALORDEN")
                TextBox5.Tag = dtDescripcion.Rows(x).Item("CODSUCURSALINGRESO")
                TextBox5.Text = dtDescripcion.Rows(x).Item("NUMSUCURSALINGRESO")
                Label8.Text = dtDescripcion.Rows(x).Item("DESSUCURSALINGRESO")
                Call MakeDataSet()
                Call limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = dtDetalle

            If dtDetalle.Rows.Count <> 0 Then
                Dim RowSelect As Integer
                RowSelect = dtDetalle.Rows.Count - 1
                Dim Selecter As New DataGridCell(RowSelect, 0)
                dgDetalle.CurrentCell = Selecter
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try

        ' The bindings are only needed to read CodConfig once, so they are removed as soon as the
        ' table is built.
        Call LimpiarDatabinds()
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label8.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
    End Sub
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Grabar()
    End Sub
    ''' <summary>
    ''' Saves the whole dtDetalle through InsertarProd. On failure it leaves the table and grid as
    ''' they are so the user can retry; on success it clears everything, resets the edit state and
    ''' reloads from storage with CargarDatos set to True.
    ''' </summary>
    Sub Grabar()
        Dim Pregunta As String = "&Grabar"
        If Pregunta = "&Grabar" Then
            If VentasConfig.InsertarProd(Principal.EmpCodigo, Principal.UsuCodigo, Me.dtDetalle) = True Then
                Call Principal.Mensaje("Registro guardado correctamente")
            Else
                Call Principal.Mensaje("Registro no se ha guardado")
                Exit Sub
            End If
        Else
        End If
        ' Linea and EstadoDetalle must go back to 0 before reloading, because AsignarDataBinds
        ' appends rows through MakeDataSet, which would otherwise overwrite a row.
        dtDescripcion.Rows.Clear()
        dtDetalle.Rows.Clear()
        Linea = 0
        EstadoDetalle = 0
        CargarDatos = True
        Limpiar()
        Call VerificarDatos()
    End Sub
    ''' <summary>
    ''' Character 42 ('*') opens the account lookup. A nonzero Campo_clave_tablas after Buscar_Tabla
    ''' means a row was chosen, and its key, number and description are copied in. Enter moves to
    ''' TextBox1, and setting KeyAscii to 0 marks the key as handled so the '*' is not typed into
    ''' the field.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta1.Tag = Campo_clave_tablas
                TxtConta1.SetText(Campo_numero_tablas)
                Label1.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Checks a typed account number against the company's postable accounts. A zero result from
    ''' Validar_Tabla is treated as not found; the field is then reset with Tag 0 and focus
    ''' returned, so the user must enter another.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If TxtConta1.Cuenta <> "" Then
            Dim n As Long
            n = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If n <> 0 Then
                Label1.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", n.ToString(), Principal.EmpCodigo)
                TxtConta1.Tag = n
            Else
                Call Principal.Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Reset = True
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Tag = 0
                TxtConta1.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both Up and Down go to TextBox1.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then
            TextBox1.Focus()
        End If
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            TextBox1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Characters not found in StringCadena are turned into 0 and swallowed. Because this filter
    ''' runs first, Enter and the '*' lookup only work if StringCadena contains those characters.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys cycle through the fields in the order TextBox3, TextBox1, TextBox4, TextBox5 and
    ''' back to TextBox3; the handlers on the other fields complete the loop.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The result of validacion_codigo_tabla_dependiente, which receives cmdProcesar, the field and
    ''' its label, is passed straight to Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox1, Label6, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Routes the add through txtFocus, so it follows the same path as pressing Enter in TextBox5.
    ''' </summary>
    Private Sub btnAgregarLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarLinea.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' txtFocus acts as a trigger: only focus that arrives with the text "linea" adds a line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' agregarDetalle clears the entry fields itself only when the line is added, so the
            ' fields are kept when validation rejects the line.
            txtFocus.Text = "nolimpiar"
            agregarDetalle()
            TextBox1.Focus()
        End If
        ' After the block above, the text is already "nolimpiar", so this also runs; any later
        ' focus on txtFocus just sends the user back to TextBox1.
        If txtFocus.Text = "nolimpiar" Then
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates the entry fields and commits them as a line. Both voucher numbers are required.
    ''' Every existing row is then compared, and the add is refused if the intake number (TextBox1)
    ''' or the order number (TextBox3) is already used by another row. While editing (EstadoDetalle
    ''' 2), the row being edited, i = Linea, is skipped so a line can be saved unchanged.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox3.Text = "" Then
            Call Principal.Mensaje("Ingrese Comprobante para Orden de Producción")
            TextBox3.Focus()
        Else
            If TextBox1.Text.Length = 0 Then
                Call Principal.Mensaje("Ingrese Comprobante para Ingreso de Producción")
                TextBox1.Focus()
            Else
                Dim RowsTotal, i As Long
                RowsTotal = dtDetalle.Rows.Count
                For i = 1 To RowsTotal
                    ' Example: with rows 1 to 3 in edit mode and Linea 2, rows 1 and 3 are checked
                    ' and row 2 is compared with nothing. For row 2 this condition fails and the
                    ' Else branch runs, but its EstadoDetalle = 0 test is also false, so the row
                    ' is skipped.
                    If EstadoDetalle = 2 And i <> Linea Then
                        ' The first test catches a match on both numbers; the next two catch
                        ' either number alone, each with its own message and focus target.
                        If dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE") = TextBox1.Text And dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE1") = TextBox3.Text Then
                            Call Principal.Mensaje("Ya existe este codigo en el detalle")
                            TxtConta1.Focus()
                            Exit Sub
                        Else
                            If dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE") = TextBox1.Text Then
                                Call Principal.Mensaje("Ya existe este codigo en el detalle!")
                                TextBox1.Focus()
                                Exit Sub
                            Else
                                If dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE1") = TextBox3.Text Then
                                    Call Principal.Mensaje("Ya existe este codigo en el detalle, ATENCIÓN!")
                                    TextBox1.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE") = TextBox1.Text And dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE1") = TextBox3.Text Then
                                Call Principal.Mensaje("Ya existe este codigo en el detalle")
                                TxtConta1.Focus()
                                Exit Sub
                            Else
                                If dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE") = TextBox1.Text Then
                                    Call Principal.Mensaje("Ya existe este codigo en el detalle!")
                                    TextBox1.Focus()
                                    Exit Sub
                                Else
                                    If dtDetalle.Rows(i - 1).Item("NUMCOMPROBANTE1") = TextBox3.Text Then
                                        Call Principal.Mensaje("Ya existe este codigo en el detalle, ATENCIÓN!")
                                        TextBox1.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next i
                ' MakeDataSet appends or overwrites and resets the edit state. The style is then
                ' rebuilt, the fields are cleared, and the last row is made current.
                Call MakeDataSet()
                Call MakeDataStyle()
                Call limpiarDetalle()
                If dtDetalle.Rows.Count <= 0 Then
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                Else
                    dgDetalle.DataSource = dtDetalle
                    Dim RowSelect As Integer
                    RowSelect = dtDetalle.Rows.Count - 1
                    Dim Selecter As New DataGridCell(RowSelect, 0)
                    dgDetalle.CurrentCell = Selecter
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates dtDetalle once. Comprobante columns with the suffix 1 hold the order voucher
    ''' (TextBox3), and the unsuffixed ones hold the intake voucher (TextBox1). Sucursal holds the
    ''' order branch (TextBox4) and Sucursal1 the intake branch (TextBox5), as the headers in
    ''' MakeDataStyle show. The table name must stay "dtDetalle" to match the style's MappingName.
    ''' </summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("dtDetalle")
        Dim dtlin As New DataColumn("Lin", GetType(Long))
        Dim dtCodigo As New DataColumn("CodComprobante1", GetType(Short))
        Dim dtNumComprobante As New DataColumn("NumComprobante1", GetType(String))
        Dim dtDesComprobante As New DataColumn("DesComprobante1", GetType(String))
        Dim dtCodigoProd As New DataColumn("CodComprobante", GetType(Short))
        Dim dtNumComprobanteProd As New DataColumn("NumComprobante", GetType(String))
        Dim dtDesComprobanteProd As New DataColumn("DesComprobante", GetType(String))

        Dim dtCodigoSucur As New DataColumn("CodSucursal", GetType(Short))
        Dim dtNumSucur As New DataColumn("NumSucursal", GetType(String))
        Dim dtDesSucur As New DataColumn("DesSucursal", GetType(String))
        Dim dtCodigoSucur1 As New DataColumn("CodSucursal1", GetType(Short))
        Dim dtNumSucur1 As New DataColumn("NumSucursal1", GetType(String))
        Dim dtDesSucur1 As New DataColumn("DesSucursal1", GetType(String))


        dtDetalle.Columns.Add(dtlin)
        dtDetalle.Columns.Add(dtCodigo)
        dtDetalle.Columns.Add(dtNumComprobante)
        dtDetalle.Columns.Add(dtDesComprobante)
        dtDetalle.Columns.Add(dtCodigoProd)
        dtDetalle.Columns.Add(dtNumComprobanteProd)
        dtDetalle.Columns.Add(dtDesComprobanteProd)

        dtDetalle.Columns.Add(dtNumSucur)
        dtDetalle.Columns.Add(dtDesSucur)
        dtDetalle.Columns.Add(dtNumSucur1)
        dtDetalle.Columns.Add(dtDesSucur1)

        dtDetalle.Columns.Add(dtCodigoSucur)
        dtDetalle.Columns.Add(dtCodigoSucur1)
    End Sub

    ''' <summary>
    ''' Copies the entry fields into dtDetalle. In edit mode (EstadoDetalle 2) it overwrites row
    ''' Linea - 1, then resets Linea and EstadoDetalle to 0 so the next add appends again. Otherwise
    ''' it appends a row whose Lin is Rows.Count + 1, for example Lin 4 at index 3 when three rows
    ''' exist, keeping Lin equal to position plus one.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            dtDetalle.Rows(Linea - 1).Item("CodComprobante1") = TextBox3.Tag
            dtDetalle.Rows(Linea - 1).Item("NumComprobante1") = TextBox3.Text
            dtDetalle.Rows(Linea - 1).Item("DesComprobante1") = Label1.Text
            dtDetalle.Rows(Linea - 1).Item("CodComprobante") = TextBox1.Tag
            dtDetalle.Rows(Linea - 1).Item("NumComprobante") = TextBox1.Text
            dtDetalle.Rows(Linea - 1).Item("DesComprobante") = Label6.Text

            dtDetalle.Rows(Linea - 1).Item("CodSucursal") = TextBox4.Tag
            dtDetalle.Rows(Linea - 1).Item("NumSucursal") = TextBox4.Text
            dtDetalle.Rows(Linea - 1).Item("DesSucursal") = Label7.Text

            dtDetalle.Rows(Linea - 1).Item("CodSucursal1") = TextBox5.Tag
            dtDetalle.Rows(Linea - 1).Item("NumSucursal1") = TextBox5.Text
            dtDetalle.Rows(Linea - 1).Item("DesSucursal1") = Label8.Text

            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Row As DataRow
            Dim NewLine As Integer
            NewLine = dtDetalle.Rows.Count + 1
            Row = dtDetalle.NewRow
            Row("Lin") = NewLine
            ' The row is added first and then filled through Rows(NewLine - 1), which is the row
            ' just added.
            dtDetalle.Rows.Add(Row)
            dtDetalle.Rows(NewLine - 1).Item("CodComprobante1") = TextBox3.Tag
            dtDetalle.Rows(NewLine - 1).Item("NumComprobante1") = TextBox3.Text
            dtDetalle.Rows(NewLine - 1).Item("DesComprobante1") = Label1.Text
            dtDetalle.Rows(NewLine - 1).Item("CodComprobante") = TextBox1.Tag
            dtDetalle.Rows(NewLine - 1).Item("NumComprobante") = TextBox1.Text
            dtDetalle.Rows(NewLine - 1).Item("DesComprobante") = Label6.Text

            dtDetalle.Rows(NewLine - 1).Item("CodSucursal") = TextBox4.Tag
            dtDetalle.Rows(NewLine - 1).Item("NumSucursal") = TextBox4.Text
            dtDetalle.Rows(NewLine - 1).Item("DesSucursal") = Label7.Text


            dtDetalle.Rows(NewLine - 1).Item("CodSucursal1") = TextBox5.Tag
            dtDetalle.Rows(NewLine - 1).Item("NumSucursal1") = TextBox5.Text
            dtDetalle.Rows(NewLine - 1).Item("DesSucursal1") = Label8.Text
        End If
    End Sub
    ''' <summary>
    ''' Builds the grid style. Only the columns listed here are shown, so the Cod columns keep their
    ''' keys in the table but stay hidden. With sorting off and the grid read-only, grid row
    ''' positions match dtDetalle positions.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TS1 As New DataGridTableStyle()
        TS1.MappingName = "dtDetalle"
        TS1.AlternatingBackColor = Color.LightGray
        TS1.AllowSorting = False
        Dim TextCol As DataGridTextBoxColumn
        'Numero
        TextCol = New DataGridTextBoxColumn
        ' Lin is the first column style, so column 0 of the grid is the Lin value that
        ' dgDetalle_MouseUp reads back.
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 40
        TS1.GridColumnStyles.Add(TextCol)

        'CODIGO Orden
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumComprobante1"
        TextCol.HeaderText = "Código Orden"
        TextCol.Width = 90
        TextCol.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(TextCol)

        'DESCRIPCION
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesComprobante1"
        TextCol.HeaderText = "Tipo Comprobante Orden"
        TextCol.Width = 300
        TS1.GridColumnStyles.Add(TextCol)

        'CODIGO INgreso
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumComprobante"
        TextCol.HeaderText = "Código Ingreso"
        TextCol.Width = 95
        TextCol.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(TextCol)

        'DESCRIPCION
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descomprobante"
        TextCol.HeaderText = "Tipo Comprobante Ingreso"
        TextCol.Width = 300
        TS1.GridColumnStyles.Add(TextCol)

        'Codigo Sucursal
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumSucursal"
        TextCol.HeaderText = "Codigo Sucrsal Orden"
        TextCol.Width = 130
        TextCol.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(TextCol)

        'Descripcion sucursal
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesSucursal"
        TextCol.HeaderText = "Sucursal Orden"
        TextCol.Width = 300
        TS1.GridColumnStyles.Add(TextCol)

        'Codigo Sucursal
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumSucursal1"
        TextCol.HeaderText = "Codigo Sucrsal Ingreso"
        TextCol.Width = 130
        TextCol.Alignment = HorizontalAlignment.Right
        TS1.GridColumnStyles.Add(TextCol)

        'Descripcion sucursal
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesSucursal1"
        TextCol.HeaderText = "Sucursal Ingreso"
        TextCol.Width = 300
        TS1.GridColumnStyles.Add(TextCol)

        TS1.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first keeps a single style for the table, since this method runs after each add
        ' and each load.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TS1)
    End Sub
    ''' <summary>
    ''' Clears only the entry fields and their Tag keys, leaving dtDetalle untouched; it is used
    ''' between lines.
    ''' </summary>
    Private Sub limpiarDetalle()
        TextBox1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox1.Tag = 0
        TextBox3.Tag = 0
        TextBox4.Tag = 0
        TextBox5.Tag = 0
        TxtConta1.Tag = 0
        TxtConta1.Text = ""
        TxtConta1.Reset = True
        Label1.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
    End Sub

    Private Sub btnEliminarLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarLinea.Click
        Call EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Deletes the line picked in the grid after a Yes/No prompt, using the index saved in i before
    ''' Linea is reset. Declining only drops the selection. Either way the fields are cleared, and
    ''' the grid shows the remaining rows with the last one current.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim i As Integer
            If MsgBox("¿Desea eliminar este detalle?", CType(MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), EmpDescripcion) = MsgBoxResult.Yes Then

                Dim t As Data.DataSet
                t = New Data.DataSet

                i = Linea - 1

                Linea = 0
                Try
                    ' For a row still in the Added state, which every row MakeDataSet adds is
                    ' until changes are accepted, Delete removes it from Rows at once. An invalid
                    ' index lands in the Catch, which asks the user to select a line.
                    dtDetalle.Rows(i).Delete()
                Catch ex As Exception
                    Call Principal.Mensaje("Seleccione una linea!")
                End Try
                Dim ix As Integer
                For ix = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(ix).Item("Lin") = ix + 1
                Next
                EstadoDetalle = 0
            Else
                Linea = 0
                EstadoDetalle = 0
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex) ' Hace que la fila quede sin foco
                TextBox1.Focus()
            End If
            Call limpiarDetalle()
        End If

        If dtDetalle.Rows.Count <> 0 Then
            dgDetalle.DataSource = dtDetalle
            Dim RowSelect As Integer
            RowSelect = dtDetalle.Rows.Count - 1
            Dim Selecter As New DataGridCell(RowSelect, 0)
            dgDetalle.CurrentCell = Selecter
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' A click outside the data rows gives a HitTestInfo row of -1, so Item throws and the empty
    ''' Catch ignores the click.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim dg As Windows.Forms.DataGrid = CType(sender, Windows.Forms.DataGrid)
            ' Determina en qué parte de la grilla se hizo click
            Dim hti As Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Linea comes from the Lin column of the clicked row, not from hti.Row. CargarLinea
            ' then reads Rows(Linea - 1), which points at the right row only while Lin equals
            ' position plus one.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row) ' Selecciona la fila
            Call CargarLinea()
        Catch ex As Exception
            ' no hacer nada
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Loads row Linea - 1 into the entry fields and sets EstadoDetalle to 2, so the next add
    ''' replaces this row instead of appending. TxtConta1 is not loaded.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox3.Text = dtDetalle.Rows(Linea - 1).Item("NUMCOMPROBANTE1")
        TextBox3.Tag = dtDetalle.Rows(Linea - 1).Item("CODCOMPROBANTE1")
        Label1.Text = dtDetalle.Rows(Linea - 1).Item("DESCOMPROBANTE1")
        TextBox1.Text = dtDetalle.Rows(Linea - 1).Item("NUMCOMPROBANTE")
        TextBox1.Tag = dtDetalle.Rows(Linea - 1).Item("CODCOMPROBANTE")
        Label6.Text = dtDetalle.Rows(Linea - 1).Item("DESCOMPROBANTE")
        TextBox4.Text = dtDetalle.Rows(Linea - 1).Item("NUMSUCURSAL")
        TextBox4.Tag = dtDetalle.Rows(Linea - 1).Item("CODSUCURSAL")
        Label7.Text = dtDetalle.Rows(Linea - 1).Item("DESSUCURSAL")

        TextBox5.Text = dtDetalle.Rows(Linea - 1).Item("NUMSUCURSAL1")
        TextBox5.Tag = dtDetalle.Rows(Linea - 1).Item("CODSUCURSAL1")
        Label8.Text = dtDetalle.Rows(Linea - 1).Item("DESSUCURSAL1")

        TextBox1.Focus()
        EstadoDetalle = 2
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Uses the same filter, Enter and '*' handling as TextBox1, but a chosen voucher goes to
    ''' TextBox3 and Label1, and Enter moves to TextBox1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox3, Label1, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' This is the last field of a line, so Enter adds the line through txtFocus just as
    ''' btnAgregarLinea does; '*' opens the branch lookup.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Branch lookup for the order branch; Enter moves on to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Follows the same validation path as the voucher fields, but against the branch table.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox4, Label7, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox5, Label8, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
End Class
End Namespace
