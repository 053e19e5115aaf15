' Maintains a per-company list that pairs accounting accounts with voucher types, edited in a grid
' backed by the in-memory table dtDetalle and saved in one call to VentasConfig.Insertar. The
' constructor builds the table, clears the fields and restores window state and gradient colours
' from an XML settings file beside the executable, and closing writes them back. On load, each
' stored row is copied into the entry controls and appended through MakeDataSet, the same path
' manual entry uses. Linea (selected 1-based line, 0 for none) and EstadoDetalle (0 append, 2
' edit) are shared by the grid-click, add and delete routines and decide whether an add overwrites
' a row or appends one.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class ConfigurarCuentasProceso2
    ''' <summary>
    ''' Data access object for this screen: it supplies the configuration code, the stored detail
    ''' rows and the final insert.
    ''' </summary>
    Dim VentasConfig As New SentAjustes.ComprobantesConfig
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to the settings file in _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Gate so VerificarDatos reloads from the database only once; Grabar sets it back to True to
    ''' force a reload after saving.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Backing table of the grid; column Lin always equals row index + 1, which MakeDataSet,
    ''' CargarLinea and EliminarDetalle all rely on to turn a line number into a row index.
    ''' </summary>
    Dim dtDetalle As DataTable
    ''' <summary>
    ''' 1-based line chosen by clicking the grid, 0 when nothing is selected.
    ''' </summary>
    Dim Linea As Int32
    ''' <summary>
    ''' 0 means the next add appends a row, 2 means it overwrites row Linea.
    ''' </summary>
    Dim EstadoDetalle As Int32

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' MakeTable must run before Limpiar, because Limpiar clears dtDetalle.Rows and the table
        ' does not exist until MakeTable creates it.
        MakeTable()
        Limpiar()
        Call AsignarEventos(Me)
        Configuraciones()
        ConfiguracionProduccion()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so the gradient uses the new colours, then keeps their names for saving on
        ' close.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' mylgb es de tipo Brush que hace referencia a la clase
        ' System.Drawing.Drawing2D para crear un degradado
        Dim mylgb As Brush

        Try
            ' Diagonal gradient from the top-left colour to the bottom-right colour across the
            ' whole client area, painted instead of a flat background.
            mylgb = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
                    BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(mylgb, ClientRectangle)

        Catch
            ' Si ha ocurrido un error al crear el degradado, por ejemplo
            ' si cliRectangle.Width es zero, ignorarlo.
        Finally
            If Not mylgb Is Nothing Then mylgb.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so it must be repainted whenever the form size
        ' changes.
        Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The settings file is looked up in the folder of the running assembly, not the current
        ' directory.
        Dim strAppPath As String = myAssembly.Location
        Dim res As String
        res = strAppPath
        res = Path.GetDirectoryName(strAppPath)
        'buscar el archivo de configuraciones 
        Dim myFileInfo As FileInfo
        myFileInfo = New FileInfo(res + "\ElriVo.xml")

        Dim doc As XmlDocument = New XmlDocument
        doc.Load(myFileInfo.FullName)
        ' Walks the add entries under configuration/Usuario; for a form whose Name is X the keys
        ' used are X (value "1" means maximized, any other value normal), XColor1 and XColor2
        ' (colour names for Color.FromName). Keys that are absent leave the designer defaults.
        For Each xe As XmlNode In doc("configuration")("Usuario")
            If xe.Name = "add" Then
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xe.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(xe.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(xe.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strAppPath As String = myAssembly.Location
        Dim res As String
        res = strAppPath
        res = Path.GetDirectoryName(strAppPath)
        'buscar el archivo de configuraciones 
        Dim myFileInfo As FileInfo
        ' Same file and keys as Configuraciones; only entries that already exist are updated, none
        ' are added.
        myFileInfo = New FileInfo(res + "\ElriVo.xml")


        Dim doc As XmlDocument = New XmlDocument
        doc.Load(myFileInfo.FullName)
        For Each xe As XmlNode In doc("configuration")("Usuario")
            If xe.Name = "add" Then
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xe.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xe.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xe.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xe.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xe.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Writes the whole document back, so any other entries in the file are preserved as
        ' loaded.
        doc.Save(myFileInfo.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAsciiSalir As Short = Asc(e.KeyChar) 'presiono la tecla esc
        ' 27 is Esc; Texto turns on KeyPreview so this fires whichever control has focus.
        If KeyAsciiSalir = 27 Then
            Me.Close()
        End If
    End Sub


    Private Sub ConfigurarCuentasProceso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto must run first because it creates dtCodigo and dtDescripcion, which VerificarDatos
        ' clears and refills.
        Call Texto()
        Call Limpiar()
        Call VerificarDatos()
    End Sub
    Private Sub Texto()

        Me.dtCodigo = New DataTable("CODIGO")
        Me.dtDescripcion = New DataTable("DESCRIPCION")

        Tool1.SetToolTip(cmdProcesar, "Graba los datos introducidos") 'Creamos un ToolTip
        Tool1.SetToolTip(cmdSalir, "Cancela la acción actual")

        Me.KeyPreview = True
        AddHandler KeyPress, AddressOf Salir

    End Sub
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

        TextBox2.Text = ""
    End Sub
    Private Sub VerificarDatos()
        If Me.CargarDatos = True Then
            Me.dtCodigo.Rows.Clear()
            ' The cleared table is replaced by the one returned for the current company; the
            ' earlier Clear only matters if the call fails.
            Me.dtCodigo = Me.VentasConfig.DsRecorrerCodigo(EmpCodigo)
            Me.AsignarDataBinds()
            Me.CargarDatos = False
        End If
    End Sub
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()
        ' Binding TextBox2.Tag to CodConfig puts the configuration code of the table's current row
        ' into the Tag, which is how the next call gets the code it needs.
        Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtCodigo, "CodConfig"))
        Me.dtDescripcion.Rows.Clear()

        ' Val turns the bound Tag into a number before querying the stored detail rows for that
        ' configuration.
        Me.dtDescripcion = Me.VentasConfig.DsRecorrerDescripcion(Val(Me.TextBox2.Tag), EmpCodigo)

        limpiarDetalle()

        Try

            ' Each stored row is pushed through the entry controls into MakeDataSet, which appends
            ' it because EstadoDetalle is 0 here; the duplicate checks in agregarDetalle are not
            ' applied to loaded rows. Three stored rows become Lin 1, 2 and 3.
            For i As Int32 = 0 To Me.dtDescripcion.Rows.Count - 1

                TxtConta1.Text = Me.dtDescripcion.Rows(i).Item("NUMCUENTA")
                TxtConta1.Tag = Me.dtDescripcion.Rows(i).Item("CODCUENTA")
                TextBox1.Tag = Me.dtDescripcion.Rows(i).Item("CODCOMPROBANTE")
                TextBox1.Text = Me.dtDescripcion.Rows(i).Item("NUMCOMPROBANTE")
                Label1.Text = Me.dtDescripcion.Rows(i).Item("DESCUENTA")
                Label6.Text = Me.dtDescripcion.Rows(i).Item("DESCOMPROBANTE")
                TxtConta1.SetText(TxtConta1.Text)
                MakeDataSet()
                limpiarDetalle()
            Next i

        Finally

            ' Runs even if reading a row fails, so the grid always shows whatever rows were
            ' appended; with rows, the current cell moves to the last one, with none the grid is
            ' emptied.
            MakeDataStyle()
            dgDetalle.DataSource = dtDetalle
            If dtDetalle.Rows.Count <> 0 Then
                Dim fila As Integer = dtDetalle.Rows.Count - 1
                Dim celda As New DataGridCell(fila, 0)
                dgDetalle.CurrentCell = celda
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End Try

        ' Removes the temporary binding so TextBox2 no longer follows dtCodigo.
        LimpiarDatabinds()
    End Sub
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Me.Label1.DataBindings.Clear()
        Me.Label6.DataBindings.Clear()
        Me.TxtConta1.DataBindings.Clear()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdProcesar.Click
        Grabar()
    End Sub
    Sub Grabar()
        Dim res As Boolean
        Dim CaptionBoton As String = "&Grabar"

        ' CaptionBoton is always "&Grabar" here, so the insert branch is the one that runs.
        If CaptionBoton = "&Grabar" Then

            ' The whole detail table is sent in one call; on failure the method exits and leaves
            ' the user's rows on screen.
            res = Me.VentasConfig.Insertar(EmpCodigo, UsuCodigo, Me.dtDetalle)
            If res Then
                Call Mensaje("Registro guardado correctamente")
            Else
                Call Mensaje("Registro no se ha guardado")
                Exit Sub
            End If
        Else

        End If
        ' After a successful save everything is reset and CargarDatos is set so VerificarDatos
        ' reloads what is now stored.
        Me.dtDescripcion.Rows.Clear()
        Me.dtDetalle.Rows.Clear()
        Linea = 0
        EstadoDetalle = 0
        Me.CargarDatos = True
        Call Limpiar()
        Me.VerificarDatos()
    End Sub

#Region "Cuentas Contables"

    Private Sub TxtConta1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtConta1.TextChanged

    End Sub
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 42 is '*', which opens the lookup over PLANCUENTAS limited to ASENTABLE accounts of the
        ' company; the chosen key, number and description come back in the shared Campo_*_tablas
        ' values, and a key of 0 means nothing was chosen.
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", _
            "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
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
        ' Setting KeyAscii to 0 marks the '*' as consumed so it is not typed into the account
        ' field.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtConta1.Validated
        Dim lEncontre As Long

        ' Only a non-empty account number is checked; the account id is looked up by number, with
        ' the company code and an asentable filter passed together as the last argument.
        If Not TxtConta1.Cuenta = "" Then

            lEncontre = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If lEncontre <> 0 Then
                Label1.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", lEncontre.ToString, EmpCodigo)
                TxtConta1.Tag = lEncontre
            Else
                Call Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Reset = True
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Tag = 0
                TxtConta1.Focus()
            End If
        End If
    End Sub
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtConta1.KeyDown
        ' With only two entry fields, either arrow key moves to the voucher field.
        If e.KeyCode = Keys.Down Then
            TextBox1.Focus()
        End If
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Any character not found in StringCadena is zeroed and suppressed, so Enter and '*' only
        ' reach the checks below if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            ' Enter does not add the line directly: it sets the trigger text and moves focus to
            ' txtFocus, whose GotFocus handler performs the add.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 42 Then
            ' Opens the voucher type lookup; a chosen entry fills the Tag with its code, the text
            ' with its number and Label6 with its description.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", _
            "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        ' Validates the typed voucher number against TIPOCOMPROBANTE for the company, passing the
        ' button, text box and label along, and shows whatever message comes back.
        Mensaje(Funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox1, Label6, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

#End Region

    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSalir.Click
        ' Closing the form also runs _Closing, which saves window state and colours.
        Me.Close()
    End Sub

#Region "Detalle Pedido"

    Private Sub btnAgregarLinea_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregarLinea.Click
        ' Same trigger as pressing Enter in the voucher field.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' txtFocus is used only as a trigger: receiving focus with the text "linea" means add the
    ''' current line, and focus is then sent back to the voucher field.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' agregarDetalle clears the entry fields itself only when the line is added, so the
            ' fields are kept when validation rejects the line.
            txtFocus.Text = "nolimpiar"
            Call agregarDetalle()
            TextBox1.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox1.Focus()
        End If
    End Sub
    Sub agregarDetalle()
        'Validaciones de edicion
        If TxtConta1.Tag = 0 Then
            Call Mensaje("Ingrese una Cuenta Contable")
            TxtConta1.Focus()
            Exit Sub
        End If
        If TextBox1.Text.Length = 0 Then
            Call Mensaje("Ingrese un Tipo de comprobante")
            TextBox1.Focus()
            Exit Sub

        End If
        'Controles
        Dim linp As Int64
        Dim iFilas As Int64
        iFilas = dtDetalle.Rows.Count
        ' Duplicate rules: a line is rejected if its voucher number or its account id already
        ' appears in another row, so each account and each voucher number occur at most once. When
        ' editing (EstadoDetalle 2) the row being edited is skipped. Example: with row 1 holding
        ' account 5 and voucher 01, adding account 7 with 01 is rejected, while editing row 1 to
        ' account 5 with 02 is accepted.
        For linp = 1 To iFilas
            If (EstadoDetalle = 2 And linp <> Linea) Then
                ' Checked before the single-field tests so a full duplicate gets its own message
                ' and returns focus to the account field.
                If dtDetalle.Rows(linp - 1).Item("NUMCOMPROBANTE") = TextBox1.Text And _
                    dtDetalle.Rows(linp - 1).Item("CODCUENTA") = TxtConta1.Tag Then
                    Call Mensaje("Ya existe este codigo en el detalle")
                    TxtConta1.Focus()
                    Exit Sub
                End If
                If dtDetalle.Rows(linp - 1).Item("NUMCOMPROBANTE") = TextBox1.Text Then
                    Call Mensaje("Ya existe este codigo en el detalle!")
                    TextBox1.Focus()
                    Exit Sub
                End If
                If dtDetalle.Rows(linp - 1).Item("CODCUENTA") = TxtConta1.Tag Then
                    Call Mensaje("Ya existe este codigo en el detalle, ATENCIÓN!")
                    TextBox1.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If dtDetalle.Rows(linp - 1).Item("NUMCOMPROBANTE") = TextBox1.Text And _
                        dtDetalle.Rows(linp - 1).Item("CODCUENTA") = TxtConta1.Tag Then
                        Call Mensaje("Ya existe este codigo en el detalle")
                        TxtConta1.Focus()
                        Exit Sub
                    End If
                    If dtDetalle.Rows(linp - 1).Item("NUMCOMPROBANTE") = TextBox1.Text Then
                        Call Mensaje("Ya existe este codigo en el detalle!")
                        TextBox1.Focus()
                        Exit Sub
                    End If
                    If dtDetalle.Rows(linp - 1).Item("CODCUENTA") = TxtConta1.Tag Then
                        Call Mensaje("Ya existe este codigo en el detalle, ATENCIÓN!")
                        TextBox1.Focus()
                        Exit Sub
                    End If
                End If

            End If
        Next
        ' Passing every check appends or overwrites the row, rebuilds the grid style and clears
        ' the fields for the next line.
        Call MakeDataSet()
        Call MakeDataStyle()
        limpiarDetalle()
        If dtDetalle.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = dtDetalle

            ' Moves the grid cursor to the last row so the newest line is visible.
            Dim fila As Integer = dtDetalle.Rows.Count - 1

            Dim celda As New DataGridCell(fila, 0)
            dgDetalle.CurrentCell = celda


        End If
    End Sub
    Private Sub MakeTable()
        Dim col1 As DataColumn
        Dim col2, col3, col4 As DataColumn
        Dim col5, col6, col7 As DataColumn

        Me.dtDetalle = New DataTable("dtDetalle")

        col1 = New DataColumn("Lin", GetType(Int64))
        ' CodCuenta and CodComprobante are Int16, so ids assigned from the controls' Tags must lie
        ' between -32768 and 32767 for the row assignment to succeed.
        col2 = New DataColumn("CodCuenta", GetType(Int16))
        col3 = New DataColumn("NumCuenta", GetType(String))
        col4 = New DataColumn("DesCuenta", GetType(String))
        col5 = New DataColumn("CodComprobante", GetType(Int16))
        col6 = New DataColumn("NumComprobante", GetType(String))
        col7 = New DataColumn("DesComprobante", GetType(String))

        Me.dtDetalle.Columns.Add(col1)
        Me.dtDetalle.Columns.Add(col2)
        Me.dtDetalle.Columns.Add(col3)
        Me.dtDetalle.Columns.Add(col4)
        Me.dtDetalle.Columns.Add(col5)
        Me.dtDetalle.Columns.Add(col6)
        Me.dtDetalle.Columns.Add(col7)
    End Sub
    Private Sub MakeDataSet()
        Dim numLin As Int32
        Dim row As DataRow

        If EstadoDetalle = 2 Then

            ' Edit mode overwrites the selected row in place, keeping its Lin, and then drops back
            ' to append mode.
            dtDetalle.Rows(Linea - 1)("CodCuenta") = TxtConta1.Tag
            dtDetalle.Rows(Linea - 1)("NumCuenta") = TxtConta1.Cuenta
            dtDetalle.Rows(Linea - 1)("DesCuenta") = Label1.Text
            dtDetalle.Rows(Linea - 1)("CodComprobante") = TextBox1.Tag
            dtDetalle.Rows(Linea - 1)("NumComprobante") = TextBox1.Text
            dtDetalle.Rows(Linea - 1)("DesComprobante") = Label6.Text

            Linea = 0
            EstadoDetalle = 0
        Else
            ' Append mode: with two rows, numLin is 3, the new row is added and then filled at
            ' index 2, keeping Lin equal to position + 1.
            numLin = dtDetalle.Rows.Count + 1

            row = dtDetalle.NewRow
            row("Lin") = numLin
            dtDetalle.Rows.Add(row)

            dtDetalle.Rows(numLin - 1)("CodCuenta") = TxtConta1.Tag
            dtDetalle.Rows(numLin - 1)("NumCuenta") = TxtConta1.Cuenta
            dtDetalle.Rows(numLin - 1)("DesCuenta") = Label1.Text
            dtDetalle.Rows(numLin - 1)("CodComprobante") = TextBox1.Tag
            dtDetalle.Rows(numLin - 1)("NumComprobante") = TextBox1.Text
            dtDetalle.Rows(numLin - 1)("DesComprobante") = Label6.Text

        End If
    End Sub
    Private Sub MakeDataStyle()

        'Formatos Del Detalle Pedido
        Dim tsDgList As DataGridTableStyle = New DataGridTableStyle
        Dim tBc As DataGridTextBoxColumn


        ' Must match the table name given in MakeTable or the style is not applied; the id columns
        ' are left out, so only numbers and descriptions are shown.
        tsDgList.MappingName = "dtDetalle"
        tsDgList.AlternatingBackColor = Color.LightGray
        tsDgList.AllowSorting = False

        tBc = New DataGridTextBoxColumn
        tBc.MappingName = "Lin"
        tBc.HeaderText = "Nº"
        tBc.Width = 40
        tsDgList.GridColumnStyles.Add(tBc)

        tBc = New DataGridTextBoxColumn
        tBc.MappingName = "NumCuenta"
        tBc.HeaderText = "Cuenta Contable"
        tBc.Width = 100
        tsDgList.GridColumnStyles.Add(tBc)

        tBc = New DataGridTextBoxColumn
        tBc.MappingName = "DesCuenta"
        tBc.HeaderText = ""
        tBc.Width = 270
        tsDgList.GridColumnStyles.Add(tBc)


        tBc = New DataGridTextBoxColumn
        tBc.MappingName = "NumComprobante"
        tBc.HeaderText = "Código"
        tBc.Width = 70
        tBc.Alignment = HorizontalAlignment.Right
        tsDgList.GridColumnStyles.Add(tBc)

        tBc = New DataGridTextBoxColumn
        tBc.MappingName = "Descomprobante"
        tBc.HeaderText = "Tipo de Comprobante"
        tBc.Width = 300
        tBc.Alignment = HorizontalAlignment.Right
        tsDgList.GridColumnStyles.Add(tBc)


        tsDgList.SelectionBackColor = Color.PaleGreen

        ' Read-only grid: rows change only through the entry fields and MakeDataSet.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsDgList)

    End Sub
    Private Sub limpiarDetalle()

        TextBox1.Text = ""
        TextBox1.Tag = 0

        ' Tag 0 is the "no account chosen" value that agregarDetalle rejects.
        TxtConta1.Tag = 0
        TxtConta1.Text = ""
        TxtConta1.Reset = True

        Label1.Text = ""
        Label6.Text = ""

    End Sub
    Private Sub btnEliminarLinea_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEliminarLinea.Click
        EliminarDetalle()

    End Sub
    Private Sub EliminarDetalle()
        Dim codigo As Integer
        Dim dsEliminaDetalle As DataSet
        Dim i As Integer

        ' Nothing happens to the rows unless a line was selected by clicking the grid.
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, EmpDescripcion) = vbYes Then
                dsEliminaDetalle = New DataSet

                codigo = Linea - 1
                Linea = 0

                Try

                    dtDetalle.Rows(codigo).Delete()

                Catch ex As Exception
                    Call Mensaje("Seleccione una linea!")
                End Try

                For i = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(i)("Lin") = i + 1
                Next i

                EstadoDetalle = 0
            Else
                ' Declining the delete also leaves edit mode and clears the selection so the next
                ' add appends.
                Linea = 0
                EstadoDetalle = 0
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TxtConta1.Focus()
            End If

            Call limpiarDetalle()
        End If
        ' Refreshes the grid after any change, moving to the last row or emptying the grid when no
        ' rows remain.
        If dtDetalle.Rows.Count <> 0 Then
            dgDetalle.DataSource = dtDetalle

            Dim fila As Integer = dtDetalle.Rows.Count - 1

            Dim celda As New DataGridCell(fila, 0)
            dgDetalle.CurrentCell = celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        TxtConta1.Focus()


    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgDetalle.MouseUp
        Try

            Dim grid As DataGrid = CType(sender, DataGrid)
            Dim HitTestInfo As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)
            ' Reads column 0 of the clicked row, which is Lin; because sorting is disabled and Lin
            ' equals position + 1, Linea - 1 is the row index. A click outside the rows makes this
            ' read fail, the empty Catch ignores it and Linea keeps its old value.
            Linea = Me.dgDetalle(HitTestInfo.Row, 0)
            dgDetalle.Select(HitTestInfo.Row)
            Call CargarLinea()
        Catch
        Finally

        End Try
    End Sub
    Private Sub CargarLinea()

        ' Copies the selected row back into the entry controls so it can be edited and re-added,
        ' or deleted.
        TxtConta1.Text = dtDetalle.Rows(Linea - 1)("NUMCUENTA")
        TxtConta1.Tag = dtDetalle.Rows(Linea - 1)("CODCUENTA")
        Label1.Text = dtDetalle.Rows(Linea - 1)("DESCUENTA")
        TxtConta1.SetText(TxtConta1.Text)

        TextBox1.Text = dtDetalle.Rows(Linea - 1)("NUMCOMPROBANTE")
        TextBox1.Tag = dtDetalle.Rows(Linea - 1)("CODCOMPROBANTE")

        Label6.Text = dtDetalle.Rows(Linea - 1)("DESCOMPROBANTE")

        TxtConta1.Focus()
        ' From here the next add overwrites row Linea instead of appending, and duplicate checks
        ' skip this row.
        EstadoDetalle = 2

    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

#End Region
End Class
End Namespace
