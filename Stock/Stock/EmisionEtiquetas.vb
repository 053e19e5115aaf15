' Lets the user build a list of purchase detail lines (product, quantity, cost), keep a running
' weighted average cost on each line, and print a purchase report, all in a Windows form. Leaving
' the code field runs TextBox9_Validated, which copies product data, a suggested price and
' exchange rates into the editors. Enter in the quantity or the Volcar button writes a command
' into txtFocus; its GotFocus handler then runs agregarDetalle, MakeDataSet and MakeTotales, which
' append a row to the in-memory detCompra table shown in dgDetalle or overwrite one. Clicking a
' grid row loads it back through CargarLinea and sets EstadoDetalle to 2, so the next MakeDataSet
' overwrites that row instead of appending. Load and Closing read and write the window state and
' gradient colours in an XML file beside the executing assembly, and costs move between the
' product's currency and the document currency using today's rates.
Namespace stock
Partial Public Class EmisionEtiquetas
    Inherits System.Windows.Forms.Form
    'añadiendo funciones
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim sentCompras As New SentCompra.Compra
    Dim sentVentasPunto As New SentVentasPunto.VentasPunto

    ''' <summary>
    ''' Declared As Object, so the Tables(...) and Tables.Contains calls on it are late-bound. Load
    ''' and Nuevo replace it with an empty DataSet named detCompra. The detCompra table is only
    ''' added to it by the first MakeDataSet, so until then Tables("detCompra") yields Nothing and
    ''' the grid is bound to nothing.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")
    Dim myDataSet2 As Object = New DataSet("myDataSet2")
    ''' <summary>
    ''' Load calls MakeTable, which replaces this instance with a fresh table named detCompra, the
    ''' name the grid style maps to. Each row's Lin column holds its 1-based position, and every
    ''' Rows(Linea - 1) lookup depends on that.
    ''' </summary>
    Dim detCompra As New DataTable("ComprasDetalle")
    Dim detPaganza As New DataTable("PaganzaDetalle")
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    'Variables de colores
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Linea is the 1-based Lin value of the grid row last clicked, with 0 meaning no selection.
    ''' dgDetalle_MouseUp sets it, and an edit or a delete resets it. EstadoDetalle = 2, set by
    ''' CargarLinea, tells MakeDataSet to overwrite row Linea - 1 instead of appending.
    ''' </summary>
    Dim Linea, Linea_2 As Integer
    'variables para el estado de los detalles
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet()
    Dim dsMoverCompras As New DataSet
    Dim dr As SqlClient.SqlDataReader
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Private TablesAlreadyAdded As Boolean
    'variables para guardar los totales
    Dim codmoneda, cuentacuota As Long
    Dim fechaPV As String 'para controlar la fecha
    ''' <summary>
    ''' candecimales is the rounding precision for amounts in the document currency: 0 or
    ''' CANDECIMALESIMPORTE, set by decimalmoneda. candecimalescosto is the precision for average
    ''' costs: 0 or 5, set in MakeDataSet from the product's currency.
    ''' </summary>
    Dim decimales, candecimales, candecimalescosto As Integer
    Dim totaldescuento, totaliva, totalfactura As Decimal
    ''' <summary>
    ''' Unrounded converted cost computed in TextBox9_Validated for a product in another currency.
    ''' MakeDataSet compares the entered cost with it to decide whether to reuse it.
    ''' </summary>
    Dim ultimoC As Decimal
    Dim NumeroAnterior As Integer
    Dim numero As String
    Dim codcompro As Long
    Dim numcompro As String
    ''' <summary>
    ''' costoacumulado and costoahora are scratch values shared by MakeDataSet and
    ''' calculaCostoPromedio: stock times the previous average cost, and the cost of the quantity
    ''' being added.
    ''' </summary>
    Dim costopro, costoacumulado, costoahora, costoproorigen As Decimal
    Dim ultimoinventario As String
    ''' <summary>
    ''' Product attributes looked up by bar code in MakeDataSet and copied into the line being
    ''' written.
    ''' </summary>
    Dim codmodelo, codiva As Long
    Dim numtalle, numcolor, desmodelo, descolor, destalle, codigooriginal As String
    Dim coheficiente As String
    ''' <summary>
    ''' Val of the coheficiente text, so a blank or non-numeric text gives 0.
    ''' </summary>
    Dim cohefi As Decimal

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, which is why Load calls it for the form and
    ''' again for GroupBox1. Each child gets the Salir KeyPress handler, so Escape closes the form
    ''' from any of them. Font and colour are chosen by the exact runtime type name, so a control
    ''' whose class name is not in these lists keeps its designer look.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim ControlEnControl As Control
        Dim sentfun As New Funcion.Funcion

        ' The configured sizes TAMANO1 to TAMANO4 are widened by a quarter point; a setting of 8
        ' gives 8.25.
        Dim tamanoFuente1 As Single = CType(TAMANO1, Double) + 0.25
        Dim tamanoFuente2 As Single = CType(TAMANO2, Double) + 0.25
        Dim tamanoFuente3 As Single = CType(TAMANO3, Double) + 0.25
        Dim tamanoFuente4 As Single = CType(TAMANO4, Double) + 0.25


        For Each ControlEnControl In elControl.Controls
            AddHandler ControlEnControl.KeyPress, AddressOf Salir
            If ControlEnControl.GetType.Name = "TextBox" Or ControlEnControl.GetType.Name = "RadioButton" Or ControlEnControl.GetType.Name = "TxtConta" Or _
            ControlEnControl.GetType.Name = "ComboBox" Or ControlEnControl.GetType.Name = "TxtMoneda" Or ControlEnControl.GetType.Name = "DataGrid" Then
                ControlEnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The components obtained from the configured CONCOLOR1 value are passed to
                ' Color.FromArgb as red, green and blue.
                ControlEnControl.ForeColor = Color.FromArgb(sentfun.ColorRed(CONCOLOR1), sentfun.ColorGreen(CONCOLOR1), sentfun.ColorBlue(CONCOLOR1))
            End If
            If ControlEnControl.GetType.Name = "Label" Or ControlEnControl.GetType.Name = "GroupBox" Then
                ControlEnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ControlEnControl.ForeColor = Color.FromArgb(sentfun.ColorRed(CONCOLOR2), sentfun.ColorGreen(CONCOLOR2), sentfun.ColorBlue(CONCOLOR2))
            End If
            If ControlEnControl.GetType.Name = "CheckBox" Then
                ControlEnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ControlEnControl.ForeColor = Color.FromArgb(sentfun.ColorRed(CONCOLOR4), sentfun.ColorGreen(CONCOLOR4), sentfun.ColorBlue(CONCOLOR4))
            End If
            If ControlEnControl.GetType.Name = "Button" Then
                ControlEnControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ControlEnControl.ForeColor = Color.FromArgb(sentfun.ColorRed(CONCOLOR3), sentfun.ColorGreen(CONCOLOR3), sentfun.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = 27 Then
            Close()
        End If
    End Sub
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        ' The text "0" means no message, so callers can pass "0" to stay silent. Any other text
        ' appears in a popup that fades and hides itself.
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub
    ''' <summary>
    ''' Repaints the gradient and remembers the colour names. Compras_Closing writes Color1 and
    ''' Color2 back to the configuration file, and this handler is the only place that assigns them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    'Pinta un degradado en el formulario
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As System.Drawing.Brush = Nothing
        ' A zero-size client area, as when the window is minimised, makes the LinearGradientBrush
        ' constructor throw. The empty Catch skips painting in that case, and Finally still
        ' disposes any brush that was created.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the header and detail editors, empties the payment detail table and hides the
    ''' auxiliary amount fields. The average-cost and stock fields TxtMoneda30 and TxtMoneda18 get 0
    ''' rather than blank.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox6.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""

        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda20.Text = ""
        TxtMoneda26.Text = ""
        TxtMoneda30.Text = 0
        TxtMoneda18.Text = 0

        detPaganza.Rows.Clear()
        cuentacuota = 0

        Label21.Text = ""
        TextBox1.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda17.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda30.Visible = False
        TxtMoneda18.Visible = False
        CargarFormaPago = 3

    End Sub
    ''' <summary>
    ''' Clearing bindings leaves the values already in the controls but detaches them from their
    ''' DataSet. TextBox9_Validated relies on this right after binding product data.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda30.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Also detaches TextBox6 and Label21 from the default-currency DataSet bound by
    ''' MonedaPredeterminada, keeping the currency number and name they show.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label21.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Restores the normal image of each button pair and clears code, description, quantity and
    ''' cost. Linea and EstadoDetalle are left untouched.
    ''' </summary>
    Private Sub limpiarDetalle()
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()
        Copiar1.BringToFront()
        Copiar2.SendToBack()
        Zoom1.BringToFront()
        Zoom2.SendToBack()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
    End Sub
    ''' <summary>
    ''' Sets the captions and gives every quantity-type field CANDECIMALESCANTIDAD decimals.
    ''' </summary>
    Private Sub Texto()
        Label5.Text = "Moneda"
        Label6.Text = "Cotización 1"
        Label7.Text = "Cotización 2"
        Label8.Text = "Código"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda18.TxtMonedaDecimales = CANDECIMALESCANTIDAD

    End Sub
    Public Sub decimalmoneda()
        ' The decimals flag of the document currency, looked up by the currency number in
        ' TextBox6, picks the amount precision: 0 when the currency has no decimals, otherwise
        ' CANDECIMALESIMPORTE. The cost and average-cost fields below are fixed at 2 decimals
        ' either way.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
    Public Sub DecimalCotizacion()
        ' The exchange-rate fields show decimals only when DecimalPrincipal reports so for the
        ' company.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' TextBox10.Tag holds the product's currency code, set from product data or from the
        ' loaded detail. Its decimals flag decides how TxtMoneda15, the product-currency rate, is
        ' formatted.
        If CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo)) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Function funFecha() As String
        Dim Fecha As String
        ' Builds today's date as dd/MM/yyyy, reading Now once for each part.
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function
    Public Sub HabilitarBotones()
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
    Public Sub DeshabilitarBotones()

    End Sub
    ''' <summary>
    ''' Order matters here. Styling and clearing come first, then Configuraciones restores size and
    ''' colours, and MakeTable and MakeDataStyle prepare the detail. MonedaPredeterminada must run
    ''' before decimalmoneda, because decimalmoneda reads the currency number that
    ''' MonedaPredeterminada binds into TextBox6.
    ''' </summary>
    Private Sub EmisionEtiquetas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        MakeTable()
        MakeDataStyle()
        ' The DataSet starts without the detail table, so the grid binds to Nothing until
        ' MakeDataSet adds detCompra.
        myDataSet = New DataSet("detCompra")
        dgDetalle.DataSource = myDataSet.Tables("detCompra")
        MonedaPredeterminada()
        decimalmoneda()
        TextBox9.Focus()
    End Sub

    Private Sub Compras_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient depends on the client rectangle, so resizing repaints the whole form.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the add entries of the Usuario section in the XML configuration file beside the
    ''' executing assembly. Key Compras with value 1 maximises the form, and any other value
    ''' restores it; ComprasColor1 and ComprasColor2 name the two gradient colours. Nothing here
    ''' catches a failure to load the file or to find the section.
    ''' </summary>
    Public Sub Configuraciones()
        Dim objConfig As System.Reflection.Assembly
        Dim cPath As String
        Dim filename As String

        objConfig = System.Reflection.Assembly.GetExecutingAssembly()

        cPath = objConfig.Location

        filename = cPath
        filename = IO.Path.GetDirectoryName(cPath)
        Dim Archivo As New IO.FileInfo(filename & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        Dim nodo As System.Xml.XmlNode

        doc.Load(Archivo.FullName)

        For Each nodo In doc.Item("configuration").Item("Usuario") ' path
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Compras" Then
                    If (nodo.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ComprasColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ComprasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds detCompra from scratch, dropping all rows. Amount columns are strings and are
    ''' converted back when read; only Lin, CodProducto and Eliminado are typed. The grid shows just
    ''' the columns MakeDataStyle maps, in its order, whatever the order of addition here.
    ''' </summary>
    Private Sub MakeTable()
        detCompra = New DataTable("detCompra")
        Dim Linea As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim Cprod As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Costo As New DataColumn("Costo", GetType(String))
        Dim CostoBruto As New DataColumn("CostoBruto", GetType(String))
        Dim Costoproipp As New DataColumn("Costopromedio", GetType(String))
        Dim Costoppmaestro As New DataColumn("Costoppmaestro", GetType(String))
        Dim Stockp As New DataColumn("Existencia", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Short))
        Dim ultimocosto As New DataColumn("UltimoCosto", GetType(String))

        Dim ordenfabricacion As New DataColumn("OrdenFabricacion", GetType(String))
        Dim ColDesmodelo As New DataColumn("Desmodelos", GetType(String))
        Dim ColDescolor As New DataColumn("Descolor", GetType(String))
        Dim ColDestalle As New DataColumn("Destalle", GetType(String))
        Dim Simbolo As New DataColumn("Simbolo", GetType(String))
        Dim ColCoheficiente As New DataColumn("Coheficiente", GetType(String))
        Dim ColCodigoOriginal As New DataColumn("Codigooriginal", GetType(String))

        detCompra.Columns.Add(Linea)
        detCompra.Columns.Add(Codigo)
        detCompra.Columns.Add(Descripcion)
        detCompra.Columns.Add(Cantidad)
        detCompra.Columns.Add(Costo)
        detCompra.Columns.Add(Costoproipp)
        detCompra.Columns.Add(Costoppmaestro)
        detCompra.Columns.Add(Stockp)
        detCompra.Columns.Add(CostoBruto)
        detCompra.Columns.Add(Exenta)
        detCompra.Columns.Add(Gravada)
        detCompra.Columns.Add(Eliminado)
        detCompra.Columns.Add(Cprod)
        detCompra.Columns.Add(Iva)
        detCompra.Columns.Add(PorIva)
        detCompra.Columns.Add(ultimocosto)
        detCompra.Columns.Add(ordenfabricacion)
        detCompra.Columns.Add(ColDesmodelo)
        detCompra.Columns.Add(ColDescolor)
        detCompra.Columns.Add(ColDestalle)
        detCompra.Columns.Add(Simbolo)
        detCompra.Columns.Add(ColCoheficiente)
        detCompra.Columns.Add(ColCodigoOriginal)

    End Sub
    ''' <summary>
    ''' Turns the editor fields into a detail row. It re-reads the product's stored average cost
    ''' (COSTOPP) and stock by bar code, looks up model, colour, size, original code and VAT
    ''' coefficient, and computes a weighted average: (stock * previous average + quantity * cost) /
    ''' (stock + quantity). Example: 10 in stock at 5 plus 5 units at 8 gives (50 + 40) / 15 = 6.
    ''' Row Linea - 1 is overwritten when EstadoDetalle is 2; otherwise a row is appended. Totals
    ''' are refreshed at the end.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Cantidad As Decimal
        ' agregarDetalle writes 0 into a blank quantity or cost before calling this; a non-numeric
        ' text makes these conversions throw.
        Cantidad = CType(Me.TxtMoneda3.Text, Decimal)
        Dim Iva As Decimal
        Dim Precio As Decimal
        Dim Precio_Bruto As Decimal
        Dim CostoBruto As Decimal
        Dim Costopromedio As Decimal
        Dim PorcentajeIva As Decimal
        Precio_Bruto = CType(Me.TxtMoneda4.Text, Decimal)
        CostoBruto = Precio_Bruto
        Dim Acostoproipp As Decimal = CType(Me.TxtMoneda17.Text, Decimal)
        Dim Acostoppmaestro As Decimal = CType(Me.TxtMoneda20.Text, Decimal)
        ' The average cost and stock shown in TxtMoneda30 and TxtMoneda18 are overwritten with
        ' fresh values here, so the calculation uses these values and not what was on screen.
        TxtMoneda30.Text = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        Costopromedio = CType(Me.TxtMoneda30.Text, Decimal)
        TxtMoneda18.Text = sentFuncion.existenciaProducto(TextBox9.Tag)
        Dim Existencia As Decimal
        Existencia = CType(Me.TxtMoneda18.Text, Decimal)
        codmodelo = sentFuncion.Validar_Tabla("CODMODELOS", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        desmodelo = sentFuncion.Descripcion_Tabla("desmodelos", "modelos", "codmodelos", codmodelo, EmpCodigo)
        numcolor = sentFuncion.Descripcion_Tabla("numcolor", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        descolor = sentFuncion.Descripcion_Tabla("descolor", "color", "numcolor", numcolor, EmpCodigo)
        numtalle = sentFuncion.Descripcion_Tabla("numtalle", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        destalle = sentFuncion.Descripcion_Tabla("destalle", "talle", "numtalle", numtalle, EmpCodigo)
        codigooriginal = sentFuncion.Descripcion_Tabla("codigooriginal", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        codiva = sentFuncion.Validar_Tabla("codiva", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        coheficiente = sentFuncion.Descripcion_Tabla("coheficiente", "iva", "codiva", codiva, EmpCodigo)
        cohefi = Val(coheficiente)
        Dim Ultimocosto As Decimal

        Ultimocosto = CostoBruto
        ' Cost precision follows the product's currency: 0 decimals for a currency without
        ' decimals, otherwise 5.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo)
        If decimales = 0 Then
            candecimalescosto = 0
        Else
            candecimalescosto = 5
        End If

        ' The product currency (TextBox10.Tag) differs from the document currency (TextBox6.Tag).
        ' The cost is converted as cost * Cotiza1 / Cotiza2, averaged in the product currency,
        ' then converted back. Example with Cotiza1 = 1, Cotiza2 = 40, cost 400 and no stock: last
        ' cost 10, average 10, document average 400.
        If Me.TextBox10.Tag <> TextBox6.Tag Then
            Dim Cotiza1 As Decimal
            Dim Cotiza2 As Decimal
            Cotiza1 = CType(Me.TxtMoneda1.Text, Decimal)
            Cotiza2 = CType(Me.TxtMoneda15.Text, Decimal)
            ' If the entered cost still equals the converted cost from TextBox9_Validated after
            ' rounding to candecimales, the unrounded ultimoC is converted instead of the rounded
            ' text. An edited cost is converted as typed.
            If Ultimocosto <> System.Math.Round(ultimoC, candecimales) Then
                Ultimocosto = (CostoBruto * Cotiza1) / Cotiza2
            Else
                Ultimocosto = (ultimoC * Cotiza1) / Cotiza2
            End If

            costoacumulado = 0
            ' Negative stock adds nothing to the accumulated cost but still counts in the divisor.
            ' If stock plus quantity is zero, the Decimal division throws.
            If Existencia > 0 Then
                costoacumulado = Existencia * Costopromedio
            End If
            costoahora = (Cantidad * Ultimocosto)
            Acostoppmaestro = (costoacumulado + costoahora) / (Existencia + Cantidad)
            Acostoppmaestro = System.Math.Round(Acostoppmaestro, candecimalescosto)
            Costopromedio = (Acostoppmaestro * Cotiza2) / Cotiza1
            Costopromedio = System.Math.Round(Costopromedio, candecimales)

        Else
            costoacumulado = 0
            If Existencia > 0 Then
                costoacumulado = Existencia * Costopromedio
            End If
            costoahora = (Cantidad * CostoBruto)
            Costopromedio = (costoacumulado + costoahora) / (Existencia + Cantidad)
            Costopromedio = System.Math.Round(Costopromedio, candecimalescosto)
            Acostoppmaestro = Costopromedio
        End If
        ' The table is added to myDataSet on first use only; adding a table that already belongs
        ' to the DataSet would throw.
        If myDataSet.Tables.Contains("detCompra") = False Then
            myDataSet.Tables.Add(detCompra)
        End If
        Me.TxtMoneda17.TextoSQL(Acostoproipp)
        ' Edit mode: write over the selected row, reselect it in the grid, then clear Linea and
        ' EstadoDetalle so the next line is appended.
        If EstadoDetalle = 2 Then
            detCompra.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detCompra.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detCompra.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detCompra.Rows(Linea - 1).Item("Costo") = CostoBruto
            detCompra.Rows(Linea - 1).Item("CostoBruto") = TxtMoneda4.Text
            detCompra.Rows(Linea - 1).Item("costopromedio") = Costopromedio
            detCompra.Rows(Linea - 1).Item("costoppmaestro") = Acostoppmaestro
            detCompra.Rows(Linea - 1).Item("existencia") = TxtMoneda18.Text
            detCompra.Rows(Linea - 1).Item("UltimoCosto") = Ultimocosto
            detCompra.Rows(Linea - 1).Item("Iva") = Iva
            detCompra.Rows(Linea - 1).Item("Eliminado") = 0
            detCompra.Rows(Linea - 1).Item("PorIva") = TxtMoneda17.Text
            detCompra.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detCompra.Rows(Linea - 1).Item("desmodelos") = desmodelo
            detCompra.Rows(Linea - 1).Item("descolor") = descolor
            detCompra.Rows(Linea - 1).Item("destalle") = destalle
            detCompra.Rows(Linea - 1).Item("codigooriginal") = codigooriginal
            detCompra.Rows(Linea - 1).Item("coheficiente") = Me.cohefi
            Dim tmpCell As DataGridCell
            tmpCell = New DataGridCell(Linea - 1, 0)
            dgDetalle.CurrentCell = tmpCell
            dgDetalle.Select(Linea - 1)
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim NewRow As DataRow
            Dim CantidadRows As Integer
            ' A new row gets Lin = current count + 1, which matches its 1-based position.
            ' dgDetalle_MouseUp and EliminarDetalle depend on that match.
            CantidadRows = detCompra.Rows.Count + 1
            NewRow = detCompra.NewRow()
            NewRow.Item("Lin") = CantidadRows
            detCompra.Rows.Add(NewRow)
            detCompra.Rows(CantidadRows - 1).Item("Codigo") = TextBox9.Text
            detCompra.Rows(CantidadRows - 1).Item("Descripcion") = TextBox10.Text
            detCompra.Rows(CantidadRows - 1).Item("Cantidad") = TxtMoneda3.Text
            detCompra.Rows(CantidadRows - 1).Item("Costo") = CostoBruto
            detCompra.Rows(CantidadRows - 1).Item("CostoBruto") = TxtMoneda4.Text

            detCompra.Rows(CantidadRows - 1).Item("costopromedio") = Costopromedio
            detCompra.Rows(CantidadRows - 1).Item("costoppmaestro") = Acostoppmaestro
            detCompra.Rows(CantidadRows - 1).Item("existencia") = TxtMoneda18.Text
            detCompra.Rows(CantidadRows - 1).Item("UltimoCosto") = Ultimocosto
            detCompra.Rows(CantidadRows - 1).Item("Iva") = Iva
            detCompra.Rows(CantidadRows - 1).Item("Eliminado") = 0
            detCompra.Rows(CantidadRows - 1).Item("PorIva") = TxtMoneda17.Text
            detCompra.Rows(CantidadRows - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detCompra.Rows(CantidadRows - 1).Item("desmodelos") = desmodelo
            detCompra.Rows(CantidadRows - 1).Item("descolor") = descolor
            detCompra.Rows(CantidadRows - 1).Item("destalle") = destalle
            detCompra.Rows(CantidadRows - 1).Item("codigooriginal") = codigooriginal
            detCompra.Rows(CantidadRows - 1).Item("coheficiente") = Me.cohefi

        End If
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Recomputes the average cost per product over all detail lines. tablaAux refers to detCompra
    ''' itself, so sorting its DefaultView by Codigo also reorders what the grid shows. Consecutive
    ''' lines with the same code are summed, and each group goes to calculaCostoPromedio when the
    ''' code changes, with a final call for the last group. Example: A 2 @ 10, A 3 @ 12 and B 1 @ 5
    ''' give A with quantity 5 and amount 56, and B with 1 and 5.
    ''' </summary>
    Private Sub MakeCostoPromedio()
        Dim tablaAux As New DataTable
        Dim Importe, Cantidad As Decimal
        Dim Prom As Decimal
        Cantidad = 0
        Importe = 0
        Dim codigoaux As String = ""
        Dim codproductoaux As Long

        tablaAux = detCompra
        tablaAux.DefaultView.Sort = "Codigo"
        Dim i As Integer
        Dim cant As Integer = tablaAux.DefaultView.Count
        For i = 1 To cant
            If i = 1 Then
                codigoaux = tablaAux.DefaultView.Item(i - 1).Item("Codigo")
                codproductoaux = tablaAux.DefaultView.Item(i - 1).Item("codproducto")
            End If
            If tablaAux.DefaultView.Item(i - 1).Item("Codigo") <> codigoaux Then
                calculaCostoPromedio(codigoaux, codproductoaux, Importe, Cantidad)
                Cantidad = 0
                Importe = 0
                codigoaux = tablaAux.DefaultView.Item(i - 1).Item("Codigo")
                codproductoaux = tablaAux.DefaultView.Item(i - 1).Item("codproducto")
            End If

            Dim cant_aux, imp_aux As Decimal
            ' imp_aux receives the quantity and cant_aux the gross cost. Their product, rounded to
            ' 0 decimals, is the line amount added to Importe.
            imp_aux = tablaAux.DefaultView.Item(i - 1).Item("cantidad")
            cant_aux = tablaAux.DefaultView.Item(i - 1).Item("costobruto")
            Prom = System.Math.Round(imp_aux * cant_aux, 0)
            Cantidad += imp_aux
            Importe += Prom
        Next
        calculaCostoPromedio(codigoaux, codproductoaux, Importe, Cantidad)

    End Sub
    ''' <summary>
    ''' Combines one product's stored average cost and current stock with the summed amount and
    ''' quantity of its lines here. The result goes into costopromedio and costoppmaestro of every
    ''' line with that code. Example: 4 in stock at 10 plus an amount of 56 for 5 units gives (40 +
    ''' 56) / 9 ≈ 10.66667 with 5 cost decimals.
    ''' </summary>
    Private Sub calculaCostoPromedio(ByVal codigoaux As String, ByVal codproductoaux As Long, ByVal sumaimporte As Decimal, ByVal sumacantidad As Decimal)
        Dim Cantstock_ant, Costopro_ant As Decimal
        Dim Acostoppmaestro As Decimal
        Dim CostoPromedio As Decimal
        Dim Acto As Integer

        Costopro_ant = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODIGOBARRA", codigoaux, EmpCodigo)
        Cantstock_ant = sentFuncion.existenciaProducto(codproductoaux)
        If Cantstock_ant < 0 Then Cantstock_ant = 0 'evitamos q pueda existir stock negativo

        costoacumulado = 0
        If Cantstock_ant > 0 Then
            costoacumulado = Cantstock_ant * Costopro_ant
        End If
        costoahora = sumaimporte
        CostoPromedio = (costoacumulado + costoahora) / (Cantstock_ant + sumacantidad)
        CostoPromedio = System.Math.Round(CostoPromedio, candecimalescosto)
        Acostoppmaestro = CostoPromedio

        For Acto = 1 To detCompra.Rows.Count
            If detCompra.Rows(Acto - 1).Item("Codigo") = codigoaux Then
                detCompra.Rows(Acto - 1).Item("costopromedio") = CostoPromedio
                detCompra.Rows(Acto - 1).Item("costoppmaestro") = Acostoppmaestro
            End If
        Next
    End Sub
    ''' <summary>
    ''' The style's MappingName must equal the table name detCompra for it to apply. Lin is mapped
    ''' first because dgDetalle_MouseUp reads column 0 as the line number; gross cost appears under
    ''' the heading Precio.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim myTableStyle As DataGridTableStyle
        Dim myColumnStyle As DataGridTextBoxColumn
        myTableStyle = New DataGridTableStyle
        myTableStyle.MappingName = "detCompra"
        myTableStyle.AlternatingBackColor = Color.LightGray

        myColumnStyle = New DataGridTextBoxColumn
        myColumnStyle.MappingName = "Lin"
        myColumnStyle.HeaderText = ""
        myColumnStyle.Width = 30
        myTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn
        myColumnStyle.MappingName = "Codigo"
        myColumnStyle.HeaderText = "Codigo"
        myColumnStyle.Width = 90
        myTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn
        myColumnStyle.MappingName = "Descripcion"
        myColumnStyle.HeaderText = "Descripción"
        myColumnStyle.Width = 220
        myTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn
        myColumnStyle.MappingName = "Cantidad"
        myColumnStyle.HeaderText = "Cantidad"
        myColumnStyle.Width = 70
        myTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn
        myColumnStyle.MappingName = "CostoBruto"
        myColumnStyle.HeaderText = "Precio"
        myColumnStyle.Width = 70
        myTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn
        myColumnStyle.MappingName = "Exenta"
        myColumnStyle.HeaderText = "Exenta"
        myColumnStyle.Width = 70
        myTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn
        myColumnStyle.MappingName = "Gravada"
        myColumnStyle.HeaderText = "Gravada"
        myColumnStyle.Width = 70
        myTableStyle.GridColumnStyles.Add(myColumnStyle)


        myTableStyle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Styles are cleared first because agregarDetalle calls this after every added line. The
        ' collection refuses a second style for the same table.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myTableStyle)

    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Loads the selected line (Linea, 1-based) back into the editors for change. Bindings on
    ''' quantity and cost are cleared so the formatted values stay. EstadoDetalle = 2 makes the next
    ''' MakeDataSet overwrite this row. Exenta and Gravada go through Val of their text, so an empty
    ''' cell reads as 0.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detCompra.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detCompra.Rows(Linea - 1).Item("Descripcion")
        Dim Cantidad As Decimal = detCompra.Rows(Linea - 1).Item("Cantidad")
        Dim precio As Decimal = detCompra.Rows(Linea - 1).Item("CostoBruto")
        Dim Exenta As Decimal = Val(detCompra.Rows(Linea - 1).Item("Exenta").ToString)
        Dim Gravada As Decimal = Val(detCompra.Rows(Linea - 1).Item("Gravada").ToString)
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda3.TextoSQL(CType(Cantidad, Decimal))
        TxtMoneda4.TextoSQL(CType(precio, Decimal))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Validates and commits the editor line. An empty code, or a quantity or cost of 0 (blank
    ''' counts as 0), shows a popup and moves focus to the field. The quantity and cost cases also
    ''' set txtFocus to "nolimpia" so txtFocus_GotFocus keeps the editors. Otherwise the row is
    ''' built, the grid rebound and the current cell moved to the last row.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If CType(Me.TxtMoneda3.Text, Double) = 0 Then
            Mensaje("Ingrese la cantidad")
            Me.txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        Else
            If CType(Me.TxtMoneda4.Text, Double) = 0 Then
                Mensaje("Ingrese el Costo")
                Me.txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            Else
                MakeDataSet()
                MakeDataStyle()
                dgDetalle.DataSource = myDataSet.Tables("detCompra")
                ' GroupBox2 is locked while the detail has rows; EliminarDetalle unlocks it when
                ' the last row goes.
                If detCompra.Rows.Count > 0 Then
                    GroupBox2.Enabled = False
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                limpiarDetalle()
                Dim CantidadRows As Integer
                CantidadRows = detCompra.Rows.Count - 1
                Dim tmpCell As DataGridCell
                tmpCell = New DataGridCell(CantidadRows, 0)
                dgDetalle.CurrentCell = tmpCell
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps, in order, the characters of text that occur in ValidChars: text "12-3a" with
    ''' ValidChars "0123456789" gives "123". The result starts as Nothing, so empty text or no match
    ''' returns Nothing rather than an empty string. Neither ByRef argument is changed.
    ''' </summary>
    Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim a As Integer
        For a = 1 To Len(text)
            If InStr(ValidChars, Mid(text, a, 1)) Then
                FilterString = FilterString + Mid(text, a, 1)
            End If
        Next
    End Function
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' txtFocus works as a command slot. Buttons and the Enter key write a command into its text
    ''' and focus it, so the control being left gets its validation events first and product data is
    ''' loaded before the command runs. For "linea" the text is switched to "agregarNuevoDetalle()"
    ''' before committing, so after a successful commit the next check also clears the editors. If
    ''' agregarDetalle set "nolimpia", the editors are kept.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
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
    ''' Frames elControl with six thin line controls, shown or hidden by Mostrar. elControl is
    ''' late-bound and must expose Location, Width and Height. The frame reaches 25 pixels above the
    ''' control, with a notch at the top right. Example: for a control at (100, 50), 80 wide, Linea6
    ''' runs from (98, 25) for 64 pixels and Linea5 drops from (162, 25) for 25 pixels.
    ''' </summary>
    Public Sub MoverLinea(ByVal elControl As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        'hace visibles o no las lineas
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        'mueve las lineas
        Linea1.SetBounds(elControl.Location.X - 2, elControl.Location.Y - 25, 3, 45)
        Linea2.SetBounds(elControl.Location.X - 2, elControl.Location.Y + 19, elControl.Width + 4, 3)
        Linea3.SetBounds(elControl.Location.X + elControl.Width - 1, elControl.Location.Y - 2, 3, elControl.Height + 2)
        Linea4.SetBounds(elControl.Location.X + elControl.Width - 16, elControl.Location.Y - 2, 15, 3)
        Linea5.SetBounds(elControl.Location.X + elControl.Width - 18, elControl.Location.Y - 25, 3, 25)
        Linea6.SetBounds(elControl.Location.X - 2, elControl.Location.Y - 25, elControl.Width - 16, 3)

    End Sub
    ''' <summary>
    ''' Starts a new document: clears the editors, rebuilds the detail table and grid style, and
    ''' reloads the default currency and rates. txtFocus is left holding "agregarNuevoDetalle()", so
    ''' its next focus clears the editors.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        MakeTable()
        MakeDataStyle()
        myDataSet = New DataSet("detCompra")
        dgDetalle.DataSource = myDataSet.Tables("detCompra")
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        decimalmoneda()
        CentroCostoPredeterminado()
        tipogastodetPredeterminado()
    End Sub
    Private Sub CentroCostoPredeterminado()
        Dim Dset As New DataSet()
        Try
            ' Fetches the default cost centre ordered by PRIORIDAD into the local Dset; any error
            ' is swallowed by the empty Catch.
            Dset = sentFuncion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", EmpCodigo, "PRIORIDAD")
        Catch
        Finally
        End Try

    End Sub
    Private Sub tipogastodetPredeterminado()
        Dim Dset As New DataSet()
        Try
            ' Same lookup for the default expense-type detail, ordered by PREDETERMINADO.
            Dset = sentFuncion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", EmpCodigo, "PREDETERMINADO")
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the detail from the stored purchase numbered in TextBox1, using Val so a
    ''' non-numeric text gives 0. Each record goes through the editors and MakeDataSet, the same
    ''' path as a typed line. Average costs are therefore recomputed from current stock, stored
    ''' average and today's rates, not copied. Finally always closes the reader and then binds or
    ''' clears the grid.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet
        ' A new DataSet and a new table are made before reading, so MakeDataSet adds detCompra
        ' again on the first record.
        dr = sentCompras.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADCOMPRA"))
                Dim Cantidad As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("COSTOBRUTO"))
                Dim CostoBruto As Decimal = TxtMoneda4.Text
                TxtMoneda17.Text = dr("IVA")
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TextBox10.Tag = dr("CODMONEDA")
                ' The product currency and its rate must be in place before MakeDataSet, which
                ' converts costs when that currency differs from the document's.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                If detCompra.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detCompra")
                    Dim CantidadRows As Integer
                    CantidadRows = detCompra.Rows.Count - 1
                    Dim tmpCell As DataGridCell
                    tmpCell = New DataGridCell(CantidadRows, 0)
                    dgDetalle.CurrentCell = tmpCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Commits the line by way of txtFocus_GotFocus.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' Opens the product search; TextBox9 then shows the chosen bar code.
        buscar()
        TextBox9.Focus()
    End Sub
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim Lineab As Integer
                Dim dt_TMP As New DataSet
                Lineab = Linea - 1
                Linea = 0
                Try
                    detCompra.Rows(Lineab).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For Lineab = 0 To detCompra.Rows.Count - 1
                    detCompra.Rows(Lineab).Item("Lin") = Lineab + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                If detCompra.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                End If
            Else
                ' Declined: drop the row highlight and return to the code field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            frm.Dispose()
        End If
        If detCompra.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
            Dim CantidadRows As Integer
            CantidadRows = detCompra.Rows.Count - 1
            Dim tmpCell As DataGridCell
            tmpCell = New DataGridCell(CantidadRows, 0)
            dgDetalle.CurrentCell = tmpCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each image button is a pair. Moving over the normal image (…1) swaps in the highlighted one
    ''' (…2), and leaving the highlighted one swaps back. Clicks are handled on the …2 controls.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' The focus frame follows the code, description, quantity and cost editors: shown on
        ' GotFocus, hidden on LostFocus.
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub
    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        ' Removes the selected detail line.
        EliminarDetalle()
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' An asterisk (character 42) opens the last-used product search. When a product was picked
        ' (Campo_clave_tablas not 0), its key goes into Tag and its bar code into Text, and the
        ' asterisk itself is swallowed. Enter moves to the quantity.
        Dim key As Short = Asc(e.KeyChar)
        If key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If key = 13 Then TxtMoneda3.Focus()
        ' Character 0 is swallowed.
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' Up and Down move through code, quantity and cost; Up from the code wraps round to the
        ' cost.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then TxtMoneda3.Focus()
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' Enter in the quantity commits the line through txtFocus.
        If key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' Enter in the cost field does nothing.
        If key = 13 Then
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Binds the first default currency, ordered by PRIORIDAD, into TextBox6 (number as Text, code
    ''' as Tag) and Label21 (name), then sets decimals and loads today's rates. TextBox6.Tag is the
    ''' document currency code that every cross-currency check compares against. On any error the
    ''' fields are cleared and the Tag set to 0.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Dim Dset As New DataSet()

        Try
            Dset = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", Dset, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", Dset, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", Dset, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            decimalmoneda()

            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fetches today's rates for the document currency and binds the buy and sell values of rate 1
    ''' and rate 2 into the Tag of four radio buttons. The sell buttons are checked and their values
    ''' copied into TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim Dset As New DataSet()
        Try
            Dset = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Now.ToShortDateString)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", Dset, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", Dset, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", Dset, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", Dset, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' Finally runs after a swallowed error too, so a failed fetch and a missing rate both
            ' end with the popup asking for today's rate.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Now.ToShortDateString & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies today's rate-1 sell value of the product's currency into TxtMoneda15. Adding the
    ''' binding fills Text from the first row, and clearing it straight away leaves that value
    ''' detached from Dset before it is formatted.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim Dset As New DataSet()
        Dset = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Now.ToShortDateString)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", Dset, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' Delete on the grid asks for confirmation and shows a popup.
        If (e.KeyCode = Keys.Delete) Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hit-tests the click, takes column 0 (Lin) of that row as Linea, selects the row and loads it
    ''' into the editors. Any exception from a click that hits no usable row is ignored by the empty
    ''' Catch.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim dg As DataGrid
        Try
            dg = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hti.Row, 0) ' la primer columna el siempre la linea
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Sums the Cantidad column of every row into TxtMoneda26; the column is text, so each value is
    ''' converted as it is added. Rows with 2 and 3.5 give 5.5, and an empty table gives 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Cantidad, Costo As Decimal
        Dim Cont As Integer
        Dim Cantidad_Total As Decimal
        For Cont = 1 To detCompra.Rows.Count
            Cantidad = detCompra.Rows(Cont - 1).Item("cantidad")
            Cantidad_Total = Cantidad_Total + Cantidad
            Cantidad = 0
        Next
        TxtMoneda26.Text = Cantidad_Total
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
    End Sub
    ''' <summary>
    ''' Runs when the code field is left, and the bar code must match a product of the company.
    ''' Product data is copied into the editors by binding and then clearing the bindings, which
    ''' leaves plain values. The cost is replaced by SugerirPrecio's suggestion, converted when the
    ''' product's currency differs from the document's, then multiplied by the VAT coefficient. An
    ''' unknown code clears the detail and shows a popup; an empty code only clears.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            Dim valor_aux As Long
            ' The company argument carries an added PRODUCTOACTIVO = 1 condition, and a result of
            ' 0 is handled as an unknown code.
            valor_aux = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1 ")
            If valor_aux <> 0 Then
                Dim ds_rec As New DataSet
                TextBox9.Tag = valor_aux
                ds_rec.Dispose()
                ds_rec.Clear()
                ds_rec = sentCompras.Productos_Datos(valor_aux, EmpCodigo)
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                TextBox10.DataBindings.Add(New Binding("Text", ds_rec, "Table.DESPRODUCTO"))
                TxtMoneda4.DataBindings.Add(New Binding("Text", ds_rec, "Table.ULTIMOCOSTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", ds_rec, "Table.CODMONEDA"))
                TxtMoneda17.DataBindings.Add(New Binding("Text", ds_rec, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", ds_rec, "Table.COHEFICIENTEIVA"))
                TxtMoneda30.DataBindings.Add(New Binding("Text", ds_rec, "Table.COSTOPP"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", ds_rec, "Table.EXISTENCIA"))
                ' Clearing right after binding keeps the copied values as plain text. It also
                ' detaches TextBox6 and Label21 from the default currency while keeping their
                ' values.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                ' The ULTIMOCOSTO just copied is discarded; SugerirPrecio writes the suggested
                ' price, or 0 when no row matches.
                TxtMoneda4.Text = 0
                SugerirPrecio(TextBox9.Tag)
                DecimalCotizacionProducto()
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                codmoneda = TextBox6.Tag
                ' The product rate has to be loaded here, before the cross-currency conversion
                ' below reads TxtMoneda15.
                CotizacionMonedaProducto()
                'Codigo agregado para setear el costo del producto 
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim Precioara, Cotiza2, Cotiza1, DCostobruto As Decimal
                    Cotiza2 = TxtMoneda15.Text
                    Cotiza1 = TxtMoneda1.Text
                    DCostobruto = TxtMoneda4.Text
                    Precioara = 0
                    ' The conversion is cost * product rate / document rate, kept unrounded in
                    ' ultimoC for MakeDataSet. Example: 10 in a currency at rate 40 against a
                    ' document rate of 1 gives 400.
                    Precioara = (DCostobruto * Cotiza2)
                    Precioara = (Precioara / Cotiza1)

                    ultimoC = Precioara
                    TxtMoneda4.Text = Precioara
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If
                costopro = TxtMoneda30.Text
                ' costoproorigen keeps the stored average cost before any conversion; costopro is
                ' then converted the same way and adjusted to candecimales by Ajuste.
                costoproorigen = TxtMoneda30.Text
                If TextBox10.Tag <> TextBox6.Tag Then
                    costopro = sentFuncion.Ajuste(costopro * CType(Me.TxtMoneda15.Text, Double) / CType(Me.TxtMoneda1.Text, Double), candecimales)
                End If

                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                Dim Costobruto, Porciva, Costobruto2 As Decimal
                Costobruto = TxtMoneda4.Text
                Porciva = TxtMoneda20.Text
                ' The cost becomes cost times the coefficient in TxtMoneda20, rounded to
                ' candecimales: 400 * 1.22 = 488.
                Costobruto2 = Math.Round(Costobruto * Porciva, candecimales)
                TxtMoneda4.TextoSQL(Costobruto2)

            Else
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If
    End Sub
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        ' Makes sure quantity and cost are not blank, writing 0 into an empty one.
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        Dim Cantidad As Decimal
        Dim Costo As Decimal
        Cantidad = CType(Me.TxtMoneda3.Text, Decimal)
        Costo = CType(Me.TxtMoneda4.Text, Decimal)

    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        MakeTotales()
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        ' Down from the currency goes to rate 1; rate 1 goes back here with Up and on to rate 2
        ' with Down.
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
    End Sub
    Private Sub DeshabilitarPaneles()
        GroupBox1.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
        End Select
    End Sub
    Public Sub buscar()
        Dim Dset As New DataSet()
        buscar_producto()
        TextBox9.DataBindings.Clear()
        Dset.Dispose()
        Dset.Clear()
        Dset = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", Dset, "Table.NUMCODIGO"))
    End Sub
    ''' <summary>
    ''' Each buscar_ helper sets the shared search globals read by the BuscarCodigo dialog: key,
    ''' description and number columns, and the table. It resets Campo_clave_tablas to 0 and stores
    ''' the chosen key there when the dialog returns OK, so 0 means the dialog was cancelled.
    ''' </summary>
    Public Sub buscar_responsable()
        Dim myForm As New BuscarCodigo
        Campo_clave_tablas = 0
        CodigoBus = "NUMRESPONSABLE"
        DescripcionBus = "DESRESPONSABLE"
        NumCodigoBus = "NUMRESPONSABLE"
        NombretablaBus = "RESPONSABLE"
        myForm.Text = "Responsable"
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim tmpBus As parametros
            tmpBus = myForm.ResultadoBusqueda
            Campo_clave_tablas = tmpBus.CodBuscar
        End If
        myForm.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern over document types.
    ''' </summary>
    Public Sub buscar_comprobante()
        Dim myForm As New BuscarCodigo
        Campo_clave_tablas = 0
        CodigoBus = "CODCOMPROBANTE"
        DescripcionBus = "DESCOMPROBANTE"
        NumCodigoBus = "NUMTIPOCOMPRO"
        NombretablaBus = "TIPOCOMPROBANTE"
        myForm.Text = "Comprobante"
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim tmpBus As parametros
            tmpBus = myForm.ResultadoBusqueda
            Campo_clave_tablas = tmpBus.CodBuscar
        End If
        myForm.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern over cost centres.
    ''' </summary>
    Public Sub buscar_centrocosto()
        Dim myForm As New BuscarCodigo
        Campo_clave_tablas = 0
        CodigoBus = "CODCENTRO"
        DescripcionBus = "DESCENTRO"
        NumCodigoBus = "NUMCENTRO"
        NombretablaBus = "CENTROCOSTO"
        myForm.Text = "Centro Costo"
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim tmpBus As parametros
            tmpBus = myForm.ResultadoBusqueda
            Campo_clave_tablas = tmpBus.CodBuscar
        End If
        myForm.Dispose()
    End Sub
    Public Sub buscar_proveedor()
        Dim myForm As New BuscarCodigo
        Campo_clave_tablas = 0
        CodigoBus = "CODPROVEEDOR"
        ' The description shown is surname and first name, each trimmed and joined by a space.
        DescripcionBus = "RTRIM(APELLIDO) + ' ' + RTRIM (NOMBRE)"
        NumCodigoBus = "NUMPROVEEDOR"
        NombretablaBus = "PROVEEDOR"
        myForm.Text = "Proveedor"
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim tmpBus As parametros
            tmpBus = myForm.ResultadoBusqueda
            Campo_clave_tablas = tmpBus.CodBuscar
        End If
        myForm.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern over expense-type details.
    ''' </summary>
    Public Sub buscar_tipogasto()
        Dim myForm As New BuscarCodigo
        Campo_clave_tablas = 0
        CodigoBus = "CODTIPOGASTODET"
        DescripcionBus = "DESTIPOGASTODET"
        NumCodigoBus = "NUMTIPOGASTODET"
        NombretablaBus = "TIPOGASTODET"
        myForm.Text = "TipoGasto"
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim tmpBus As parametros
            tmpBus = myForm.ResultadoBusqueda
            Campo_clave_tablas = tmpBus.CodBuscar
        End If
        myForm.Dispose()
    End Sub
    Public Sub buscar_producto()
        Dim myForm As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        ' Lists description, rubro, colour and size joined by " - ". Colour and size come from
        ' outer joins wrapped in ISNULL, so a product without them still appears with empty parts.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' The where text limits the search to active products and ends with an open comparison on
        ' P.CODEMPRESA.
        myForm.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        myForm.Text = "PRODUCTOS"
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim tmpBus As parametros
            tmpBus = myForm.ResultadoBusqueda
            Campo_clave_tablas = tmpBus.CodBuscar
        End If
        myForm.Dispose()
    End Sub
    ''' <summary>
    ''' Generic version with a caller-given table and columns and no where text. Unlike the other
    ''' helpers it does not reset Campo_clave_tablas first, so a cancelled dialog leaves the
    ''' previous key in place.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim DescBus As String = campo_para_busqueda
        Dim myForm As New BuscarCodigo
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo 'numcodigo
        DescripcionBus = DescBus 'campo_para_busqueda
        NombretablaBus = nombre_tabla
        myForm.sentencia_where = ""
        myForm.Text = nombre_tabla ' texto a mostrar
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim tmpBus As parametros
            tmpBus = myForm.ResultadoBusqueda
            Campo_clave_tablas = tmpBus.CodBuscar
        End If
        myForm.Dispose()
    End Sub
    ''' <summary>
    ''' Writes the form's state back into the configuration file read by Configuraciones. Compras
    ''' becomes 1 when maximised and 0 otherwise, the colour keys receive Color1 and Color2, and the
    ''' whole document is saved.
    ''' </summary>
    Private Sub Compras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objConfig As System.Reflection.Assembly
        Dim cPath As String
        Dim filename As String
        objConfig = System.Reflection.Assembly.GetExecutingAssembly()
        cPath = objConfig.Location
        filename = cPath
        filename = IO.Path.GetDirectoryName(cPath)
        Dim Archivo As New IO.FileInfo(filename & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        Dim nodo As System.Xml.XmlNode
        'path
        doc.Load(Archivo.FullName)
        For Each nodo In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Compras" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ComprasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ComprasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(Archivo.FullName)
    End Sub
    Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>Prints the purchase chosen (PrintReport) on the printer the dialog names.</summary>
    Private Sub ImprimirEtiquetas()
        ' Nothing prints when the dialog is cancelled.
        If PrintDialog1.ShowDialog = DialogResult.OK Then PrintReport(PrintDialog1.PrinterSettings.PrinterName)
    End Sub
    'para imprimir
    Private Sub PrintReport(ByVal printerName As String)
        ' Report document with margins of 350 on every side and data from Impfactura. It prints
        ' one copy, not collated, with a page range of 0 to 0, which prints all pages.
        Dim rptdocument As New impCompraCosto
        Dim margenes As CrystalDecisions.Shared.PageMargins
        margenes = rptdocument.PrintOptions.PageMargins
        margenes.bottomMargin = 350
        margenes.leftMargin = 350
        margenes.rightMargin = 350
        margenes.topMargin = 350
        rptdocument.PrintOptions.ApplyPageMargins(margenes)
        rptdocument.SetDataSource(Impfactura())
        rptdocument.PrintOptions.PrinterName = printerName
        rptdocument.PrintToPrinter(1, False, 0, 0)
    End Sub
    ''' <summary>
    ''' Builds the report data for the purchase numbered in TextBox1; CLng throws if that text is
    ''' not numeric. The schema path is the application folder, with a trailing bin folder stripped
    ''' (…\App\bin becomes …\App), plus DsBalance.xsd.
    ''' </summary>
    Public Function Impfactura() As System.Data.DataSet
        Dim mypath As String
        Dim ObjSistema As New Funcion.Sistema
        Dim ObjInformes As New SentInformes.Informes
        Dim ViewInformes As New VerInformes
        mypath = ObjSistema.AppPath(False)
        Try
            Dim pat As String
            pat = mypath.Substring(mypath.Length - 3, 3)
            If pat = "bin" Then
                ' The last 3 characters are compared with bin; the 4 characters removed here
                ' include the separator before it.
                mypath = mypath.Substring(0, mypath.Length - 4)
            End If
        Finally
        End Try
        mypath = mypath + "\DsBalance.xsd"
        Impfactura = ObjInformes.ImpCompra(mypath, EmpCodigo, _
           EmpDescripcion, SucCodigo, SucDescripcion, CLng(Me.TextBox1.Text), candecimales)
    End Function

    ''' <summary>
    ''' Opens the last-used product search and, when something was picked, fills bar code and
    ''' description from the shared search results.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim campobuscar As String = TxtMoneda1.Text
        campobuscar = campobuscar.Replace(".", "")
        campobuscar = campobuscar.Replace(",", ".")
        If campobuscar = "0" Then campobuscar = "1"
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Printing from this button needs a purchase number in TextBox1.
        If (TextBox1.Text.Length > 0) Then
            ImprimirEtiquetas()
        Else
            Mensaje("No puede imprimir si no eligio un comprobante!!")
        End If
    End Sub
    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Prints without checking TextBox1 first.
        ImprimirEtiquetas()
    End Sub
    ''' <summary>
    ''' Suggests a sale price for product codigo in TxtMoneda4. The customer type is MIN, or OFE
    ''' when the product's OFERTA flag is 1; that type's price rows for the company and branch are
    ''' scanned in passes pos = 1 to 5. Pass 1 only formats and passes 3 and 4 match nothing. Pass 2
    ''' takes a price of that type in the document currency, and pass 5 converts one from its own
    ''' currency. With no matching row the suggestion is 0.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long)
        Dim i, pos As Integer
        Dim tabla As DataTable
        Dim precio As Decimal
        Dim precioahora, Cotiza1, cotiza2 As Decimal
        Dim dset As DataSet
        Dim codmonedaaux As Long
        Dim codtipoclienteaux As Long
        Dim tipinho As String = "MIN"

        Dim ofe As Long = sentFuncion.Validar_Tabla("OFERTA", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)
        If ofe = 1 Then
            tipinho = "OFE"
        End If
        codtipoclienteaux = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", tipinho, EmpCodigo)

        'buscamos los precios de venta
        dset = sentVentasPunto.Producto_Precio(codigo, EmpCodigo, SucCodigo, codtipoclienteaux)

        tabla = dset.Tables("Table")
        precio = 0
        For pos = 1 To 5
            For i = 0 To tabla.Rows.Count - 1
                codmonedaaux = tabla.Rows(i).Item("codmoneda")
                ' Each row first sets the decimals and today's rate of its own currency into
                ' TxtMoneda24, before its price is read.
                DecimalPrecio(codmonedaaux) 'seteamos decimales
                CotizacionMonedaPrecio(codmonedaaux) 'seteamos cotizacion
                txtprecio.Text = tabla.Rows(i).Item("precioventa")
                txtprecio.TextoSQL(txtprecio.Text)
                precioahora = txtprecio.Text
                Select Case pos
                    Case 1
                        ' Continue For here moves on to the next row of the inner loop.
                        Continue For
                    Case 2
                        If tabla.Rows(i).Item("codtipocliente") = codtipoclienteaux And tabla.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtprecio.Text = tabla.Rows(i).Item("precioventa")
                            txtprecio.TextoSQL(txtprecio.Text)
                            precio = CType(Me.txtprecio.Text, Decimal)
                            ' Setting pos to 5 makes the remaining rows of this scan use the
                            ' pass-5 rule, and ends the outer loop once the scan finishes.
                            pos = 5
                        End If
                    Case 5
                        If tabla.Rows(i).Item("codtipocliente") = codtipoclienteaux Then
                            Cotiza1 = CType(Me.TxtMoneda1.Text, Decimal)
                            cotiza2 = CType(Me.TxtMoneda24.Text, Decimal)
                            ' The price converts as price * that currency's rate (TxtMoneda24) /
                            ' document rate (TxtMoneda1), rounded to candecimales. Example: 10 at
                            ' rate 40 with a document rate of 1 gives 400.
                            txtprecio.Text = System.Math.Round((precioahora * cotiza2) / Cotiza1, candecimales)
                            precio = CType(Me.txtprecio.Text, Decimal)
                            pos = 5
                        End If

                End Select
            Next
        Next
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    ''' <summary>
    ''' Same bind-and-clear copy as CotizacionMonedaProducto, into TxtMoneda24 for the given
    ''' currency.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim Dset As New DataSet()
        Dset = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, Now.ToShortDateString)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", Dset, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' TxtMoneda24 gets CANDECIMALESIMPORTE decimals when the currency allows decimals,
        ' otherwise 0.
        If CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo)) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
End Namespace
