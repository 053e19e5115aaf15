' Quick order entry for a mesa. The user picks an open mesa, then enters products by code,
' barcode, search or scale reading. Each validated line is built into the in-memory dtDetalle
' table, and the totals are recomputed after every change. Validating the product loads its data,
' suggests a price through SugerirPrecio and applies IVA. Validating the quantity checks stock and
' adds the line, and later price or discount edits rebuild that same line through filaPendiente.
' Pressing Enter on a read-only price sends the lines and totals to the open presupuesto of the
' selected mesa and then clears them.
Imports SentPresupuesto
Imports SentMesa
Imports System.Runtime.InteropServices

Namespace Stock
Partial Public Class DetalleMesaRapida2
    ''' <summary>
    ''' Supplies product data, price rows, priority order and stock, and receives the finished lines
    ''' for the mesa's presupuesto.
    ''' </summary>
    Private presupuesto As New SentPresupuesto.Presupuesto()
    ''' <summary>
    ''' Used only to gather the figures shown in the mesa detail dialog.
    ''' </summary>
    Private sentmesa As New SentMesa.Mesa()
    Private sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' Holds the row returned by ProductoDatos for the product last validated in TextBox9.
    ''' </summary>
    Private dtDatos As New DataTable
    ''' <summary>
    ''' Price rows of the current product; SugerirPrecio refills it on each call and scans it
    ''' several times.
    ''' </summary>
    Private dtPrecio As DataTable
    ''' <summary>
    ''' Lines entered for the current order; the columns are built once by MakeTable. Most amounts
    ''' are stored as text and converted back implicitly when MakeTotales sums them.
    ''' </summary>
    Private dtDetalle As DataTable
    ''' <summary>
    ''' No code in this class reads or writes this field after it is declared.
    ''' </summary>
    Private CargarDatos As Boolean = True
    Private ClienteExento As Integer
    ''' <summary>
    ''' List price after IVA is applied in TextBox9_Validated. It is the floor enforced when
    ''' MODIFICAPRECIO = 2, and it is copied into each new line's Precioventalista column.
    ''' </summary>
    Private precioventalista As Decimal
    ''' <summary>
    ''' Price as suggested, before the IVA coefficient is applied.
    ''' </summary>
    Private PrecioSinIva As Decimal
    Private EstadoDetalle As Integer
    Private canDecimales As Integer
    Private cantidadcuotas As Decimal
    ''' <summary>
    ''' Discount totals split by MakeTotales: lines with IVA above zero go to descuentogra, all
    ''' other lines go to descuentoexe.
    ''' </summary>
    Private descuentogra, descuentoexe As Decimal
    ''' <summary>
    ''' Priority code of the price row SugerirPrecio used, or 0 when no pass matched;
    ''' TextBox9_Validated uses 0 to decide whether to retry without a branch.
    ''' </summary>
    Public RetornarPrioridad As Integer
    ''' <summary>
    ''' Off-screen box that SugerirPrecio uses to format and round the suggested price before
    ''' returning it as text.
    ''' </summary>
    Private txtPrecio As New TxtMoneda.TxtMoneda
    Private cotizacion1, cotizacion2 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' True when the product appears as PRODUCTODESCUENTO in VENTASCONFIG; only such products may
    ''' take a negative price.
    ''' </summary>
    Private productoDescuento As Boolean

    ''' <summary>
    ''' Mesa chosen in the Mesarapida dialog; cargarMesas preselects its client in the combo.
    ''' </summary>
    Private vDetalleMesa As DetalleMesa

    ''' <summary>
    ''' Currency compared against each product's and price row's currency. A mismatch triggers cost
    ''' conversion in MakeDataSet and takes part in the SugerirPrecio passes.
    ''' </summary>
    Private codMoneda As Long = 1
    Private estado As Boolean

    Private UsuarioVenta As Long
    Private comandaNumero As String
    ''' <summary>
    ''' Row added by the most recent quantity validation for the product being entered. It stays set
    ''' until the product or detail is cleared, so later edits replace this row instead of appending
    ''' another.
    ''' </summary>
    Private filaPendiente As DataRow

    ''' <summary>
    ''' Arguments that leerBalanza passes to the scale library: model, operating mode and serial
    ''' port name.
    ''' </summary>
    Private Const MODELOBAL As Integer = 3
    Private Const MODOBAL As Integer = 0
    Private Const PUERTOBAL As String = "COM2"

    ''' <summary>
    ''' Native entry points of LePeso.dll with cdecl calling. leerBalanza calls them in a fixed
    ''' sequence: set model, set mode, open port, read, close port.
    ''' </summary>
    <DllImport("LePeso.dll", EntryPoint:="_AlteraModeloBalanca", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _AlteraModeloBalanca(ByVal modelo As System.IntPtr) As Int32
    End Function
    <DllImport("LePeso.dll", EntryPoint:="_AlteraModoOperacao", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _AlteraModoOperacao(ByVal modelo As System.IntPtr) As Int32
    End Function
    <DllImport("LePeso.dll", EntryPoint:="_FechaPortaSerial", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _FechaPortaSerial() As Int32
    End Function
    <DllImport("LePeso.dll", EntryPoint:="_AbrePortaSerial", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _AbrePortaSerial(ByVal canal As String) As Int32
    End Function
    <DllImport("LePeso.dll", EntryPoint:="_LePeso", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _LePeso() As String
    End Function

    ''' <summary>
    ''' MakeTable must run before Limpiar, because Limpiar clears dtDetalle's rows and would fail on
    ''' a table that does not exist yet.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MakeTable()
        Limpiar()
    End Sub
    ''' <summary>
    ''' Texto sets the decimal places and hides the helper boxes before anything is loaded.
    ''' cargarMesas fills the mesa combo, and OrdenPrioridad stores the priority code that price
    ''' suggestion needs.
    ''' </summary>
    Private Sub DetalleMesaRapida2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Texto()
        cargarMesas()
        OrdenPrioridad()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Column layout of an order line; ActualizarPresupuestoGeneradoParaMesa receives this table as
    ''' built here. Only Lin, CodVenta, LineaNumeroVenta, Facturado and Imprimir are typed; every
    ''' other column holds text.
    ''' </summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("dtDetalle")
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim CodigoBarra As DataColumn = New DataColumn("CodigoBarra", GetType(String))
        Dim Desproducto As DataColumn = New DataColumn("Desproducto", GetType(String))
        Dim colCodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim Precioventabruto As DataColumn = New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As DataColumn = New DataColumn("Precioventaneto", GetType(String))
        Dim colPrecioventalista As DataColumn = New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim CostoUltimo As DataColumn = New DataColumn("CostoUltimo", GetType(String))
        Dim PorIva As DataColumn = New DataColumn("PorIva", GetType(String))
        Dim PorDesc As DataColumn = New DataColumn("PorDesc", GetType(String))
        Dim PorcenComi As DataColumn = New DataColumn("Porcencomi", GetType(String))
        Dim Descuento As DataColumn = New DataColumn("Descuento", GetType(String))
        Dim Exenta As DataColumn = New DataColumn("Exenta", GetType(String))
        Dim Gravada As DataColumn = New DataColumn("Gravada", GetType(String))
        Dim Iva As DataColumn = New DataColumn("Iva", GetType(String))
        Dim Total As DataColumn = New DataColumn("Total", GetType(String))
        Dim CodVenta As DataColumn = New DataColumn("CodVenta", GetType(Long))
        Dim LineaNumeroVenta As DataColumn = New DataColumn("LineaNumeroVenta", GetType(Long))
        Dim Facturado As DataColumn = New DataColumn("Facturado", GetType(Boolean))
        Dim Imprimir As DataColumn = New DataColumn("Imprimir", GetType(Boolean))
        Dim colComandaNumero As DataColumn = New DataColumn("ComandaNumero", GetType(String))

        dtDetalle.Columns.Add(Lin)
        dtDetalle.Columns.Add(CodProducto)
        dtDetalle.Columns.Add(CodigoBarra)
        dtDetalle.Columns.Add(Desproducto)
        dtDetalle.Columns.Add(colCodMoneda)
        dtDetalle.Columns.Add(Cantidad)
        dtDetalle.Columns.Add(Precioventabruto)
        dtDetalle.Columns.Add(Precioventaneto)
        dtDetalle.Columns.Add(colPrecioventalista)
        dtDetalle.Columns.Add(Costopromedio)
        dtDetalle.Columns.Add(CostoUltimo)
        dtDetalle.Columns.Add(PorIva)
        dtDetalle.Columns.Add(PorDesc)
        dtDetalle.Columns.Add(PorcenComi)
        dtDetalle.Columns.Add(Descuento)
        dtDetalle.Columns.Add(Exenta)
        dtDetalle.Columns.Add(Gravada)
        dtDetalle.Columns.Add(Iva)
        dtDetalle.Columns.Add(Total)
        dtDetalle.Columns.Add(CodVenta)
        dtDetalle.Columns.Add(LineaNumeroVenta)
        dtDetalle.Columns.Add(Facturado)
        dtDetalle.Columns.Add(Imprimir)
        dtDetalle.Columns.Add(colComandaNumero)
    End Sub
    ''' <summary>
    ''' Resets only the current line's entry boxes and forgets the pending row, so the next quantity
    ''' validation appends a new line. MODIFICAPRECIO = 0 keeps the price box read-only, which also
    ''' makes Enter on it save the order.
    ''' </summary>
    Private Sub LimpiarDetalle()
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        TextBox9.Text = "" 'CodigoProducto
        TextBox10.Text = "" 'Descripcion de Producto
        TxtMoneda3.Text = "" 'Cantidad
        TxtMoneda4.Text = "" 'Precio Venta Bruto
        TxtMoneda6.Text = "" 'Total
        filaPendiente = Nothing
    End Sub
    ' The line added when the quantity was validated is added again with the quantity, price or
    ' discount entered afterwards, as it was first added: costs already converted, amount box empty.
    Private Sub ActualizarFilaPendiente()
        ' Without a pending row, or once that row has already been taken out of the table, there
        ' is nothing to replace.
        If filaPendiente Is Nothing OrElse filaPendiente.RowState = DataRowState.Detached Then Exit Sub
        dtDetalle.Rows.Remove(filaPendiente)
        ' Example: with a rate of 7000 and a last cost of 2, the first MakeDataSet left 14000 in
        ' TxtMoneda18. A rate of 1 keeps 14000 instead of multiplying it a second time.
        TxtMoneda15.TextoSQL(1)
        ' An empty amount box is not "0", so MakeDataSet treats the rebuilt line as taxed and
        ' computes its IVA.
        TxtMoneda6.Text = ""
        MakeDataSet()
    End Sub
    ''' <summary>
    ''' Clears the whole order: line entry, helper boxes, every row of dtDetalle and the totals. The
    ''' percentage boxes are set to 0 rather than emptied because MakeDataSet converts them with
    ''' CDec.
    ''' </summary>
    Public Sub Limpiar()
        LimpiarDetalle()
        TextBox9.Text = "" 'CodigoProducto
        TextBox10.Text = "" 'Descripcion de Producto
        TextBox11.Text = "" 'tipoclientetipoventa
        TextBox12.Text = "" 'codiva
        TextBox14.Text = "" 'codprioridad
        TextBox15.Text = "" 'moneda1 imputable
        TextBox16.Text = "" 'moneda2 item
        dtDetalle.Rows.Clear()
        TxtMoneda2.Text = "" 'ultimo costo iva
        TxtMoneda3.Text = "" 'Cantidad
        TxtMoneda4.Text = "" 'Precio Venta Bruto
        TxtMoneda6.Text = "" 'Total
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda15.Text = "" 'cotizacion moneda producto
        TxtMoneda18.Text = "" 'ultimo costo
        TxtMoneda19.TextoSQL(0) 'pocentajeiva producto
        TxtMoneda20.TextoSQL(0) 'coeficiente de iva
        TxtMoneda21.TextoSQL(0) 'porcentajedescuento
        TxtMoneda22.TextoSQL(0) 'porcentajeiva cliente
        TxtMoneda23.TextoSQL(0) 'cohieficiente de iva cliente
        TxtMoneda31.Text = "" 'costopromedio
        TxtMoneda32.Text = "" 'precioventalista
        EstadoDetalle = 0  '0 Nuevo  '1 Modifica
        estado = False
        comandaNumero = ""
    End Sub
    ''' <summary>
    ''' Called from Button2_Click once the Mesarapida dialog returns an enabled mesa.
    ''' </summary>
    Public Sub setDetalleMesa(ByRef dm As DetalleMesa)
        vDetalleMesa = dm
    End Sub
    ''' <summary>
    ''' The quantity, IVA and discount boxes all use the quantity decimal setting. The helper boxes
    ''' that carry codes, rates and costs between methods are hidden, and the total boxes get a
    ''' larger bold font.
    ''' </summary>
    Private Sub Texto()
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"  'cambia por "Miligramos" si hay moneda extanjera
        Label11.Text = "Precio"
        Label13.Text = "Gravada"
        'Para poner los decimales
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'Cantidad decimales de cantidad
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'Coeficiente de iva producto
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'Porcentaje Iva  producto
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'Porcentaje descuento
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'Porcentaje de Iva cliente
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD 'coeficiente de iva cliente

        'CAMBIA PARA TENER VARIOS PRECIOS
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False

        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
    End Sub
    ''' <summary>
    ''' The combo is bound to a DataSet, so the member paths go through its "Table" table. Any
    ''' failure leaves the combo without a source and shows the message.
    ''' </summary>
    Private Sub cargarMesas()
        '------------------------------------------
        FlatComboBox1.DataBindings.Clear()
        Try
            ' NOMBRE is displayed and CODIGO is kept as the value; that value is the client code
            ' used to find the open presupuesto and the mesa detail.
            FlatComboBox1.DataSource = sentFuncion.mesasAbiertas(EmpCodigo)
            FlatComboBox1.DisplayMember = "Table.NOMBRE"
            FlatComboBox1.ValueMember = "Table.CODIGO"
            If Not IsNothing(vDetalleMesa) Then
                FlatComboBox1.SelectedValue = vDetalleMesa.ClienteCodigo
            End If
        Catch ex As Exception
            FlatComboBox1.DataSource = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Information, "Detalle de Mesa")
        End Try

        '------------------------------------------

    End Sub
    ''' <summary>
    ''' Reads today's selling rate for the given currency into TxtMoneda24. The binding only copies
    ''' Cotizacion1Venta into the box and is removed at once, so the box keeps a plain value.
    ''' TextoSQL then reformats it.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dtCotizacion As New DataSet
        dtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, moneda, DateAndTime.Now.ToShortDateString)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same rate lookup, but for the product's own currency (kept in TextBox10.Tag) and into
    ''' TxtMoneda15. MakeDataSet later multiplies foreign costs by this rate.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dtCotizacion As New DataSet
        dtCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, DateAndTime.Now.ToShortDateString)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Amount boxes get no decimals when the table returns 0 decimals for codMoneda, looked up by
    ''' NUMMONEDA; otherwise they get CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", codMoneda, EmpCodigo) = 0 Then
            canDecimales = 0
        Else : canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales 'precioventalisata
    End Sub
    ''' <summary>
    ''' Decimal places of the two rate boxes depend on the company's DecimalPrincipal setting.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Costs are shown with five decimals whatever the currency.
    ''' </summary>
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5 'ultimo costo
        TxtMoneda31.TxtMonedaDecimales = 5 'costopromedio
    End Sub
    ''' <summary>
    ''' Sets the decimals of the rate box and the price box for one price row's currency. Unlike
    ''' DecimalMoneda, the lookup key here is CODMONEDA.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Stores the CODPRIORIDAD of the first row of the priority order in TextBox14.Tag. Any error,
    ''' such as an empty result, is swallowed, and the Tag then keeps whatever it held before.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dtDatos As New DataTable
            dtDatos = presupuesto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.Tag = dtDatos.Rows(0)("CODPRIORIDAD")
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Tries up to seven passes over the product's price rows, each one looser than the last, and
    ''' stops at the first row that matches. A match sets x to 7, so the increment that follows ends
    ''' the While. Before each row is tested, TxtMoneda24 is reloaded with that row's currency rate,
    ''' so any conversion uses the rate of the row being checked. The result is txtPrecio's text,
    ''' returned as a Decimal.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        dtPrecio = presupuesto.ProductoPrecio(CodProducto, EmpCodigo, CodSucursal)
        RetornarPrioridad = 0
        ' 30-08-2012
        If dtPrecio.Rows.Count = 0 Then
            ' With no price rows no pass can assign a price, so the result is 0 and
            ' RetornarPrioridad stays 0.
            txtPrecio.TextoSQL(0)
        End If
        Dim i As Integer
        Dim x As Integer = 1
        While x <= 7
            For i = 0 To dtPrecio.Rows.Count - 1
                DecimalPrecio(CLng(dtPrecio.Rows(i)("CODMONEDA")))
                CotizacionMonedaPrecio(CLng(dtPrecio.Rows(i)("CODMONEDA")))
                RetornarPrioridad = 0
                ' Pass order: 1 client type + this form's currency + priority; 2 client type +
                ' priority, converted by rate; 3 client type + currency; 4 and 5 client type +
                ' currency held in TextBox15.Tag or TextBox16.Tag, converted; 6 client type only,
                ' converted; 7 any row.
                Select Case x
                    Case 1 'tipo cliente =  linea inicio  tipo cliente  y tipo venta
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = codMoneda And _
                        dtPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(dtPrecio.Rows(i)("PRECIOVENTA")))
                            RetornarPrioridad = CInt(dtPrecio.Rows(i)("CODPRIORIDAD"))
                            x = 7
                            Exit For
                        End If
                    Case 2 'tipo cliente y moneda2 = linea segundo   USD
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                            ' Example: PRECIOVENTA 5 at a rate of 7000 gives 35000, rounded to
                            ' canDecimales.
                            txtPrecio.TextoSQL(Math.Round(Decimal.Divide(CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text), 1), canDecimales))
                            RetornarPrioridad = CInt(dtPrecio.Rows(i)("CODPRIORIDAD"))
                            x = 7
                            Exit For
                        End If
                    Case 3
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = codMoneda Then
                            txtPrecio.TextoSQL(CDec(dtPrecio.Rows(i)("PRECIOVENTA")))
                            RetornarPrioridad = CInt(dtPrecio.Rows(i)("CODPRIORIDAD"))
                            x = 7
                            Exit For
                        End If
                    Case 4 'CAMBIA TODO CUANDO HAY DOS PRECIOS CLIENTE MONEDA 1
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round(Decimal.Divide(CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text), 1), canDecimales))
                            RetornarPrioridad = CInt(dtPrecio.Rows(i)("CODPRIORIDAD"))
                            x = 7
                            Exit For
                        End If
                    Case 5 'CAMBIA TODO CUANDO HAY DOS PRECIOS CLIENTE MONEDA 2
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round(Decimal.Divide(CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text), 1), canDecimales))
                            RetornarPrioridad = CInt(dtPrecio.Rows(i)("CODPRIORIDAD"))
                            x = 7
                            Exit For
                        End If
                    Case 6
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            txtPrecio.TextoSQL(Math.Round(Decimal.Divide(CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text), 1), canDecimales))
                            RetornarPrioridad = CInt(dtPrecio.Rows(i)("CODPRIORIDAD"))
                            x = 7
                            Exit For
                        End If
                    ' Only reached on pass 7, after passes 1 to 6 found nothing. There is no Exit
                    ' here, so each row overwrites the result and the last row's converted price
                    ' and priority win.
                    Case Else
                        txtPrecio.TextoSQL(Math.Round(Decimal.Divide(CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text), 1), canDecimales))
                        RetornarPrioridad = CInt(dtPrecio.Rows(i)("CODPRIORIDAD"))

                End Select
            Next
            x = x + 1
        End While

        Return txtPrecio.Text
    End Function
    ''' <summary>
    ''' Rebuilds the footer totals from every line of dtDetalle. The two Tags receive dot-decimal
    ''' text for the IVA and the net amount, and txtFocus_GotFocus passes those Tags on when the
    ''' order is saved.
    ''' </summary>
    Private Sub MakeTotales()
        '----------------------------------------
        'Facturar sin iva
        '1 = Se va a facturar sin Iva
        '0 = Se va a facturar con Iva
        Dim shorSinIva As Integer = 1
        Dim lngPrecioVentaBruto, lngPrecioVentaNeto, lngTotalIva, varPrecioTmp As Decimal
        Dim lngTotal, lngTotalDescuento, lngTotalGravada, lngCantidad, precioV, lngIva As Decimal
        Dim strTotalIva As String
        Dim i As Integer
        Dim DescuentoItems As Decimal

        lngTotal = 0
        lngTotalIva = 0
        lngTotalDescuento = 0
        DescuentoItems = 0
        descuentogra = 0 ' acumulado solo descuentos item con iva
        descuentoexe = 0 ' acumulado solo descuentos iten sin iva (exentas)
        lngTotalGravada = 0
        lngCantidad = 0
        strTotalIva = "0"
        ' Example: lines with Gravada 200 and 100 and Iva 18 and 9 give a total of 300 and an IVA
        ' of 27, so the net stored in TxtMoneda8.Tag is 273.
        For i = 1 To dtDetalle.Rows.Count
            precioV = dtDetalle.Rows(i - 1)("Gravada")
            lngTotal = lngTotal + precioV
            precioV = dtDetalle.Rows(i - 1)("Iva")
            lngTotalIva = lngTotalIva + precioV
            ' A line with positive IVA counts as taxed for the discount split; any other line
            ' counts as exempt.
            If dtDetalle.Rows(i - 1)("Iva") > 0 Then
                descuentogra = descuentogra + CDec(dtDetalle.Rows(i - 1)("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(dtDetalle.Rows(i - 1)("Descuento"))
            End If
            precioV = dtDetalle.Rows(i - 1)("Descuento")
            lngTotalDescuento = lngTotalDescuento + precioV
            precioV = dtDetalle.Rows(i - 1)("cantidad")
            lngCantidad = lngCantidad + precioV

            'Agregado 03/09/15
            varPrecioTmp = 0
            ' Lines not yet invoiced contribute their amount minus their discount to
            ' DescuentoItems.
            If Not dtDetalle.Rows(i - 1)("Facturado") Then
                varPrecioTmp = CDec(dtDetalle.Rows(i - 1)("Gravada")) - CDec(dtDetalle.Rows(i - 1)("Descuento"))

            End If
            DescuentoItems = DescuentoItems + varPrecioTmp
            'Fin Add 03/09/15

        Next
        TxtMoneda10.TextoSQL(lngTotalDescuento) 'Total Descuento
        TxtMoneda9.TextoSQL(lngTotal) 'Gravada
        TxtMoneda8.TextoSQL(lngTotal) 'Exenta
        'Total iva por item
        lngTotalIva = System.Math.Round(lngTotalIva, canDecimales)
        If shorSinIva = 0 Then
            TxtMoneda11.Text = lngTotalIva
            lngIva = lngTotalIva
        Else
            TxtMoneda11.Text = lngTotalIva
            lngIva = lngTotalIva
        End If
        TxtMoneda11.TextoSQL(lngIva)
        ' The decimal becomes text in the current culture. Dots are dropped and commas become
        ' dots, so "1234,56" turns into "1234.56".
        strTotalIva = lngTotalIva
        strTotalIva = strTotalIva.Replace(".", "")
        strTotalIva = strTotalIva.Replace(",", ".")
        TxtMoneda11.Tag = strTotalIva
        ' shorSinIva is fixed at 1, so the net is always the total minus the rounded IVA.
        If shorSinIva = 1 Then
            lngPrecioVentaNeto = lngTotal - lngTotalIva
        Else : lngPrecioVentaNeto = lngTotal
        End If
        lngPrecioVentaNeto = System.Math.Round(lngPrecioVentaNeto, canDecimales)
        Dim strPrecioVentaNeto As String = lngPrecioVentaNeto
        strPrecioVentaNeto = strPrecioVentaNeto.Replace(".", "")
        strPrecioVentaNeto = strPrecioVentaNeto.Replace(",", ".")
        TxtMoneda8.Tag = strPrecioVentaNeto
        '----------------------------------------
    End Sub
    ''' <summary>
    ''' txtFocus carries a command in its text. Enter on a read-only price writes "linea" into it
    ''' and focuses it, and that focus saves the order. The text is then set to the second command,
    ''' so the second If runs right away and readies a new line; any later focus only repeats that
    ''' reset.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Dim codPresupuesto As Long
            ' Looks up the presupuesto still in state 0 for the client code of the selected mesa.
            codPresupuesto = funcion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "ESTADO = 0 AND CODCLIENTE", FlatComboBox1.SelectedValue, EmpCodigo)

            '-------------------------------------------------------------------------------------------------------
            If Not presupuesto.ActualizarPresupuestoGeneradoParaMesa(codPresupuesto, UsuCodigo, EmpCodigo, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, _
                                                TxtMoneda10.TxtMonedaBase, 0, dtDetalle, 1) Then
                Mensaje("No se puede actualizar la Mesa " & FlatComboBox1.GetItemText(FlatComboBox1.SelectedItem), WinPopup1)
            Else
                Mensaje("Pedido registrado en la mesa " & FlatComboBox1.GetItemText(FlatComboBox1.SelectedItem), WinPopup1)
                ' Lines are cleared only after a successful save; on failure they stay so the user
                ' can retry.
                dtDetalle.Clear()
            End If
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            AgregarNuevoDetalle()
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' "*" (code 42) opens the product search, and e.Handled keeps the asterisk out of the box. The
    ''' choice is copied only when the search returns a nonzero key. Enter on an empty code clears
    ''' the line; otherwise it moves to quantity.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        'asc es para convertir los tipo char
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        'asterisco para buscar por descripcion
        If KeyAscii = 42 Then
            Buscar_Tabla( _
            "PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", _
            "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", _
            "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                LimpiarDetalle()
            Else : TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter on the discount total moves to the IVA total.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resolves the typed code to a product and prepares the line. It loads costs, rates and
    ''' percentages into the hidden boxes, reads the quantity from the scale for weighed products,
    ''' and suggests the price with IVA already applied. Clearing filaPendiente first means the next
    ''' quantity validation appends a new line.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        filaPendiente = Nothing
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If TextBox9.Text <> "" Then
            ' A 13-character code that matches an active product's CODIGOORIGINAL is handled as a
            ' barcode with embedded quantity by CodigoBarra, which ends this validation.
            If TextBox9.Text.Length = 13 Then
                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1") > 0 Then
                    CodigoBarra()
                    Exit Sub
                End If
            End If
            ' The company code has the active-product condition appended, so only active products
            ' match by CODIGOBARRA. A miss gives Tag 0, which ends in the "does not exist" branch.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            'verificar si el producto es pesable
            If funcion.Validar_Tabla("isnull(PESABLE,0)", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) > 0 Then
                ' For weighed products the scale reading becomes the quantity, and the box is
                ' locked so it can't be typed over.
                leerBalanza()
                TxtMoneda3.ReadOnly = True
            Else
                TxtMoneda3.ReadOnly = False
            End If
            If Val(TextBox9.Tag) <> 0 Then
                If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                    productoDescuento = True
                    ' Discount products always get an editable price so that a negative amount can
                    ' be entered.
                    TxtMoneda4.ReadOnly = False
                Else
                    productoDescuento = False
                End If

                dtDatos.Rows.Clear()
                dtDatos = presupuesto.ProductoDatos(CLng(TextBox9.Tag))
                '--
                TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")
                DecimalProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda31.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
                TxtMoneda21.Text = CDec(dtDatos.Rows(0)("PORCENTAJEDESCUENTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0)("PORCENTAJEIVA"))
                TxtMoneda20.Text = CDec(dtDatos.Rows(0)("COHEFICIENTE"))
                '----
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)

                If productoDescuento = False Then
                    '-21-08-2012
                    TxtMoneda4.TextoSQL(SugerirPrecio(CLng(TextBox9.Tag), SucCodigo, CLng(TextBox14.Tag)))
                    If MODIFICAPRECIO = 0 And TxtMoneda4.Text = "0" And RetornarPrioridad = 0 Then
                        TxtMoneda4.TextoSQL(SugerirPrecio(CLng(TextBox9.Tag), 0, CLng(TextBox14.Tag)))
                    End If
                    PrecioSinIva = CDec(TxtMoneda4.Text)
                    ' INCREMENTA APROXIMADO LOS PRECIO IVA
                    precioventalista = CDec(TxtMoneda4.Text)

                    If ClienteExento = 1 Then
                        TxtMoneda4.TextoSQL(precioventalista)
                    Else
                        ' A coefficient of 0 would zero the price, so it is treated as 1. Example:
                        ' 1000 × 1.10 = 1100, rounded to canDecimales, and that becomes the list
                        ' price.
                        If CDec(TxtMoneda20.Text) = 0 Then
                            TxtMoneda20.Text = 1
                        End If
                        TxtMoneda4.TextoSQL(System.Math.Round(precioventalista * CDec(TxtMoneda20.Text), canDecimales))
                    End If
                    precioventalista = CDec(TxtMoneda4.Text)
                Else
                    ' A discount line starts at quantity 1 and price 0, waiting for the negative
                    ' amount to be typed.
                    If TxtMoneda3.Text = "" Then
                        TxtMoneda3.TextoSQL(1)
                    End If
                    '26-07-2013
                    TxtMoneda4.TextoSQL(0)
                End If
                If TxtMoneda3.Text <> "" Then
                    Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                    Dim precio As Decimal = CDec(TxtMoneda4.Text)
                    ' With MODIFICAPRECIO = 2 the price may not go below the list price. The same
                    ' check is repeated in TxtMoneda4_Validated.
                    If MODIFICAPRECIO = 2 Then
                        If precio < precioventalista Then
                            MsgBox("El precio ingresado no puede ser menor al precio de lista", MsgBoxStyle.Information, "Detalle de Mesa")
                            TxtMoneda4.TextoSQL(precioventalista)
                            TxtMoneda4.Focus()
                        End If
                    End If
                End If
            Else
                MsgBox("El codigo de producto no existe", MsgBoxStyle.Information, "Detalle de Mesa")
                LimpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the LePeso.dll sequence: model, mode, then open port. If the open returns a status
    ''' below 1, the quantity is emptied and no read happens. Once the port is open, the Finally
    ''' closes it even if reading fails.
    ''' </summary>
    Private Sub leerBalanza()
        'inicializar Balanza
        Dim ptrModelo As System.IntPtr
        ptrModelo = New System.IntPtr(MODELOBAL)
        _AlteraModeloBalanca(ptrModelo)
        Dim ptrModoOperacao As System.IntPtr
        ptrModoOperacao = New System.IntPtr(MODOBAL)
        _AlteraModoOperacao(ptrModoOperacao)
        Dim Status As Integer
        Status = _AbrePortaSerial(PUERTOBAL)
        If Status < 1 Then
            MessageBox.Show("Conexión fallida: " & PUERTOBAL)
            TxtMoneda3.Text = ""
            Exit Sub
        End If
        Try
            Dim vstrPeso As String
            Dim MiStringBuilder As New System.Text.StringBuilder()
            MiStringBuilder.Append(_LePeso())
            vstrPeso = MiStringBuilder.ToString()
            ' Only a reply longer than 18 characters is cut: up to six characters starting at
            ' index 19, trimmed. Shorter replies are parsed whole.
            If vstrPeso.Length > 18 Then
                vstrPeso = vstrPeso.Substring(19, Math.Min(6, vstrPeso.Length - 19)).Trim
            End If
            Dim vdecValorCantidad As Decimal
            Try
                ' On a parse failure the message is shown and the quantity stays 0.
                vdecValorCantidad = Decimal.Parse(vstrPeso)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            TxtMoneda3.TextoSQL(vdecValorCantidad.ToString("##,##0.####"))
        Finally
            _FechaPortaSerial()
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the discount total box recomputes every total.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    Public Sub AgregarNuevoDetalle()
        LimpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Splits the 13-character code into parts. Characters 2–6 are the product code with leading
    ''' zeros dropped, 7–8 the whole quantity, and 9–11 the fraction, padded with "0". Example:
    ''' "2000123015500" gives product "123" and "01,5500", which is 1.55 with comma decimals. The
    ''' product's own barcode replaces the typed text and is validated again. The quantity
    ''' validation then adds the line, and focus goes to price only when it can be edited and is not
    ''' a positive number.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim cadena As String = TextBox9.Text
        Dim codigoProducto As String = cadena.Substring(2, 5).TrimStart("0"c)
        Dim CantidadStr As String = cadena.Substring(7, 2)
        Dim Decimales As String = cadena.Substring(9, 3) & "0"
        Dim Cantidad As Decimal = CDec(CantidadStr & "," & Decimales)
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "ISNUMERIC(CODIGOBARRA) = 1 AND CAST(CODIGOBARRA AS NUMERIC)", codigoProducto, EmpCodigo)
        TextBox9_Validated(Nothing, Nothing)
        If TextBox9.Text.Equals("") Then
            LimpiarDetalle()
            TextBox9.Focus()
        Else
            TxtMoneda3.TextoSQL(Cantidad)
            TxtMoneda3_Validated(Nothing, Nothing)
            If TxtMoneda3.Text.Equals("") Then
                LimpiarDetalle()
                TextBox9.Focus()
            Else
                If MODIFICAPRECIO = 0 Then
                    TextBox9.Focus()
                Else
                    If Not IsNumeric(TxtMoneda4.Text) Then
                        TxtMoneda4.Focus()
                    ElseIf CDec(TxtMoneda4.Text) <= 0 Then
                        TxtMoneda4.Focus()
                    Else
                        TextBox9.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' If the dialog closes without an enabled mesa, nothing changes. Otherwise the chosen mesa is
    ''' stored and the combo is reloaded so that mesa is selected.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim dialogoMesario As New Mesarapida
        dialogoMesario.ShowDialog()
        If Not IsNothing(dialogoMesario.dmHabilitada) Then
            setDetalleMesa(dialogoMesario.dmHabilitada)
            dialogoMesario.Dispose()
        Else
            dialogoMesario.Dispose()
            Exit Sub
        End If
        cargarMesas()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Up and Down both move from the product code to quantity.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                '---------------------------------------------
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from quantity to price.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Finishes the quantity and adds the line. An empty quantity means 1. Nothing is added while
    ''' the price is still empty. When STOCKNEGATIVO is 0, no stock clears the quantity, and too
    ''' little stock caps it at the stock level; both leave without adding so the user can confirm.
    ''' A line already added for this product is rebuilt rather than duplicated.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(1)
        End If
        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        TxtMoneda3.TextoSQL(cantidad)
        Dim productoStock As Decimal = presupuesto.ProductoSucursal(CLng(TextBox9.Tag), SucCodigo)
        If productoStock = 0 And STOCKNEGATIVO = 0 Then
            MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!", MsgBoxStyle.Information, "Detalle de Mesa")
            TxtMoneda3.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If cantidad > productoStock And STOCKNEGATIVO = 0 Then
            MsgBox("Este producto no tiene suficiente existencia en esta Sucursal", MsgBoxStyle.Information, "Detalle de Mesa")
            TxtMoneda3.TextoSQL(productoStock)
            TxtMoneda3.Focus()
            Exit Sub
        End If
        Dim Precio As Decimal
        Precio = CDec(TxtMoneda4.Text)
        If filaPendiente Is Nothing Then MakeDataSet() Else ActualizarFilaPendiente()
    End Sub
    ''' <summary>
    ''' Enter on a read-only price saves the order through txtFocus; on an editable price it moves
    ''' to the amount box.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TxtMoneda4.ReadOnly = True Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda6.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Checks an edited price and rebuilds the pending line with it; nothing happens until both
    ''' quantity and price hold a value. A negative price is accepted only for a discount product
    ''' and only after the administrator dialog returns level 1. Any refusal clears the line.
    ''' </summary>
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then
            Exit Sub
        End If
        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim precio As Decimal = CDec(TxtMoneda4.Text)
        If CDec(TxtMoneda4.Text) < 0 Then
            ' agregado 03-10-2014
            ' NUEVO
            If productoDescuento = False Then
                MsgBox("Este producto no está configurado como descuento", MsgBoxStyle.Information, "Detalle de Mesa")
                LimpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If

            Dim msgPopupPrimero As String
            If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Detalle de Mesa") = MsgBoxResult.Ok Then
                Dim formAcesoAdministrador As New AccesoAdministrador
                formAcesoAdministrador.ShowDialog()
                formAcesoAdministrador.Dispose()
                If formAcesoAdministrador.NivelDevuelto = 1 Then
                    msgPopupPrimero = "Descuento concedido"
                    Mensaje(msgPopupPrimero, WinPopup1)
                    ' The authorised negative price goes into the existing line; the list-price
                    ' check below is skipped.
                    ActualizarFilaPendiente()
                    Exit Sub
                Else
                    msgPopupPrimero = "Descuento cancelado"
                    Mensaje(msgPopupPrimero, WinPopup1)
                    LimpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                msgPopupPrimero = "Descuento cancelado"
                Mensaje(msgPopupPrimero, WinPopup1)
                LimpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
            ' fin add 03-10-2014
        End If
        If MODIFICAPRECIO = 2 Then
            If precio < precioventalista Then
                MsgBox("El precio ingresado no puede ser menor al precio de lista", MsgBoxStyle.Information, "Detalle de Mesa")
                TxtMoneda4.TextoSQL(precioventalista)
                TxtMoneda4.Focus()
                Exit Sub
            End If
        End If
        ' Without a pending line, such as a price typed before the quantity was validated, this
        ' does nothing. The quantity validation will then add the line with this price.
        ActualizarFilaPendiente()
    End Sub
    'mostrar detalle del consumo de la mesa seleccionada
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim codCliente As Long = FlatComboBox1.SelectedValue
        mostrarDetalleRapida(codCliente)
    End Sub
    ''' <summary>
    ''' Fills a DetalleMesa with the client's name and number and the figures of its open
    ''' presupuesto: mozo, start time, last consumption time, pending total and total. It then shows
    ''' them in the MesaDetalle dialog.
    ''' </summary>
    Private Sub mostrarDetalleRapida(ByRef codCliente As Long)
        Dim dialogo As New MesaDetalle(1)
        Dim dm As New DetalleMesa
        dm.NombreMesa = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Str(codCliente), EmpCodigo)
        dm.ClienteCodigo = codCliente
        dm.ClienteDescripcion = funcion.Descripcion_Tabla("NOMBRE", "CLIENTES", "CODCLIENTE", Str(codCliente), EmpCodigo)
        dm.Presupuesto = sentmesa.getPresupuestoCodigo(dm.ClienteCodigo)
        dm.Mozo = sentmesa.getMozo(dm.Presupuesto)
        dm.TiempoInicial = sentmesa.getTiempoInicial(dm.Presupuesto)
        dm.TiempoUltimoConsumo = sentmesa.getTiempoUltimoConsumo(dm.Presupuesto)
        dm.setTotalConsumoPendiente(sentmesa.getTotalConsumoPendiente(dm.Presupuesto))
        dm.setTotalConsumo(sentmesa.getTotalConsumo(dm.Presupuesto))
        dialogo.setDetalleMesa(dm)
        dialogo.ShowDialog()
        dialogo.Dispose()
        ' Reloading selects vDetalleMesa's client again, or nothing if none was chosen, not the
        ' mesa that was just shown.
        cargarMesas()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds one order line from the entry boxes and appends it as the pending row. Example with
    ''' quantity 2, price 100, discount 10% and IVA 10%: unit discount 10, line discount 20, net
    ''' price 90, Gravada 200, IVA 2 × 90 × 10 / 100 = 18. The totals are recomputed at the end.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal codVenta As Long = 0, Optional ByVal lineaNumeroVenta As Long = 0, Optional ByVal facturado As Boolean = False)
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim precioVentaBruto As Decimal = CDec(TxtMoneda4.Text)
        Dim PrecioVentaNeto, Descuento, cantidadDescuento, PorDesc, varPrecioTmp, Exenta As Decimal
        Dim Gravada, Iva, PorcenComi, CostoPromedio, CostoUltimo, PorIva As Decimal
        Dim prodPorcentajeIva As Decimal = CDec(TxtMoneda19.Text) 'totales
        Dim cliPorcentajeIva As Decimal = CDec(TxtMoneda22.Text) 'detalle
        Dim prodCoeficienteDeIva As Decimal = CDec(TxtMoneda20.Text) 'totales
        Dim cliCoeficienteIva As Decimal = CDec(TxtMoneda23.Text) 'detalle

        Dim PorcenIvaVenta As Decimal
        Dim CoeficienteIvaVenta As Decimal
        varPrecioTmp = 0
        PorDesc = CDec(TxtMoneda21.Text)
        ' With CALCIVA = 1 an amount box holding exactly "0" takes the product's IVA rates, and
        ' anything else takes the client's. Otherwise the product's rates are always used.
        If CALCIVA = 1 Then
            If TxtMoneda6.Text = "0" Then
                CoeficienteIvaVenta = prodCoeficienteDeIva
                PorcenIvaVenta = prodPorcentajeIva
            Else
                CoeficienteIvaVenta = cliCoeficienteIva
                PorcenIvaVenta = cliPorcentajeIva
            End If
        Else
            CoeficienteIvaVenta = prodCoeficienteDeIva
            PorcenIvaVenta = prodPorcentajeIva
        End If
        ' With CALCDESC = 1 the discount percentage is 0; otherwise the product's
        ' PORCENTAJEDESCUENTO is used.
        If CALCDESC = 1 Then
            PorcenComi = varPrecioTmp
        Else
            PorcenComi = PorDesc
        End If

        Descuento = Decimal.Divide(precioVentaBruto * PorcenComi, 100) 'Descuento en porcentaje
        cantidadDescuento = Math.Round((Decimal.Divide(cantidad * precioVentaBruto * PorcenComi, 100)), canDecimales)
        PrecioVentaNeto = precioVentaBruto - Descuento

        ' An amount box holding exactly "0" makes the line exempt, with no taxed amount and no
        ' IVA. An empty box, as left by LimpiarDetalle and ActualizarFilaPendiente, gives a taxed
        ' line.
        If TxtMoneda6.Text = "0" Then
            Exenta = Math.Round((cantidad * precioVentaBruto), canDecimales)
            Gravada = 0
            Iva = 0
        Else
            Exenta = 0
            Gravada = Math.Round((cantidad * precioVentaBruto), canDecimales)
            Iva = Decimal.Divide(cantidad * PrecioVentaNeto * PorcenIvaVenta, 100)
        End If

        PrecioVentaNeto = System.Math.Round(PrecioVentaNeto, canDecimales)
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"
        CostoUltimo = TxtMoneda18.Text
        CostoPromedio = TxtMoneda31.Text

        'salida del costo
        If TextBox10.Tag <> codMoneda Then
            Dim varCost1, varCost2 As Decimal
            varCost1 = TxtMoneda15.Text
            varCost2 = 1
            TxtMoneda18.TextoSQL(System.Math.Round((Decimal.Divide((CDec(CostoUltimo) * varCost1), varCost2)), canDecimales))
            TxtMoneda31.TextoSQL(System.Math.Round((Decimal.Divide((CDec(CostoPromedio) * varCost1), varCost2)), canDecimales))
        End If

        ' The amount box shows the taxed amount, which is 0 for exempt lines. That text is stored
        ' below as both Gravada and Total.
        TxtMoneda6.TextoSQL(Gravada)
        '-----------------------------------------
        Dim varIndice, varNuevaLinea As Integer
        Dim ldr As DataRow

        ' The new row is appended last, so its position is Lin − 1. Example: two existing lines
        ' give Lin 3, stored at position 2.
        varIndice = dtDetalle.Rows.Count + 1
        varNuevaLinea = varIndice
        ldr = dtDetalle.NewRow

        ldr("Lin") = varNuevaLinea
        dtDetalle.Rows.Add(ldr)
        ' Remembered so that later quantity, price or discount edits replace this row instead of
        ' adding another.
        filaPendiente = ldr

        dtDetalle.Rows(varNuevaLinea - 1)("CodProducto") = TextBox9.Tag
        dtDetalle.Rows(varNuevaLinea - 1)("CodigoBarra") = TextBox9.Text
        dtDetalle.Rows(varNuevaLinea - 1)("Desproducto") = TextBox10.Text
        dtDetalle.Rows(varNuevaLinea - 1)("CodMoneda") = TextBox10.Tag
        dtDetalle.Rows(varNuevaLinea - 1)("Cantidad") = TxtMoneda3.Text
        dtDetalle.Rows(varNuevaLinea - 1)("precioventabruto") = TxtMoneda4.Text
        dtDetalle.Rows(varNuevaLinea - 1)("precioventaneto") = PrecioVentaNeto
        dtDetalle.Rows(varNuevaLinea - 1)("precioventalista") = precioventalista
        dtDetalle.Rows(varNuevaLinea - 1)("Costopromedio") = TxtMoneda31.Text
        dtDetalle.Rows(varNuevaLinea - 1)("CostoUltimo") = TxtMoneda18.Text
        dtDetalle.Rows(varNuevaLinea - 1)("PorIva") = PorcenIvaVenta
        dtDetalle.Rows(varNuevaLinea - 1)("PorDesc") = PorcenComi
        dtDetalle.Rows(varNuevaLinea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        dtDetalle.Rows(varNuevaLinea - 1)("Descuento") = cantidadDescuento
        dtDetalle.Rows(varNuevaLinea - 1)("Gravada") = TxtMoneda6.Text
        dtDetalle.Rows(varNuevaLinea - 1)("Iva") = Iva
        dtDetalle.Rows(varNuevaLinea - 1)("Total") = TxtMoneda6.Text
        dtDetalle.Rows(varNuevaLinea - 1)("CodVenta") = codVenta
        dtDetalle.Rows(varNuevaLinea - 1)("LineaNumeroVenta") = lineaNumeroVenta
        dtDetalle.Rows(varNuevaLinea - 1)("Facturado") = facturado
        dtDetalle.Rows(varNuevaLinea - 1)("ComandaNumero") = comandaNumero

        MakeTotales()
        '-----------------------------------------
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub Button2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Validated

    End Sub
End Class
End Namespace
