' Runs a form where products are entered one at a time by barcode and quantity into an in-memory
' list, which is then printed as labels through a report. A barcode typed in TextBox9 is resolved
' on validation to a product key, a description and a tax-adjusted price. Enter in the quantity
' box puts "linea" in the hidden txtFocus marker and moves focus there; its GotFocus handler calls
' agregarDetalle, which appends or updates a row in detDetalle, restyles the grid and totals the
' quantities. Clicking a grid row loads it back for editing, tracked by the shared fields Linea
' and EstadoDetalle. The gradient background colours are read from ElriVo.xml in the constructor
' and written back when the form closes.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Xml
Imports System.Reflection
Imports System.IO

Namespace Stock
Partial Public Class Impresion

    ''' <summary>
    ''' Colour names, or ARGB hex, of the two gradient ends; _Closing refreshes both just before
    ''' writing them, so the file gets the colours on screen at that moment.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' 1-based number of the grid line picked for editing, taken from its Lin column; 0 means no
    ''' line is picked, which EliminarDetalle checks before deleting anything.
    ''' </summary>
    Dim Linea As Integer
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Mode of the entry fields: 0 when committing adds a new row, 2 when it overwrites the row at
    ''' Linea; the duplicate-code checks and MakeDataSet branch on it.
    ''' </summary>
    Dim EstadoDetalle As Integer
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' The label list itself: MakeTable gives it its columns, MakeDataSet fills its rows, and the
    ''' same table is bound to dgDetalle and passed to the report when printing.
    ''' </summary>
    Dim detDetalle As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    'Variables
    Dim costo As Decimal
    Dim cotiproducto As Decimal
    Dim cotizacion As Decimal
    Dim cantidad As Decimal
    Dim Candecimales As Integer
    Dim Decimales As Integer
    ''' <summary>
    ''' Set to a fixed text in ImprimirComprobante and passed with the rows when the report data is
    ''' built.
    ''' </summary>
    Public Telefono As String
    Dim codSucursalPertenece As Long
    ''' <summary>
    ''' 1 while CheckBox1 reads CREDITO and 0 for CONTADO; CheckBox1_CheckedChanged keeps the two in
    ''' step.
    ''' </summary>
    Dim ModalidadPago As Long = 1

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        ' MakeTable must have run before this, because Limpiar clears detDetalle's rows and the
        ' table has to exist.
        Limpiar()
        ' Colours loaded here replace the designer's values before the form is first painted.
        Configuraciones()
    End Sub

    ''' <summary>
    ''' The colour names are kept for _Closing, which writes them to ElriVo.xml; Configuraciones
    ''' reads them back by name, or as the ARGB hex that Name gives for colours without a name.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        'Verifica los cambios de color
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient across the whole client area,
    ''' from TopLeftColor at the top-left to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Crea un gradiente de color en el fondo del from
        Dim gb As Brush = Nothing
        Try
            ' A zero-size client area, as when the form is minimised, makes the brush constructor
            ' throw; the empty Catch then skips painting for that pass.
            gb = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gb, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' The brush holds a GDI+ handle, so it is released on every paint, even when filling
            ' failed.
            If Not gb Is Nothing Then gb.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Redibuja los objetos del form
        Try
            ' The description column's width depends on the form width, so the grid style is
            ' rebuilt on every resize; any error here is ignored so resizing goes on.
            MakeDataStyle()
        Catch ex As Exception
        End Try
        ' Repaints so the gradient is stretched over the new client rectangle.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from beside the executing assembly; the keys are the form name plus
    ''' "Color1" or "Color2". A missing file or section throws from the constructor.
    ''' </summary>
    Private Sub Configuraciones()
        'Inicializa el color de fonde del form
        Dim ExeAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        ' The folder is taken from the assembly's own location, not the current working directory.
        Dim PathApp As String = ExeAssembly.Location
        Dim StrDirectory As String = PathApp
        StrDirectory = Path.GetDirectoryName(PathApp)
        Dim xmlFile As New System.IO.FileInfo(StrDirectory & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        ' Load the XML document from the location of the file
        xmlDoc.Load(xmlFile.FullName)
        Dim xmlNode As XmlNode
        ' Only add elements under configuration/Usuario are examined; when a key is not found, the
        ' designer colour stays.
        For Each xmlNode In xmlDoc("configuration")("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto runs before Nuevo so that captions, hidden boxes and the Escape handler are in place
    ''' before the fields are cleared.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Writes the current gradient colours into ElriVo.xml on every close. Only the two keys for
    ''' this form's Name that already exist are updated; absent keys are not added, and errors from
    ''' Load or Save are not caught here.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Actualiza colores del form
        Dim ExeAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim PathApp As String = ExeAssembly.Location
        Dim StrDirectory As String = PathApp
        StrDirectory = Path.GetDirectoryName(PathApp)
        Dim xmlFile As New System.IO.FileInfo(StrDirectory & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(xmlFile.FullName)
        Dim xmlNode As XmlNode
        ' Read again here so the saved values match the pickers even if ColorChanged never fired.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        For Each xmlNode In xmlDoc("configuration")("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(xmlFile.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape pressed in any control reaches here because KeyPreview is on. Yes closes this form
        ' only, and Closing saves the colours.
        Select Case Asc(e.KeyChar)
            Case Keys.Escape
                If MsgBox("¿Desea cancelar la carga y Salir?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Impresión de Código de Barra") = MsgBoxResult.Yes Then
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Resets the form to an empty list: clears the entry fields and total, removes every row from
    ''' detDetalle, unbinds the grid and returns to insert mode.
    ''' </summary>
    Sub Limpiar()
        'Limpia los controles
        TextBox9.Text = ""
        TextBox10.Text = ""
        ' Only the rows are removed, so the columns built by MakeTable stay for later adds.
        detDetalle.Rows.Clear()
        ' With no data source the grid shows nothing; agregarDetalle binds it again when a row is
        ' committed.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub LimpiarDatabinds()
        'Rompe los enlaces a la base de datos
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        'Rompe los enlaces a la base de datos
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Clears only the fields for one line and leaves the list untouched; Volcar1 is brought in
    ''' front of Volcar2.
    ''' </summary>
    Private Sub limpiarDetalle()
        'Limpia los controles de detalle
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""

    End Sub

    ''' <summary>
    ''' Sets captions, hidden boxes and the payment checkbox once at load; the three DataTables
    ''' created here are separate from detDetalle.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label15.Text = "Modalidad Pago"
        Label18.Text = "Total"

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        ' Hidden boxes can still be written and read in code, and Limpiar still clears them.
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False

        ' Starts in credit mode, matching ModalidadPago's initial value of 1.
        CheckBox1.Checked = True
        CheckBox1.Text = "CREDITO"

        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' Attached here rather than with Handles; Texto runs once per Load, so the handler is
        ' attached once.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Hides all four Volcar and Borrar images.
    ''' </summary>
    Sub HabilitarBotones()
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Shows all four Volcar and Borrar images; Nuevo calls it, so they are on screen from the
    ''' start.
    ''' </summary>
    Sub DeshabilitarBotones()
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' With the marker at agregarNuevoDetalle(), the first time focus reaches txtFocus it only
    ''' clears the entry fields and adds no line.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
    End Sub

    Private Sub Imprimir()
        ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' Builds the label report from every row of detDetalle, but only if the user confirms, then
    ''' lets them choose a printer. The PrintDocument is there only to give the dialog its settings;
    ''' the report prints itself through PrintToPrinter.
    ''' </summary>
    Private Sub ImprimirComprobante()
        If MsgBox("¿Desea imprimir los Códigos ingresados?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Impresión de Código de Barra") = MsgBoxResult.Yes Then
            reporte = New Reportes.impEtiqueta()
            Dim pd As New PrintDocument()
            Telefono = "Tienda Ejemplo"
            ' A line being edited is printed as last committed, because edits reach detDetalle
            ' only when agregarDetalle runs.
            reporte.SetDataSource(informe.ImpEtiqueta(detDetalle, Telefono))
            PrintDialog1 = New PrintDialog()
            PrintDialog1.Document = pd
            PrintDialog1.AllowSomePages = True
            If PrintDialog1.ShowDialog = DialogResult.OK Then
                reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                ' Copies, collation and page range are taken from the dialog; pages 0 to 0 print all.
                If PrintDialog1.PrinterSettings.PrintRange = PrintRange.SomePages Then
                    reporte.PrintToPrinter(PrintDialog1.PrinterSettings.Copies, PrintDialog1.PrinterSettings.Collate, PrintDialog1.PrinterSettings.FromPage, PrintDialog1.PrinterSettings.ToPage)
                Else
                    reporte.PrintToPrinter(PrintDialog1.PrinterSettings.Copies, PrintDialog1.PrinterSettings.Collate, 0, 0)
                End If
            End If
            ' The report is closed and disposed whether or not the dialog was confirmed, so each
            ' print builds a new one.
            reporte.Close() : reporte.Dispose()
        End If
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Swaps the resting Borrar1 image for Borrar2 while the pointer is over it; b_MouseLeave swaps
    ''' them back.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same swap for Volcar1 and Volcar2, undone by v_MouseLeave.
    ''' </summary>
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Select Case Asc(e.KeyChar)
            ' An asterisk opens the product search on PRODUCTOS; when a nonzero key comes back, it
            ' fills the key, the barcode and the description, and the asterisk itself is never
            ' typed.
            Case 42 ' buscador
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            ' Enter on an empty code stays put; otherwise focus leaving TextBox9 raises Validated,
            ' which looks the product up before the quantity box takes focus.
            Case Keys.Enter
                If TextBox9.Text.Trim = "" Then
                    Exit Sub
                Else
                    TxtMoneda3.Focus()
                End If
            ' A plus sign on a barcode not found in PRODUCTOS opens the Producto form modally with
            ' Tag 5, copies back its key and code, and reads the description again; the plus is
            ' never typed.
            Case 43
                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo) = 0 Then
                    Dim fProducto As New Producto
                    fProducto.Tag = 5
                    fProducto.ShowDialog()
                    TextBox9.Tag = fProducto.TextBox1.Tag
                    TextBox9.Text = fProducto.TextBox1.Text
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                    fProducto.TextBox1.Focus()
                    fProducto.Dispose()
                End If
                e.Handled = True
            ' Asc of a null character is 0; marking it handled keeps it out of the box.
            Case 0
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda3.Focus()

            Case 0
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Enter in the quantity box commits the line through the txtFocus marker.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                txtFocus.Text = "linea"
                txtFocus.Focus()

            Case 0
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Arrow keys move between the code and quantity boxes; in the quantity box both arrows lead
    ''' back to the code.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs whenever focus leaves the code box. With text in it, it resolves the barcode to a
    ''' product key in Tag, fetches the sale price for branch SucCodigo, currency MONEDA1, client
    ''' type 1 and priority order 1, applies the product's IVA coefficient, fills the description,
    ''' and rejects a code already in another row. An empty box just clears the entry fields.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            Dim Deposito1 As String
            Dim Prioridad As Long
            Dim TipoCliente As String

            Dim MonCod2 As Long = 0

            Deposito1 = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Dim CodMoneda1 As Long = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)

            Prioridad = funcion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "ORDEN", "1", EmpCodigo)
            TipoCliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "1", EmpCodigo)

            MonCod2 = 1

            ' Single quotes are turned into hyphens before the code goes into the lookups.
            TextBox9.Text = TextBox9.Text.Replace("'", "-")
            TextBox9.Text = Global.Funcion.Cadenas.Reemplazar(TextBox9.Text, "'", "-")
            ' Tag gets the product key, or 0 when no product has this barcode; the If below tests
            ' that value.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            ' The extra conditions are appended after the company code, so the price row must
            ' match client type, branch, currency and priority all at once.
            TxtMoneda1.Text = funcion.TraeImporte("PRECIOVENTA", "PRECIO", "CODPRODUCTO", TextBox9.Tag, EmpCodigo & " AND CODTIPOCLIENTE = " & TipoCliente & " AND CODSUCURSAL = " & SucCodigo & " AND CODMONEDA = " & CodMoneda1 & "  AND codprioridad = " & Prioridad & " ")

            Dim codTipoIva As Decimal
            Dim TipoCoeficiente As Decimal

            codTipoIva = funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", Me.TextBox9.Tag, EmpCodigo)
            TipoCoeficiente = funcion.TraeImporte("COHEFICIENTE", "IVA", "CODIVA", codTipoIva, EmpCodigo)
            ' Example: a stored price of 100 with coefficient 1.21 gives 121, and 99.5 gives
            ' 120.395, rounded to 120; a midpoint like 120.5 rounds to the even 120.
            TxtMoneda1.Text = Math.Round(TxtMoneda1.Text * TipoCoeficiente, 0)

            Dim Lin As Integer

            If Val(TextBox9.Tag) <> 0 Then
                TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

                ' The typed code is compared with the Codigo of every row; in edit mode the row
                ' being edited is skipped, so it may keep its own code.
                For Lin = 1 To detDetalle.Rows.Count
                    'Verifica existencia de codigo a la modificacion
                    If EstadoDetalle = 2 And Not Lin = Linea Then
                        If detDetalle.Rows(Lin - 1)("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                    'verifica la existencia del codigo a la instariasion
                    If EstadoDetalle = 0 Then
                        If detDetalle.Rows(Lin - 1)("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next


            Else
                'Codigo inexistente
                Mensaje("El codigo de producto no existe", WinPopup1)
                ' Clears the entry fields, the unknown code included, and returns to the code box.
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            Exit Sub
        End If
        Dim txtCantidad As Decimal = TxtMoneda3.Text
    End Sub

    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TxtMoneda3.Text = "" Then
            Exit Sub
        End If
        Dim txtCantidad As Decimal = TxtMoneda3.Text

    End Sub

    ''' <summary>
    ''' Defines the columns of the label list; Cantidad and Precio are strings holding the box text,
    ''' so MakeTotales converts each quantity when summing.
    ''' </summary>
    Private Sub MakeTable()
        detDetalle = New DataTable("detDetalle")

        Dim Lin As New DataColumn("Lin", GetType(Int64))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Precio As New DataColumn("Precio", GetType(String))

        detDetalle.Columns.Add(Lin)
        detDetalle.Columns.Add(Codigo)
        detDetalle.Columns.Add(Descripcion)
        detDetalle.Columns.Add(Cantidad)
        ' CodProducto is added after Cantidad rather than in declaration order; the grid style
        ' maps columns by name, so the order does not change the display.
        detDetalle.Columns.Add(CodProducto)
        detDetalle.Columns.Add(Precio)
    End Sub

    ''' <summary>
    ''' Writes the entry fields into detDetalle. In edit mode it overwrites the row at Linea and
    ''' returns to insert mode; otherwise it appends a row numbered one past the count, so a fourth
    ''' row gets Lin 4. Totals are recomputed either way.
    ''' </summary>
    Private Sub MakeDataSet()
        'Crea un DataSet con los datos ingresados
        If EstadoDetalle = 2 Then
            detDetalle.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detDetalle.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detDetalle.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detDetalle.Rows(Linea - 1)("Precio") = TxtMoneda1.Text

            Linea = 0
            EstadoDetalle = 0
        Else
            Dim mLin As Integer
            ' Lin stays equal to row position plus one because EliminarDetalle renumbers after
            ' each delete.
            mLin = detDetalle.Rows.Count + 1
            Dim dr As DataRow
            dr = detDetalle.NewRow
            dr("Lin") = mLin
            ' The row is added first, then filled through index mLin - 1, which is the row just
            ' added.
            detDetalle.Rows.Add(dr)
            detDetalle.Rows(mLin - 1)("Codigo") = TextBox9.Text
            detDetalle.Rows(mLin - 1)("Descripcion") = TextBox10.Text
            detDetalle.Rows(mLin - 1)("Cantidad") = TxtMoneda3.Text
            detDetalle.Rows(mLin - 1)("Precio") = TxtMoneda1.Text
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Rebuilt from scratch on each call and replaces any earlier style; MappingName has to match
    ''' detDetalle's table name for the grid to apply it.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyleDetalle As New DataGridTableStyle
        TableStyleDetalle.MappingName = "detDetalle"
        TableStyleDetalle.AlternatingBackColor = Color.LightGray
        TableStyleDetalle.AllowSorting = False

        Dim ColumnText As DataGridTextBoxColumn

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Lin"
        ColumnText.HeaderText = "Nº"
        ColumnText.Width = 50
        TableStyleDetalle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Codigo"
        ColumnText.HeaderText = "Producto"
        ColumnText.Width = 200
        TableStyleDetalle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Descripcion"
        ColumnText.HeaderText = ""
        ' The description takes the width left over: a 1000-pixel form gives it 550.
        ColumnText.Width = Me.Width - 450
        TableStyleDetalle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Cantidad"
        ColumnText.HeaderText = "Cantidad"
        ColumnText.Width = 100
        ColumnText.Alignment = HorizontalAlignment.Right
        TableStyleDetalle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Precio"
        ColumnText.HeaderText = "Precio Venta"
        ColumnText.Width = 100
        ColumnText.Alignment = HorizontalAlignment.Right
        TableStyleDetalle.GridColumnStyles.Add(ColumnText)

        TableStyleDetalle.SelectionBackColor = Color.PaleGreen

        ' Read-only, so lines are changed through the entry fields after a click on the grid.
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(TableStyleDetalle)
    End Sub

    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies the row at Linea into the entry fields and switches to edit mode, so the next commit
    ''' overwrites that row; the price is not copied back and is looked up again when the code box
    ''' validates.
    ''' </summary>
    Private Sub CargarLinea()
        'Carga los datos de la linea actual en los controles para o editarla
        TextBox9.Text = detDetalle.Rows(Linea - 1)("Codigo")
        TextBox9.Tag = detDetalle.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = detDetalle.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.TextoSQL(CDec(detDetalle.Rows(Linea - 1)("Cantidad")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the entry and commits it: a code and a numeric, nonzero quantity are required, and
    ''' the code must not be in another row. On success it writes the row, restyles and rebinds the
    ''' grid, and moves the cursor to the last row.
    ''' </summary>
    Sub agregarDetalle()
        'Enter ultimo campo del detalle agrega detalle

        'VERIFICA EXISTENCIAS DE DATOS
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' nolimpia tells txtFocus_GotFocus not to clear the fields, so the typed code survives
            ' while the quantity is corrected.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' The duplicate check is repeated at commit time, using the same rules as in
        ' TextBox9_Validated.
        Dim Lin As Long
        'verifica la existencia del codigo
        For Lin = 1 To detDetalle.Rows.Count
            'Verifica existencia de codigo a la modificacion
            If EstadoDetalle = 2 And Not Lin = Linea Then
                If detDetalle.Rows(Lin - 1)("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            'verifica la existencia del codigo a la instariasion
            If EstadoDetalle = 0 Then
                If detDetalle.Rows(Lin - 1)("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        'SI EXISTEN TODOS LOS DATOS REQUERIDOS
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        If detDetalle.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detDetalle
            ' Moves the grid cursor to the last row; after an edit this is still the last row, not
            ' the one that was edited.
            Dim Row As Integer = detDetalle.Rows.Count - 1                              'MISMO NUMERO -1
            Dim Dgcell As New DataGridCell(Row, 0)
            dgDetalle.CurrentCell = Dgcell
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the picked line and renumbers Lin; declining just leaves edit
    ''' mode. In both cases the grid is then rebound with its last row current, or unbound when the
    ''' list is empty.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim i As Integer
        If Me.Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
                Dim dtsdetalle As New DataSet
                i = Me.Linea - 1
                ' Linea is reset before the delete, so no line stays picked even if the delete
                ' fails.
                Me.Linea = 0
                Try
                    ' These rows are never accepted, so Delete removes the row from Rows at once
                    ' and the loop below sees only the rows that remain.
                    detDetalle.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                'reindexar las Lin
                For i = 0 To detDetalle.Rows.Count - 1
                    ' Example: deleting Lin 2 of four rows leaves 1, 3 and 4, which become 1, 2
                    ' and 3.
                    detDetalle.Rows(i)("Lin") = i + 1
                Next
                'datagrid en estado de insercion
                EstadoDetalle = 0
                MakeTotales()
            Else
                Me.Linea = 0
                EstadoDetalle = 0
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            limpiarDetalle()
        End If

        If detDetalle.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDetalle
            Dim Row As Integer = detDetalle.Rows.Count - 1
            Dim Dgcell As New DataGridCell(Row, 0)
            dgDetalle.CurrentCell = Dgcell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Takes Linea from the first column of the clicked row and loads that row for editing; a click
    ''' that hits no row makes reading the cell throw, and the empty Catch leaves the form as it
    ''' was.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim grid As DataGrid
        Dim hti As DataGrid.HitTestInfo
        Try
            grid = CType(sender, DataGrid)
            hti = grid.HitTest(e.X, e.Y)
            ' Lin and row position agree because Lin is kept at position plus one and sorting is
            ' turned off in the grid style.
            Me.Linea = CInt(dgDetalle.Item(hti.Row, 0))
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch oExc As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling the grid sends focus back to the code box.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Sums the Cantidad of every row into TxtMoneda12, so the total is a count of quantities, not
    ''' prices; for example, 2, 3.5 and 10 give 15.5.
    ''' </summary>
    Private Sub MakeTotales()
        'Totaliza el comprobante
        Dim Total As Decimal
        Dim Tot As Decimal
        Dim Lin As Integer
        For Lin = 1 To detDetalle.Rows.Count
            ' Each stored quantity string is converted to Decimal here.
            Tot = detDetalle.Rows(Lin - 1)("Cantidad")
            Total += Tot
        Next
        TxtMoneda12.Text = Total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    ''' <summary>
    ''' txtFocus is a hidden step marker rather than an input. Its text says what to do when focus
    ''' lands here: "linea" adds the current entry, "agregarNuevoDetalle()" clears the entry fields,
    ''' and "nolimpia" only returns to the code box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        'Control para simular el tabulado en el datagrid
        If txtFocus.Text = "linea" Then
            ' The marker is reset before the add so that agregarDetalle can set nolimpia to report
            ' a failed check; otherwise the next block clears the fields for a new line.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the whole list, not only the line being entered.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Goes through the marker so the add follows the same path as Enter in the quantity box.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            CheckBox1.Text = "CREDITO"
            ModalidadPago = 1
        Else
            CheckBox1.Text = "CONTADO"
            ModalidadPago = 0
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
End Namespace
