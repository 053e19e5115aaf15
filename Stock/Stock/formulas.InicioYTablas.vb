' Builds and edits the detail lines of a formula form. Each product line typed into the detail
' boxes is validated, written into the in-memory DataTable detFormula, registered in myDataSet and
' shown read-only in dgDetalle. On load the form attaches Escape-to-close and per-type fonts and
' colors to its controls, resets fields and button states, then reads the window state and
' background gradient colors from ElriVo.xml. EstadoDetalle and Linea are shared between
' CargarLinea and MakeDataSet: 2 with a 1-based Linea means overwrite that row, and any other
' state appends. MakeTable must have created detFormula before any line is added or loaded.
Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports Funcion.Funcion
Imports LaMarvin.Windows.Forms

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class formulas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets WinPopup1's title, text and show, hide and fade properties; the string "0" means no
    ''' message, and then nothing is shown.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub

    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim cFuncion As New Funcion.Funcion
        ' Sizes come from Principal plus a quarter point, so a stored size of 8 gives an
        ' 8.25-point font; each is narrowed from Double to Single.
        Dim TAMANO1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim TAMANO2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim TAMANO3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim TAMANO4 As Single = CDbl(Principal.TAMANO4) + 0.25

        AddHandler elControl.KeyPress, AddressOf Me.Salir
        Dim x As Control
        ' Only direct children are visited, not their nested controls, which is why the Load
        ' handler also calls this for Panel2 and GroupBox1.
        For Each x In elControl.Controls
            AddHandler x.KeyPress, AddressOf Me.Salir

            ' Matching is by exact runtime type name, so a control of a derived class with another
            ' name keeps its designer font and color.
            If x.GetType.Name = "TextBox" Or x.GetType.Name = "TxtConta" Or x.GetType.Name = "ComboBox" Or x.GetType.Name = "TxtMoneda" Or x.GetType.Name = "DataGrid" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The red, green and blue parts are taken from CONCOLOR1 through Funcion, so all
                ' input-type controls share one color.
                x.ForeColor = Color.FromArgb(cFuncion.ColorRed(CONCOLOR1), cFuncion.ColorGreen(CONCOLOR1), cFuncion.ColorBlue(CONCOLOR1))
                'conColor1
            End If
            ' Labels, group boxes and flat radio buttons use the second size and CONCOLOR2.
            If x.GetType.Name = "Label" Or x.GetType.Name = "GroupBox" Or x.GetType.Name = "FlatRadioButton" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb(cFuncion.ColorRed(CONCOLOR2), cFuncion.ColorGreen(CONCOLOR2), cFuncion.ColorBlue(CONCOLOR2))
                'conColor 2
            End If
            ' Flat check boxes share the input font size but take their color from CONCOLOR4.
            If x.GetType.Name = "FlatCheckBox" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb(cFuncion.ColorRed(CONCOLOR4), cFuncion.ColorGreen(CONCOLOR4), cFuncion.ColorBlue(CONCOLOR4))
                'conColor 4
            End If
            ' Buttons take the third size and CONCOLOR3.
            If x.GetType.Name = "Button" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb(cFuncion.ColorRed(CONCOLOR3), cFuncion.ColorGreen(CONCOLOR3), cFuncion.ColorBlue(CONCOLOR3))
                'conColor 3
            End If
        Next
    End Sub

    ''' <summary>
    ''' Attached to the form and to every child visited by AsignarEventos, so pressing Escape in any
    ''' of them closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Microsoft.VisualBasic.Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The XML file is looked up in the directory of the executing assembly, not in the current
    ''' working directory.
    ''' </summary>
    Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strAssemblyName As String = asm.Location
        Dim strExeFilename As String = strAssemblyName
        Dim strWorkPath As String
        strWorkPath = System.IO.Path.GetDirectoryName(strAssemblyName)
        Dim fi As New FileInfo(strWorkPath & "\ElriVo.xml")
        Dim zDokument2 = New XmlDocument
        zDokument2.Load(fi.FullName)
        Dim zNode As XmlNode
        ' Only "add" children of configuration/Usuario are read; each one must carry both a key
        ' and a value attribute, because the attribute values are read without a null check.
        For Each zNode In zDokument2.Item("configuration").Item("Usuario")
            If zNode.Name = "add" Then
                'Propiedades de configuracion de la formula
                If zNode.Attributes.GetNamedItem("key").Value = "Formula" Then
                    ' A value of exactly "1" maximizes the form; any other value, including an
                    ' empty one, gives the normal window state.
                    If zNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If zNode.Attributes.GetNamedItem("key").Value = "FormulaColor1" Then
                    ' The value must be a color name, because Color.FromName resolves names, not
                    ' numeric RGB text.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(zNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If zNode.Attributes.GetNamedItem("key").Value = "FormulaColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(zNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs when either gradient end changes, including when Configuraciones assigns them at load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the form at once so OnPaintBackground draws the new gradient.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        'Esta lineas se utiliza para capturar el valor del la propiedad Color1 del el rando de colores utilizado.
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor at the top-left
    ''' to BottomRightColor at the bottom-right of the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' LinearGradientBrush throws on an empty rectangle, for example when the form is
            ' minimized; the empty Catch then skips painting instead of failing the paint.
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally, so it is released even when drawing throws.
            If Not (b Is Nothing) Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Resets both the header and the detail entry fields and detaches the grid, so the form is
    ''' ready for a new formula.
    ''' </summary>
    Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""

        TxtMoneda1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda2.Text = ""

        cmdGrabar.Text = ""
        ' Clearing the bindings stops these two boxes from following whatever data source they
        ' were bound to before.
        TxtMoneda3.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Label21.Text = ""
        LinkLabel1.Text = "Crear informes Precio Producto"
        TextBox1.Visible = False
        ' The currency boxes are cleared first and then MonedaPredeterminada runs, so it starts
        ' from empty fields.
        MonedaPredeterminada()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TextBox2.ReadOnly = False
        Label2.Text = ""
        CheckBox1.Checked = True
        ' State 0 makes the next MakeDataSet append a row rather than overwrite one.
        EstadoDetalle = 0
    End Sub

    ''' <summary>
    ''' Clears only the single line being entered, including the Tags, since TextBox3.Tag is what
    ''' MakeDataSet stores as CodUnidadMedida; EstadoDetalle is left unchanged.
    ''' </summary>
    Private Sub limpiarDetalle()

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda3.Tag = ""
        TextBox3.Tag = ""
        TextBox6.Text = ""

    End Sub

    ''' <summary>
    ''' Fixes the captions and the decimal places the form uses: cost (TxtMoneda1) keeps 5 decimals,
    ''' quantity (TxtMoneda3) 2, and the total boxes follow CANDECIMALESCANTIDAD.
    ''' </summary>
    Private Sub Texto()
        TextBox4.Visible = False
        TextBox6.Visible = False
        TxtMoneda6.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda9.Visible = False
        TxtMoneda10.Visible = False
        Panel1.Visible = False
        Label6.Visible = False
        Label15.Visible = False
        Label11.Visible = False
        Label7.Visible = False
        Label1.Text = "Producto"
        Label8.Text = "Código"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label4.Text = "Fecha"
        Label12.Text = "Costo"
        Label5.Text = "Cotización 1"
        Label6.Text = "Cantidad"
        Label7.Text = "Unidades"
        Label17.Text = "Moneda"
        Label15.Text = "Precio"
        Label18.Text = "Cotización 2"
        ' This caption is later overwritten by limpiar, which the Load handler calls after Texto.
        LinkLabel1.Text = "Crear Informes de Costos de Productos"
        TxtMoneda3.TxtMonedaDecimales = 2
        TxtMoneda4.TxtMonedaDecimales = 2
        TxtMoneda1.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 0
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' The three total boxes are drawn in bold blue 12-point text; AsignarEventos ran earlier
        ' in Load, so these settings are the ones that remain.
        TxtMoneda2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda2.ForeColor = System.Drawing.Color.Blue
        TxtMoneda5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda5.ForeColor = System.Drawing.Color.Blue
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.ForeColor = System.Drawing.Color.Blue
    End Sub

    ''' <summary>
    ''' Pads day and month to two digits, so the fifth day of the third month gives "05/03/"
    ''' followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim strFecha As String
        strFecha = Format(Now, "dd")
        strFecha = strFecha & "/" & Format(Now, "MM")
        strFecha = strFecha & "/" & Format(Now, "yyyy")
        Return strFecha
    End Function

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are enabled, save and cancel are
    ''' disabled, and the detail tool icons are hidden.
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
        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones: only save and cancel are enabled, and the
    ''' detail tool icons are shown.
    ''' </summary>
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
        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' The order matters: styling first, then button states and captions, then limpiar, which
    ''' overwrites LinkLabel1's caption from Texto, and the saved settings last.
    ''' </summary>
    Private Sub formulas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Panel2)
        AsignarEventos(GroupBox1)

        HabilitarBotones()
        Texto()

        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        ' Configuraciones reads the settings file, so it fails here if ElriVo.xml is missing next
        ' to the assembly.
        Configuraciones()
        cmdNuevo.Focus()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Creates a new, empty detFormula. Every column except Lin is String, so quantities and costs
    ''' are stored as the text of the currency boxes and converted back whenever a calculation needs
    ''' them.
    ''' </summary>
    Private Sub MakeTable()
        'creating the dataTable

        detFormula = New DataTable("detFormula")

        Dim dtColLin As New DataColumn("Lin", GetType(System.Int64))
        Dim dtColCodigo As New DataColumn("Codigo", GetType(System.String))
        Dim dtColCodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim dtColDescripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim dtColCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim dtColUnidadMedida As New DataColumn("UnidadMedida", GetType(System.String))
        Dim dtColCodUnidadMedida As New DataColumn("CodUnidadMedida", GetType(System.String))
        Dim dtColLinea As New DataColumn("Linea", GetType(System.String))
        Dim dtColCantTotal As New DataColumn("CantTotal", GetType(System.String))
        Dim dtColPrecio As New DataColumn("Precio", GetType(System.String))
        Dim dtColCosto As New DataColumn("Costo", GetType(System.String))
        Dim dtColCostoTotal As New DataColumn("CostoTotal", GetType(System.String))


        'add the columns to the DataTable

        detFormula.Columns.Add(dtColLin)
        detFormula.Columns.Add(dtColCodigo)
        detFormula.Columns.Add(dtColCodProducto)
        detFormula.Columns.Add(dtColDescripcion)
        detFormula.Columns.Add(dtColCantidad)
        detFormula.Columns.Add(dtColUnidadMedida)
        detFormula.Columns.Add(dtColCodUnidadMedida)
        detFormula.Columns.Add(dtColLinea)
        detFormula.Columns.Add(dtColCantTotal)
        detFormula.Columns.Add(dtColPrecio)
        detFormula.Columns.Add(dtColCosto)
        detFormula.Columns.Add(dtColCostoTotal)
    End Sub

    ''' <summary>
    ''' Writes the entry fields into detFormula, registering the table in myDataSet the first time
    ''' by name, then calls Totales to refresh the totals.
    ''' </summary>
    Private Sub MakeDataSet()
        If myDataSet.Tables.Contains("detFormula") = False Then
            myDataSet.Tables.Add(detFormula)
        End If
        ' Edit mode, set by CargarLinea: Linea is 1-based, so Linea 3 overwrites Rows(2).
        If EstadoDetalle = 2 Then
            detFormula.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detFormula.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detFormula.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detFormula.Rows(Linea - 1)("UnidadMedida") = TextBox3.Text
            detFormula.Rows(Linea - 1)("CodUnidadMedida") = TextBox3.Tag
            detFormula.Rows(Linea - 1)("Linea") = TextBox6.Text
            detFormula.Rows(Linea - 1)("Precio") = TxtMoneda6.Text
            detFormula.Rows(Linea - 1)("Costo") = TxtMoneda1.Text
            ' The line total is cost times quantity, so a cost of 2.5 and a quantity of 4 store
            ' 10; TxtMoneda2 is only used as a scratch box to format it and is reset to 0
            ' afterwards.
            TxtMoneda2.Text = (CType(TxtMoneda1.Text, Decimal)) * (CType(TxtMoneda3.Text, Decimal))
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            detFormula.Rows(Linea - 1)("CostoTotal") = TxtMoneda2.Text
            TxtMoneda2.Text = 0
            ' The product code is found through Validar_Tabla by searching the barcode column of
            ' PRODUCTOS for the entered code, scoped by EmpCodigo.
            detFormula.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            'Captura el Codigo del Producto para guardarlo en la tabla de movimiento
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Appending numbers the row one past the current count, so with 3 rows the new row
            ' gets Lin 4 and is filled at index 3.
            Dim A As Integer = detFormula.Rows.Count() + 1
            Dim nuevaFila As DataRow
            nuevaFila = detFormula.NewRow
            nuevaFila("Lin") = A
            detFormula.Rows.Add(nuevaFila)
            detFormula.Rows(A - 1)("Codigo") = TextBox9.Text
            detFormula.Rows(A - 1)("Descripcion") = TextBox10.Text
            detFormula.Rows(A - 1)("Cantidad") = TxtMoneda3.Text
            detFormula.Rows(A - 1)("UnidadMedida") = TextBox3.Text
            detFormula.Rows(A - 1)("CodUnidadMedida") = TextBox3.Tag
            detFormula.Rows(A - 1)("Linea") = TextBox6.Text
            detFormula.Rows(A - 1)("Precio") = TxtMoneda6.Text
            detFormula.Rows(A - 1)("Costo") = TxtMoneda1.Text
            TxtMoneda2.Text = (CType(TxtMoneda1.Text, Decimal)) * (CType(TxtMoneda3.Text, Decimal))
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            detFormula.Rows(A - 1)("CostoTotal") = TxtMoneda2.Text
            TxtMoneda2.Text = 0
            detFormula.Rows(A - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If
        Totales()
    End Sub

    ''' <summary>
    ''' The grid shows only the columns listed here; CodProducto, CodUnidadMedida, Linea, Precio and
    ''' CantTotal stay in the table but are not displayed.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim myTableStyle As DataGridTableStyle
        myTableStyle = New DataGridTableStyle
        myTableStyle.MappingName = "detFormula"
        myTableStyle.AlternatingBackColor = Color.LightGray

        Dim ColStyle As DataGridTextBoxColumn
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Lin"
        ColStyle.HeaderText = ""
        ColStyle.Width = 20
        myTableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Codigo"
        ColStyle.HeaderText = "Código"
        ColStyle.Width = 80
        myTableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Descripcion"
        ColStyle.HeaderText = "Descripción"
        ' Description takes the form width minus 650, so a form 1000 pixels wide gives a 350-pixel
        ' column.
        ColStyle.Width = Width - 650
        myTableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "UnidadMedida"
        ColStyle.HeaderText = "Unidad"
        ColStyle.Width = 70
        myTableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Costo"
        ColStyle.HeaderText = "Costo"
        ColStyle.Width = 90
        myTableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Cantidad"
        ColStyle.HeaderText = "Cantidad"
        ColStyle.Width = 70
        myTableStyle.GridColumnStyles.Add(ColStyle)

        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "CostoTotal"
        ColStyle.HeaderText = "Costo Total"
        ColStyle.Width = 120
        myTableStyle.GridColumnStyles.Add(ColStyle)

        myTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Existing styles are cleared first because adding a second style with the same
        ' MappingName throws.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myTableStyle)

    End Sub

    ''' <summary>
    ''' Prepares an empty entry line and puts the cursor on the product code.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea-1 back into the entry fields and switches to edit mode, so the next
    ''' MakeDataSet overwrites this row; Linea must be between 1 and the row count.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detFormula.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detFormula.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.Text = detFormula.Rows(Linea - 1)("Cantidad")
        ' CDec turns the stored cost text into a number before it is shown in the box.
        TxtMoneda1.Text = CDec(detFormula.Rows(Linea - 1)("Costo"))
        TextBox3.Text = detFormula.Rows(Linea - 1)("UnidadMedida")
        TextBox3.Tag = detFormula.Rows(Linea - 1)("CodUnidadMedida")
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validation order: a product code is required; a missing cost becomes 0, is rejected and
    ''' clears the line; a missing or zero quantity is rejected and focus moves to it. Only then is
    ''' the line stored and the grid rebound.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto")
            TextBox9.Focus()
        Else
            If TxtMoneda1.Text = "" Then
                TxtMoneda1.Text = 0
            End If
            ' Both texts are converted to Double here, so text that is not numeric throws before
            ' MakeDataSet reaches its Decimal conversions.
            If CType(TxtMoneda1.Text, Double) = 0 Then
                Mensaje("El producto " & TextBox10.Text & " no tiene costo...Verifique!!!")
                limpiarDetalle()
                TextBox9.Focus()
            Else
                If TxtMoneda3.Text = "" Then
                    TxtMoneda3.Text = 0
                End If
                If CType(TxtMoneda3.Text, Double) = 0 Then
                    Mensaje("Ingrese la cantidad")
                    TxtMoneda3.Text = 0
                    TxtMoneda3.Focus()
                Else
                    If CType(TxtMoneda3.Text, Double) = 0 Then
                        Mensaje("Debe cargar valores numéricos en una columna")
                        TxtMoneda3.Focus()
                    Else
                        MakeDataSet()
                        MakeDataStyle()
                        Dim r As Integer
                        Try
                            ' With rows present, the grid is rebound and the current cell moved to
                            ' the last row, for example cell (2, 0) with 3 rows, even after an
                            ' earlier row was edited.
                            If detFormula.Rows.Count <> 0 Then
                                dgDetalle.DataSource = myDataSet.tables("detFormula")
                                r = detFormula.Rows.Count - 1
                                Dim pos As New DataGridCell(r, 0)
                                dgDetalle.CurrentCell = pos
                            Else
                                dgDetalle.TableStyles.Clear()
                                dgDetalle.DataSource = Nothing
                            End If
                        Catch ex As Exception
                            MsgBox(ex.ToString)
                        End Try
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps, in order, each character of text that appears in ValidChars, so "a1b2" with
    ''' "0123456789" returns "12". If no character matches, it returns Nothing rather than an empty
    ''' string.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim i As Integer
        Dim NewString As String = Nothing
        For i = 1 To Len(text)
            ' InStr returns the 1-based position or 0, and a nonzero position counts as True.
            If InStr(ValidChars, Mid(text, i, 1)) Then NewString = NewString & Mid(text, i, 1)
        Next i
        Return NewString
    End Function

    ''' <summary>
    ''' txtFocus is used as a trigger: focusing it with the text "linea" stores the current line.
    ''' Because the text is changed in the first block, the second block runs in the same call and
    ''' clears the entry fields whether or not agregarDetalle accepted the line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            agregarDetalle()
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If
        ' The text stays "agregarNuevoDetalle()", so later focus events only clear the entry line
        ' until something sets "linea" again.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
    End Sub

End Class
End Namespace
