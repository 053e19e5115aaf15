' Windows form for quick order entry on an open restaurant table: the user picks a table in
' FlatComboBox1, enters products one line at a time, then saves the collected lines to that
' table's open budget record. Each line moves through chained focus and validation handlers. The
' product box resolves the product, loads its data into hidden boxes and suggests a price through
' SugerirPrecio. The quantity and price handlers then append or rebuild a row in dtDetalle through
' MakeDataSet, which refreshes the totals with MakeTotales. The most recently appended row is kept
' in filaPendiente, so later edits replace it instead of adding a second copy. Pressing Enter on a
' read-only price goes through txtFocus, whose text works as a command that saves dtDetalle and
' clears it.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Stock
Partial Public Class MesaDetalleRapida
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data access for product data, prices, stock and the budget update; most handlers below go
    ''' through it.
    ''' </summary>
    Dim presupuesto As New SentPresupuesto.Presupuesto
    Dim sentmesa As New SentMesa.Mesa
    Dim mr As Mesarapida
    Dim sentFuncion As New Funcion.Funcion
    Dim dtDatos As New DataTable
    ''' <summary>
    ''' Price rows of the current product, replaced on each SugerirPrecio call; each row carries
    ''' CODTIPOCLIENTE, CODMONEDA, CODPRIORIDAD and PRECIOVENTA.
    ''' </summary>
    Dim dtPrecio As DataTable
    ''' <summary>
    ''' Lines of the order being entered, built by MakeTable. Most columns are typed String, so
    ''' amounts are stored as text and converted back implicitly when MakeTotales sums them.
    ''' </summary>
    Dim dtDetalle As DataTable
    Dim CargarDatos As Boolean = True
    Dim ClienteExento As Integer
    ''' <summary>
    ''' List price of the current product after the coefficient is applied in TextBox9_Validated. It
    ''' is stored in each line and is the floor price when MODIFICAPRECIO is 2.
    ''' </summary>
    Dim precioventalista As Decimal
    Dim PrecioSinIva As Decimal
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Number of decimals used by every Math.Round of amounts; DecimalMoneda sets it to 0 or
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    Dim cantidadcuotas As Decimal
    ''' <summary>
    ''' Discount totals that MakeTotales splits between lines with IVA above zero and all other
    ''' lines.
    ''' </summary>
    Dim descuentogra, descuentoexe As Decimal
    ''' <summary>
    ''' Priority of the price row that SugerirPrecio picked, or 0 when no row matched;
    ''' TextBox9_Validated uses 0 to decide on a second lookup.
    ''' </summary>
    Public RetornarPrioridad As Integer
    ''' <summary>
    ''' Off-screen box that SugerirPrecio uses to round and format the chosen price; its Text
    ''' becomes the function's result, and DecimalPrecio sets its decimals.
    ''' </summary>
    Private txtPrecio As New TxtMoneda.TxtMoneda
    Private cotizacion1 As New TxtMoneda.TxtMoneda
    Private cotizacion2 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' True when the current product appears as PRODUCTODESCUENTO in VENTASCONFIG; only such
    ''' products accept a negative price in TxtMoneda4_Validated.
    ''' </summary>
    Private productoDescuento As Boolean
    ''' <summary>
    ''' Table whose ClienteCodigo preselects the combo in cargarMesas; set through setDetalleMesa.
    ''' </summary>
    Private vDetalleMesa As DetalleMesa
    ''' <summary>
    ''' Currency the order is priced in. Prices and costs in another currency are multiplied by a
    ''' rate before use.
    ''' </summary>
    Private codMoneda As Long = 1

    Private estado As Boolean
    Private UsuarioVenta As Long
    ''' <summary>
    ''' Copied into the ComandaNumero column of each new line; Limpiar resets it to an empty string.
    ''' </summary>
    Private comandaNumero As String
    ''' <summary>
    ''' Row that MakeDataSet last appended for the product being entered. LimpiarDetalle and
    ''' TextBox9_Validated set it to Nothing, so the next product starts a new row and the previous
    ''' one stays in dtDetalle.
    ''' </summary>
    Private filaPendiente As DataRow

    '---------------Para la balanza------------------------
    Const MODELOBAL = 3
    ''' <summary>
    ''' These scale constants are passed by leerBalanza as model, mode and port before each reading.
    ''' </summary>
    Const MODOBAL = 0
    Const PUERTOBAL = "COM2"

    ''' <summary>
    ''' Cdecl entry points in LePeso.dll. leerBalanza calls them in a fixed order: model, mode, open
    ''' port, read, close.
    ''' </summary>
    <DllImport("LePeso.dll", EntryPoint:="_AlteraModeloBalanca", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _AlteraModeloBalanca(ByVal modelo As IntPtr) As Integer
    End Function
    <DllImport("LePeso.dll", EntryPoint:="_AlteraModoOperacao", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _AlteraModoOperacao(ByVal modelo As IntPtr) As Integer
    End Function
    <DllImport("LePeso.dll", EntryPoint:="_FechaPortaSerial", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _FechaPortaSerial() As Integer
    End Function
    <DllImport("LePeso.dll", EntryPoint:="_AbrePortaSerial", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _AbrePortaSerial(ByVal canal As String) As Integer
    End Function
    ''' <summary>
    ''' The text this returns is cut by position in leerBalanza, not parsed by field.
    ''' </summary>
    <DllImport("LePeso.dll", EntryPoint:="_LePeso", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _LePeso() As String
    End Function

    ''' <summary>
    ''' MakeTable must run before Limpiar, because Limpiar clears dtDetalle's rows and would fail on
    ''' a table that does not yet exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTable()
        Limpiar()
        mr = New Mesarapida
    End Sub
    ''' <summary>
    ''' Paints a vertical light-to-dark steel blue gradient over the client area instead of a flat
    ''' background; any drawing error is swallowed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim fondo As Brush = Nothing
        Try
            fondo = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.LightSteelBlue, Color.SteelBlue, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(fondo, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed even if filling fails; it stays Nothing if its constructor
            ' threw.
            If Not fondo Is Nothing Then fondo.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Refresh repaints the whole form, so the gradient is redrawn to fit the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Labels and decimals come first, then the table list and the default price priority, so
    ''' TextBox14.Tag is ready before the first product lookup.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        cargarMesas()
        OrdenPrioridad()
        Me.TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Fills the table combo with the open tables of the company. If vDetalleMesa is set, its table
    ''' is preselected.
    ''' </summary>
    Private Sub cargarMesas()
        FlatComboBox1.DataBindings.Clear()
        Try
            FlatComboBox1.DataSource = sentFuncion.mesasAbiertas(EmpCodigo)
            ' The member paths start with Table., so the combo goes through the source's Table
            ' member before reading NOMBRE and CODIGO.
            FlatComboBox1.DisplayMember = "Table.NOMBRE"
            FlatComboBox1.ValueMember = "Table.CODIGO"
            If Not IsNothing(Me.vDetalleMesa) Then
                ' Preselects the table by its client code, because tables are identified by
                ' ClienteCodigo throughout this form.
                FlatComboBox1.SelectedValue = Me.vDetalleMesa.ClienteCodigo
            End If

        Catch ex As Exception
            ' On a failed load the combo is left empty and the error is shown; the form stays
            ' open.
            FlatComboBox1.DataSource = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Information, "Gestión rápida de Mesas")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the whole order between tables: the detail fields, dtDetalle, the totals and the
    ''' hidden per-product boxes.
    ''' </summary>
    Public Sub Limpiar()
        LimpiarDetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        ' All lines are dropped; unsaved lines are lost.
        dtDetalle.Rows.Clear()

        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""

        TxtMoneda10.Text = ""


        TxtMoneda11.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        ' These five are set to zero rather than emptied because MakeDataSet converts them with
        ' CDec, which needs a number.
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)

        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        EstadoDetalle = 0
        Me.estado = False
        Me.comandaNumero = ""
    End Sub

    ''' <summary>
    ''' Only stores the table; the combo picks it up at the next cargarMesas call.
    ''' </summary>
    Public Sub setDetalleMesa(ByRef dm As DetalleMesa)
        Me.vDetalleMesa = dm
    End Sub

    ''' <summary>
    ''' Sets the labels and the decimals of the quantity and percentage boxes. It also hides the
    ''' boxes that only hold per-product state, such as IVA percent, coefficient, costs and rates,
    ''' which MakeDataSet reads.
    ''' </summary>
    Private Sub Texto()
        Me.Label8.Text = "Producto*"
        Me.Label10.Text = "Cantidad"
        Me.Label11.Text = "Precio"
        Me.Label13.Text = "Gravada"
        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        Me.TextBox11.Visible = False
        Me.TextBox12.Visible = False
        Me.TextBox14.Visible = False
        Me.TextBox15.Visible = False
        Me.TextBox16.Visible = False
        Me.TxtMoneda2.Visible = False
        Me.TxtMoneda15.Visible = False
        Me.TxtMoneda18.Visible = False
        Me.TxtMoneda19.Visible = False
        Me.TxtMoneda20.Visible = False
        Me.TxtMoneda21.Visible = False
        Me.TxtMoneda22.Visible = False
        Me.TxtMoneda23.Visible = False
        Me.TxtMoneda24.Visible = False
        Me.TxtMoneda31.Visible = False
        Me.TxtMoneda32.Visible = False
        Me.TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Loads today's Cotizacion1Venta for the given currency into TxtMoneda24; SugerirPrecio
    ''' multiplies converted prices by this value.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCotizacion As New DataSet
        dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Now.ToShortDateString)
        Me.TxtMoneda24.DataBindings.Clear()
        ' The binding only pulls the rate into Text. It is cleared right away so the box is not
        ' left tied to the data set, and TextoSQL then reformats the value.
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub


    ''' <summary>
    ''' Same as CotizacionMonedaPrecio, but for the product's own currency in TextBox10.Tag.
    ''' TxtMoneda15 receives the rate that MakeDataSet uses to convert costs, so TextBox10.Tag must
    ''' be set first.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsCotizacion As New DataSet
        dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Now.ToShortDateString)
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(TxtMoneda15.Text)


    End Sub

    ''' <summary>
    ''' Looks up DECIMALES of codMoneda by NUMMONEDA. A stored 0 means whole amounts; any other
    ''' value gives CANDECIMALESIMPORTE decimals to canDecimales and to the amount and total boxes.
    ''' </summary>
    Public Sub DecimalMoneda()
        'para Moneda
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", codMoneda, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        Me.TxtMoneda4.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda32.TxtMonedaDecimales = canDecimales
    End Sub

    ''' <summary>
    ''' Rate boxes get CANDECIMALESIMPORTE decimals when the company's DecimalPrincipal is true, and
    ''' none otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda2.TxtMonedaDecimales = 0
            Me.TxtMoneda15.TxtMonedaDecimales = 0

        End If
    End Sub
    ''' <summary>
    ''' Cost boxes always show five decimals, whatever the currency.
    ''' </summary>
    Public Sub DecimalProducto()

        Me.TxtMoneda18.TxtMonedaDecimales = 5
        Me.TxtMoneda31.TxtMonedaDecimales = 5

    End Sub
    ''' <summary>
    ''' Unlike DecimalMoneda, this one looks the currency up by CODMONEDA. It sets the decimals of
    ''' the rate box and of txtPrecio for one price row.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)

        'para Moneda
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            Me.TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

    End Sub
    ''' <summary>
    ''' Puts the CODPRIORIDAD of the first row from OrdenPrioridad into TextBox14.Tag as the default
    ''' price priority.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dtResultado As New DataTable
            dtResultado = presupuesto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' An empty result throws here. The error is swallowed and TextBox14.Tag keeps its
            ' previous value.
            TextBox14.Tag = dtResultado.Rows(0)("CODPRIORIDAD")
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Picks a sale price for the product from its price rows. It runs up to seven passes over
    ''' dtPrecio, from the most specific match to the least, and stops at the first row that matches
    ''' a pass. Prices in another currency are multiplied by that row's rate and rounded to
    ''' canDecimales. The price is returned and its priority is left in RetornarPrioridad.
    ''' </summary>
    Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        dtPrecio = presupuesto.ProductoPrecio(CodProducto, EmpCodigo, CodSucursal)
        RetornarPrioridad = 0
        ' With no rows the price is 0; the seven passes then run without iterations and
        ' RetornarPrioridad stays 0.
        If dtPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If
        Dim i As Integer
        Dim ib As Integer = 1
        ' ib is the pass number, 1 to 6 for the match levels. A match sets ib to 7, and the
        ' increment below then ends the loop at 8.
        Do
            For i = 0 To dtPrecio.Rows.Count - 1
                ' Each row's decimals and rate are loaded before it is tested, so TxtMoneda24
                ' holds that row's own rate when a case converts its price.
                Me.DecimalPrecio(dtPrecio.Rows(i)("CODMONEDA"))
                Me.CotizacionMonedaPrecio(dtPrecio.Rows(i)("CODMONEDA"))
                RetornarPrioridad = 0

                Select Case ib
                    Case 1 'Select para cliente, moneda y codpriodidad
                        ' Pass 1 needs the order currency itself, so the price is used as stored
                        ' and not converted.
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = codMoneda And dtPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(dtPrecio.Rows(i)("PRECIOVENTA")))
                            RetornarPrioridad = dtPrecio.Rows(i)("CODPRIORIDAD")
                            ib = 7
                            Exit For
                        End If
                    Case 2 ' Select para Cliente, Codprioridad
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                            ' Pass 2 ignores currency and converts. Example: PRECIOVENTA 1.5 at
                            ' rate 7000 with canDecimales 0 gives Round(10500, 0) = 10500.
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(i)("CODPRIORIDAD")
                            ib = 7
                            Exit For
                        End If
                    Case 3 'Select para cliente,moneda y prioridad 0
                        ' Pass 3 is the same as pass 1 without the priority test.
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = codMoneda Then
                            txtPrecio.TextoSQL(CDec(dtPrecio.Rows(i)("PRECIOVENTA")))
                            RetornarPrioridad = dtPrecio.Rows(i)("CODPRIORIDAD")
                            ib = 7
                            Exit For
                        End If
                    Case 4 ' Select para cliente,moneda1
                        ' Passes 4 and 5 accept the currencies held in TextBox15.Tag and
                        ' TextBox16.Tag, converted with the row's rate.
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(i)("CODPRIORIDAD")
                            ib = 7
                            Exit For
                        End If
                    Case 5 ' Select para cliente,moneda2
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) And dtPrecio.Rows(i)("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(i)("CODPRIORIDAD")
                            ib = 7
                            Exit For
                        End If
                    Case 6 ' Select para cliente
                        ' Pass 6 matches on client type alone.
                        If dtPrecio.Rows(i)("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(i)("CODPRIORIDAD")
                            ib = 7
                            Exit For
                        End If
                    ' Reached only on the seventh pass, when no earlier pass matched. There is no
                    ' Exit For, so each row overwrites the price and the last row's converted
                    ' price wins.
                    Case Else
                        txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(i)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                        RetornarPrioridad = dtPrecio.Rows(i)("CODPRIORIDAD")
                End Select
            Next
            ib += 1
        Loop Until ib > 7
        ' The formatted text is converted back to Decimal on return, so txtPrecio's rounding is
        ' kept.
        Return txtPrecio.Text
    End Function
    ''' <summary>
    ''' Sums the lines of dtDetalle into the totals boxes. It also leaves text copies of the IVA and
    ''' of the total without IVA in the Tags of TxtMoneda11 and TxtMoneda8, which the budget update
    ''' reads.
    ''' </summary>
    Private Sub MakeTotales()

        Dim calculoIva As Integer = 1 'calcular iva no compuesto por la precio bruto
        Dim iva As Decimal
        Dim totalgravadas As Decimal = 0
        Dim totaliva As Decimal = 0
        Dim ivainclusivo As Decimal = 0
        Dim ivaincluido As Decimal = 0
        Dim ivaexcluido As Decimal = 0
        Dim totalcantidad As Decimal = 0
        Dim totaldescuentos As Decimal = 0
        Dim columnaSaldo, TotalGeneral As Decimal
        Dim temp As Decimal
        Dim i As Integer
        Dim porcendescneto As Decimal
        Dim porcenivaneto As Decimal
        Dim porcendesc As String
        Dim porceniva As String

        columnaSaldo = Decimal.Zero
        Me.descuentogra = Decimal.Zero
        Me.descuentoexe = Decimal.Zero

        ' Rows are walked 1-based, so each access uses i - 1.
        For i = 1 To dtDetalle.Rows.Count
            'total gravadas  -descuentos
            temp = dtDetalle.Rows(i - 1).Item("Gravada")
            totalgravadas += temp
            'totaliva
            temp = dtDetalle.Rows(i - 1).Item("Iva")
            totaliva += temp

            ' Discounts are split by whether the line carries IVA: above zero goes to
            ' descuentogra, zero or below to descuentoexe.
            If dtDetalle.Rows(i - 1).Item("Iva") > 0 Then
                Me.descuentogra += CDec(dtDetalle.Rows(i - 1).Item("Descuento"))
            Else
                Me.descuentoexe += CDec(dtDetalle.Rows(i - 1).Item("Descuento"))
            End If
            'Total Descuentos
            temp = dtDetalle.Rows(i - 1).Item("Descuento")
            totaldescuentos += temp

            'TotalCantidad
            temp = dtDetalle.Rows(i - 1).Item("cantidad")
            totalcantidad += temp
            temp = 0
            If Not CBool(dtDetalle.Rows(i - 1).Item("Facturado")) Then
                columnaSaldo = columnaSaldo + (CDec(dtDetalle.Rows(i - 1).Item("Gravada")) - CDec(dtDetalle.Rows(i - 1).Item("Descuento")))
            End If
        Next

        TxtMoneda10.TextoSQL(totaldescuentos)
        ' Both boxes show the gross sum of the Gravada column.
        TxtMoneda9.TextoSQL(totalgravadas)
        TxtMoneda8.TextoSQL(totalgravadas)

        totaliva = Math.Round(totaliva, canDecimales)
        If calculoIva = 0 Then
            Me.TxtMoneda11.Text = totaliva
            ivaincluido = totaliva
        Else
            Me.TxtMoneda11.Text = totaliva
            ivaincluido = totaliva
        End If
        ' The IVA total is rounded to canDecimales before it is shown.
        Me.TxtMoneda11.TextoSQL(CStr(ivaincluido))

        'Enviar Varibles Columnas Numeradores 

        Dim strVariable As String = totaliva
        ' Turns the culture-formatted number into a dot-decimal string. Under a comma-decimal
        ' culture, 1234,5 becomes 1234.5.
        strVariable = strVariable.Replace(".", "")
        strVariable = strVariable.Replace(",", ".")
        TxtMoneda11.Tag = strVariable


        If calculoIva = 1 Then
            ' The total sent with the order is the gross sum less IVA. Example: Gravada 20000 and
            ' IVA 1800 give 18200.
            TotalGeneral = totalgravadas - totaliva
        Else
            TotalGeneral = (totalgravadas)
        End If
        TotalGeneral = Math.Round(TotalGeneral, canDecimales)


        Dim strVariable2 As String = TotalGeneral
        strVariable2 = strVariable2.Replace(".", "")
        strVariable2 = strVariable2.Replace(",", ".")
        ' TxtMoneda8.Tag and TxtMoneda11.Tag are the values passed to
        ' ActualizarPresupuestoGeneradoParaMesa in txtFocus_GotFocus.
        TxtMoneda8.Tag = strVariable2

    End Sub

    Private Sub imprimirConsumoParaCocina()
        ' Sends the current lines, with the table's NombreMesa and Mozo, to the printer named in
        ' nombreImpresoraRemota.
        informe.imprimirDetalleMesaParaCocina(Me.vDetalleMesa.NombreMesa, Me.vDetalleMesa.Mozo, Me.dtDetalle, nombreImpresoraRemota)
    End Sub
    'fin metodos

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' txtFocus's text works as a command. TxtMoneda4_KeyPress sets linea to save the order,
        ' and the text is changed at once so the second If below also runs in this same call.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            ' Finds the code of the open budget (ESTADO = 0) of the selected table's client; that
            ' code is passed on as found.
            Dim codPresupuesto As Long = funcion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "ESTADO = 0 AND CODCLIENTE", CStr(Me.FlatComboBox1.SelectedValue), CStr(EmpCodigo))
            ' Sends the totals and all of dtDetalle; TxtMoneda8.Tag and TxtMoneda11.Tag come from
            ' the last MakeTotales.
            If Not Me.presupuesto.ActualizarPresupuestoGeneradoParaMesa(codPresupuesto, UsuCodigo, EmpCodigo, Me.TxtMoneda7.TxtMonedaBase, Me.TxtMoneda8.Tag, Me.TxtMoneda11.Tag, Me.TxtMoneda10.TxtMonedaBase, 0, dtDetalle, 1) Then
                MsgBox("No se puede actualizar la Mesa " & Me.FlatComboBox1.GetItemText(Me.FlatComboBox1.SelectedItem), MsgBoxStyle.Critical, "Gestión rápida de Mesas")
            Else
                MsgBox("Pedido registrado en la mesa " & Me.FlatComboBox1.GetItemText(Me.FlatComboBox1.SelectedItem), MsgBoxStyle.OkOnly, "Gestión rápida de Mesas")
                ' Lines are cleared only after a successful save, so a failed save keeps them and
                ' the user can try again.
                dtDetalle.Clear()
            End If
        End If

        ' The text stays agregarNuevoDetalle(), so any later focus on txtFocus only clears the
        ' detail fields and returns to the product box.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            AgregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The asterisk opens the product search, Enter moves on or clears, and NUL is swallowed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        'Borrar campos sgtes
        Dim key As Short = Asc(e.KeyChar)
        ' 42 is the asterisk; the key is marked handled so it does not appear in the box.
        If key = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            ' A non-zero Campo_clave_tablas means a product was chosen. Its code goes into Tag and
            ' its number into the text, and TextBox9_Validated handles them later.
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
            End If

            e.Handled = True
        End If

        If key = 13 Then
            ' Enter on an empty product box clears the line instead of moving to the quantity.
            If TextBox9.Text = "" Then
                LimpiarDetalle()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the discount box moves focus to the IVA box.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            Me.TxtMoneda11.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter does nothing here; only NUL is swallowed.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then


        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Resolves the typed product and loads its data into the detail and hidden boxes. It also sets
    ''' the suggested price, or reads the scale for sold-by-weight products.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' A new product always starts a new row, so the pending row is released.
        filaPendiente = Nothing
        ' MODIFICAPRECIO 0 locks the price; a discount product unlocks it again below.
        If Principal.MODIFICAPRECIO = 0 Then
            Me.TxtMoneda4.ReadOnly = True
        Else
            Me.TxtMoneda4.ReadOnly = False
        End If
        If TextBox9.Text = "" Then

        Else
            ' A 13-character entry that matches CODIGOORIGINAL is a weighed label. CodigoBarra
            ' decodes it and calls this handler again with the real barcode.
            If TextBox9.Text.Length = 13 Then
                ' The active-product filter is added to the company argument, so it becomes part
                ' of the lookup condition.
                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1") > 0 Then
                    Me.CodigoBarra()
                    Exit Sub
                End If
            End If
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            ' For products with PESABLE above zero, the quantity comes from the scale and cannot
            ' be typed.
            If funcion.Validar_Tabla("isnull(PESABLE,0)", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), CStr(EmpCodigo)) > 0 Then
                'Inicializamos la balanza
                leerBalanza()
                Me.TxtMoneda3.ReadOnly = True
            Else
                Me.TxtMoneda3.ReadOnly = False
            End If


            ' A Tag of 0 means no active product had this barcode.
            If Not (Val(TextBox9.Tag) = 0) Then

                If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                    Me.productoDescuento = True
                    Me.TxtMoneda4.ReadOnly = False

                Else
                    Me.productoDescuento = False
                End If


                dtDatos.Rows.Clear()
                ' The product's data replaces dtDatos. Its first row fills the description, the
                ' currency and the hidden cost, discount, IVA and coefficient boxes.
                dtDatos = presupuesto.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")
                Me.DecimalProducto()
                ' Must run after TextBox10.Tag is set, because the rate is looked up for that
                ' currency.
                Me.CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda31.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
                TxtMoneda21.Text = CDec(dtDatos.Rows(0)("PORCENTAJEDESCUENTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0)("PORCENTAJEIVA"))
                TxtMoneda20.Text = CDec(dtDatos.Rows(0)("COHEFICIENTE"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                If Not Me.productoDescuento Then
                    ' The price is first looked up for the current branch and the default
                    ' priority.
                    TxtMoneda4.TextoSQL(Me.SugerirPrecio(TextBox9.Tag, SucCodigo, TextBox14.Tag))
                    ' When prices are locked and nothing matched, a second lookup with branch 0 is
                    ' tried.
                    If Principal.MODIFICAPRECIO = 0 And TxtMoneda4.Text = "0" And Me.RetornarPrioridad = 0 Then
                        TxtMoneda4.TextoSQL(Me.SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag))
                    End If
                    Me.PrecioSinIva = TxtMoneda4.Text
                    Me.precioventalista = TxtMoneda4.Text

                    If Me.ClienteExento = 1 Then
                        Me.TxtMoneda4.TextoSQL(Me.precioventalista)
                    Else
                        ' A coefficient of 0 counts as 1. Example: list 10000 with coefficient 1.1
                        ' gives 11000 after rounding, and that becomes the list price.
                        If CDec(Me.TxtMoneda20.Text) = 0 Then Me.TxtMoneda20.Text = 1
                        Me.TxtMoneda4.TextoSQL(Math.Round((Me.precioventalista * CDec(Me.TxtMoneda20.Text)), canDecimales))
                    End If
                    Me.precioventalista = Me.TxtMoneda4.Text
                Else
                    ' Discount products default to quantity 1 and price 0, so the user types the
                    ' negative amount.
                    If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
                    TxtMoneda4.TextoSQL(0)
                End If

                If TxtMoneda3.Text <> "" Then
                    Dim cantidad, precio As Decimal
                    cantidad = CDec(TxtMoneda3.Text)
                    precio = CDec(TxtMoneda4.Text)
                    ' With MODIFICAPRECIO 2 a price below the list price is reset to the list
                    ' price.
                    If Principal.MODIFICAPRECIO = 2 Then
                        If precio < Me.precioventalista Then
                            MsgBox("El precio ingresado no puede ser menor al precio de lista", MsgBoxStyle.Information, "Detalle de Mesa")
                            TxtMoneda4.TextoSQL(Me.precioventalista)
                            TxtMoneda4.Focus()
                        End If
                    End If

                End If
            Else
                ' Unknown or inactive code: the line is cleared and focus returns to the product
                ' box.
                MsgBox("El codigo de producto no existe", MsgBoxStyle.Information, "Detalle de Mesa")
                LimpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads one weight from the scale into the quantity box. The port is opened and closed around
    ''' each reading.
    ''' </summary>
    Private Sub leerBalanza()
        'Inicializamos la balanza
        Dim modelo As New IntPtr(MODELOBAL)
        _AlteraModeloBalanca(modelo)

        Dim modo As New IntPtr(MODOBAL)
        _AlteraModoOperacao(modo)
        Dim erro As Integer = _AbrePortaSerial(PUERTOBAL)

        ' A result below 1 from opening the port counts as a failed connection; the quantity is
        ' cleared and nothing is read.
        If erro < 1 Then
            MessageBox.Show("Conexión fallida: " + PUERTOBAL)
            TxtMoneda3.Text = ""
            Exit Sub
        End If

        Dim resultado As New StringBuilder
        resultado.Append(_LePeso())
        Dim cadena As String = resultado.ToString()

        ' The weight is taken from position 19, up to six characters and trimmed. A 25-character
        ' reply gives characters 19 to 24; a 20-character reply gives only one.
        If cadena.Length > 18 Then
            cadena = cadena.Substring(19, Math.Min(6, cadena.Length - 19)).Trim()


        End If

        Dim decValue As Decimal
        Try

            ' If parsing fails, the error is shown and decValue stays 0, so the quantity is set to
            ' 0.
            decValue = Decimal.Parse(cadena)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The weight is written with up to four decimals and thousands grouping.
        TxtMoneda3.TextoSQL(decValue.ToString("##,##0.####"))
        _FechaPortaSerial()
    End Sub

    ''' <summary>
    ''' Editing the discount total recomputes all totals from dtDetalle.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Defines the columns of dtDetalle. MakeDataSet fills them by name, and the budget update
    ''' receives the table as built here.
    ''' </summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("dtDetalle")
        Dim Colum0 As New DataColumn("Lin", GetType(System.Int64))
        Dim Colum1 As New DataColumn("CodProducto", GetType(System.String))
        Dim Colum2 As New DataColumn("CodigoBarra", GetType(System.String))
        Dim Colum3 As New DataColumn("Desproducto", GetType(System.String))
        Dim Colum4 As New DataColumn("CodMoneda", GetType(System.String))
        Dim Colum5 As New DataColumn("Cantidad", GetType(System.String))
        Dim Colum6 As New DataColumn("Precioventabruto", GetType(System.String))
        Dim Colum7 As New DataColumn("Precioventaneto", GetType(System.String))
        Dim Colum8 As New DataColumn("Precioventalista", GetType(System.String))
        Dim Colum9 As New DataColumn("Costopromedio", GetType(System.String))
        Dim Colum10 As New DataColumn("CostoUltimo", GetType(System.String))
        Dim Colum11 As New DataColumn("PorIva", GetType(System.String))
        Dim Colum12 As New DataColumn("PorDesc", GetType(System.String))
        Dim Colum13 As New DataColumn("Porcencomi", GetType(System.String))
        Dim Colum14 As New DataColumn("Descuento", GetType(System.String))
        Dim Colum15 As New DataColumn("Exenta", GetType(System.String))
        Dim Colum16 As New DataColumn("Gravada", GetType(System.String))
        Dim Colum17 As New DataColumn("Iva", GetType(System.String))
        Dim Colum18 As New DataColumn("Total", GetType(System.String))
        Dim Colum19 As New DataColumn("CodVenta", GetType(System.Int64))
        Dim Colum20 As New DataColumn("LineaNumeroVenta", GetType(System.Int64))
        Dim Colum21 As New DataColumn("Facturado", GetType(System.Boolean))
        Dim Colum22 As New DataColumn("Imprimir", GetType(System.Boolean))
        Dim Colum23 As New DataColumn("ComandaNumero", GetType(System.String))
        dtDetalle.Columns.Add(Colum0)
        dtDetalle.Columns.Add(Colum1)
        dtDetalle.Columns.Add(Colum2)
        dtDetalle.Columns.Add(Colum3)
        dtDetalle.Columns.Add(Colum4)
        dtDetalle.Columns.Add(Colum5)
        dtDetalle.Columns.Add(Colum6)
        dtDetalle.Columns.Add(Colum7)
        dtDetalle.Columns.Add(Colum8)
        dtDetalle.Columns.Add(Colum9)
        dtDetalle.Columns.Add(Colum10)
        dtDetalle.Columns.Add(Colum11)
        dtDetalle.Columns.Add(Colum12)
        dtDetalle.Columns.Add(Colum13)
        dtDetalle.Columns.Add(Colum14)
        dtDetalle.Columns.Add(Colum15)
        dtDetalle.Columns.Add(Colum16)
        dtDetalle.Columns.Add(Colum17)
        dtDetalle.Columns.Add(Colum18)
        dtDetalle.Columns.Add(Colum19)
        dtDetalle.Columns.Add(Colum20)
        dtDetalle.Columns.Add(Colum21)
        dtDetalle.Columns.Add(Colum22)
        dtDetalle.Columns.Add(Colum23)
    End Sub
    ''' <summary>
    ''' Builds one line from the detail boxes and appends it to dtDetalle. It works out the
    ''' discount, the gross amount and the IVA, converts the costs into the order currency,
    ''' remembers the row in filaPendiente and refreshes the totals.
    ''' </summary>
    Private Sub MakeDataSet(ByVal codVenta As Long, ByVal lineaNumeroVenta As Long, ByVal facturado As Boolean)

        '------------------------------------------------------
        Dim saldo, precio, canti, porcenIva, saldobruto, porcenIvaNeto, descuentonumerador, descuentoxuni, porcendesc, porcenDescNeto As Decimal
        Dim coeficienteIva, coeficiente, porcenIvaLinea, porcenDescLinea As Decimal
        Dim enpesos As Decimal
        Dim costopromedio, ultimocosto As Decimal
        Dim columnaSaldo1, columnaSaldo2 As Decimal
        ' Callers reach this only after TxtMoneda3 and TxtMoneda4 hold values, because
        ' TxtMoneda3_Validated and TxtMoneda4_Validated check both.
        canti = CDec(TxtMoneda3.Text)
        precio = CDec(TxtMoneda4.Text)

        porcenIva = CDec(Me.TxtMoneda19.Text)
        porcenIvaNeto = CDec(Me.TxtMoneda22.Text)
        coeficienteIva = CDec(Me.TxtMoneda20.Text)
        porcenDescNeto = CDec(Me.TxtMoneda23.Text)
        columnaSaldo1 = Decimal.Zero

        porcendesc = CDec(Me.TxtMoneda21.Text)

        ' With CALCIVA 1 and a line amount not equal to 0, the net IVA and discount boxes take the
        ' place of the product's own values.
        If Principal.CALCIVA = 1 Then
            If Me.TxtMoneda6.Text = "0" Then
                coeficiente = coeficienteIva
                porcenIvaLinea = porcenIva
            Else
                coeficiente = porcenDescNeto
                porcenIvaLinea = porcenIvaNeto
            End If
        Else
            coeficiente = coeficienteIva
            porcenIvaLinea = porcenIva
        End If

        ' With CALCDESC 1 the percent comes from columnaSaldo1, which is zero here, so the line
        ' gets no percentage discount.
        If Principal.CALCDESC = 1 Then
            porcenDescLinea = columnaSaldo1


        Else
            porcenDescLinea = porcendesc
        End If


        ' Example: quantity 2, price 10000 and 10 percent give 1000 per unit, a line discount of
        ' 2000 and a net unit price of 9000.
        descuentoxuni = (precio * porcenDescLinea) / 100
        descuentonumerador = Math.Round(((canti * precio) * porcenDescLinea) / 100, canDecimales)
        '---------------------------------------------------------------------------------------

        columnaSaldo2 = precio - descuentoxuni

        ' LimpiarDetalle and ActualizarFilaPendiente leave TxtMoneda6 empty, not "0", so the usual
        ' path is the Else branch with gross amount and IVA.
        If Me.TxtMoneda6.Text = "0" Then
            saldo = Math.Round(((canti * precio)), canDecimales)
            saldobruto = Decimal.Zero
            enpesos = Decimal.Zero
        Else
            saldo = Decimal.Zero
            saldobruto = Math.Round(((canti * precio)), canDecimales)
            ' IVA is charged on the discounted price. Example: 2 × 9000 × 10 / 100 = 1800.
            enpesos = ((canti * columnaSaldo2) * porcenIvaLinea) / 100
        End If
        columnaSaldo2 = Math.Round(columnaSaldo2, canDecimales)
        ' Empty cost boxes count as zero, so CDec does not fail.
        If Me.TxtMoneda18.Text = "" Then Me.TxtMoneda18.Text = "0"
        If Me.TxtMoneda31.Text = "" Then Me.TxtMoneda31.Text = "0"
        ultimocosto = CDec(Me.TxtMoneda18.Text)
        costopromedio = CDec(Me.TxtMoneda31.Text)
        ' Costs in another currency are multiplied by the product rate and written back into the
        ' boxes. A second call would convert them again, which is why ActualizarFilaPendiente sets
        ' the rate to 1 first.
        If Me.TextBox10.Tag <> Me.codMoneda Then
            Dim temp1 As Decimal = CDec(Me.TxtMoneda15.Text)
            Dim temp2 As Decimal = 1
            Me.TxtMoneda18.TextoSQL(Math.Round((ultimocosto * temp1) / temp2, canDecimales))
            Me.TxtMoneda31.TextoSQL(Math.Round((costopromedio * temp1) / temp2, canDecimales))
        End If

        ' The gross amount goes back into TxtMoneda6 and is used as both Gravada and Total for the
        ' line.
        Me.TxtMoneda6.TextoSQL(saldobruto)


        Dim dr As DataRow
        ' Rows.Add appends, so the new row sits at index nroLinea - 1 and is filled by that index
        ' after it is added.
        Dim nroLinea As Integer = dtDetalle.Rows.Count + 1

        dr = dtDetalle.NewRow
        dr("Lin") = nroLinea

        dtDetalle.Rows.Add(dr)
        ' Remembered so later price or quantity edits replace this row instead of adding another.
        filaPendiente = dr
        dtDetalle.Rows(nroLinea - 1)("CodProducto") = TextBox9.Tag
        dtDetalle.Rows(nroLinea - 1)("CodigoBarra") = TextBox9.Text
        dtDetalle.Rows(nroLinea - 1)("Desproducto") = TextBox10.Text
        dtDetalle.Rows(nroLinea - 1)("CodMoneda") = TextBox10.Tag
        dtDetalle.Rows(nroLinea - 1)("Cantidad") = TxtMoneda3.Text
        dtDetalle.Rows(nroLinea - 1)("precioventabruto") = TxtMoneda4.Text
        dtDetalle.Rows(nroLinea - 1)("precioventaneto") = columnaSaldo2
        dtDetalle.Rows(nroLinea - 1)("precioventalista") = Me.precioventalista

        dtDetalle.Rows(nroLinea - 1)("Costopromedio") = TxtMoneda31.Text

        dtDetalle.Rows(nroLinea - 1)("CostoUltimo") = Me.TxtMoneda18.Text

        dtDetalle.Rows(nroLinea - 1)("PorIva") = porcenIvaLinea
        dtDetalle.Rows(nroLinea - 1)("PorDesc") = porcenDescLinea
        ' Commission percent is read from the product at the moment the line is built.
        dtDetalle.Rows(nroLinea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        dtDetalle.Rows(nroLinea - 1)("Descuento") = descuentonumerador
        dtDetalle.Rows(nroLinea - 1)("Gravada") = TxtMoneda6.Text
        dtDetalle.Rows(nroLinea - 1)("Iva") = enpesos
        dtDetalle.Rows(nroLinea - 1)("Total") = TxtMoneda6.Text
        dtDetalle.Rows(nroLinea - 1)("CodVenta") = codVenta
        dtDetalle.Rows(nroLinea - 1)("LineaNumeroVenta") = lineaNumeroVenta
        dtDetalle.Rows(nroLinea - 1)("Facturado") = facturado
        dtDetalle.Rows(nroLinea - 1)("ComandaNumero") = Me.comandaNumero
        ' Totals are refreshed after every added or rebuilt line.
        Me.MakeTotales()

    End Sub
    ''' <summary>
    ''' Clears the detail fields and returns to the product box for the next line; lines already in
    ''' dtDetalle are kept.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()
        LimpiarDetalle()

        TextBox9.Focus()
    End Sub
    ' funcion solo para limpiar los campos del detalle
    Private Sub LimpiarDetalle()
        ' Restores the price lock that a discount product may have lifted.
        If Principal.MODIFICAPRECIO = 0 Then
            Me.TxtMoneda4.ReadOnly = True
        Else
            Me.TxtMoneda4.ReadOnly = False
        End If
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        ' Without a pending row, the next quantity validation appends a new line instead of
        ' replacing this one.
        filaPendiente = Nothing

    End Sub
    ' The line added when the quantity was validated is added again with the quantity, price or
    ' discount entered afterwards, as it was first added: costs already converted, amount box empty.
    Private Sub ActualizarFilaPendiente()
        ' A row already taken out of dtDetalle is Detached and is not removed a second time.
        If filaPendiente Is Nothing OrElse filaPendiente.RowState = DataRowState.Detached Then Exit Sub
        dtDetalle.Rows.Remove(filaPendiente)
        ' Setting the rate to 1 means MakeDataSet multiplies the already converted costs by one.
        TxtMoneda15.TextoSQL(1)
        TxtMoneda6.Text = ""
        ' The rebuilt row is appended at the end with Lin set to the current row count plus one.
        MakeDataSet(0, 0, False)
    End Sub
    Private Sub Imprimir()
    End Sub
    ''' <summary>
    ''' Decodes a weighed label. Characters 2–6 give the product code without leading zeros, 7–8 the
    ''' kilograms and 9–11 the grams. Example: 2100042015507 gives product 42 and quantity 01,5500,
    ''' that is 1.55.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim codigo As String
        Dim codProducto As String
        Dim kg As String
        Dim gr As String
        Dim cant As Decimal


        codigo = TextBox9.Text

        'Separando los datos del Codigo de Barra

        codProducto = codigo.Substring(2, 5).TrimStart("0")

        Dim mod1 As Long
        kg = codigo.Substring(7, 2)
        gr = codigo.Substring(9, 3) & "0"
        ' The quantity is built as text with a comma, so its conversion to Decimal depends on a
        ' comma-decimal culture.
        cant = kg & "," & gr
        ' Finds the barcode whose numeric value equals the decoded product code; an empty result
        ' means no match.
        Me.TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "ISNUMERIC(CODIGOBARRA) = 1 AND CAST(CODIGOBARRA AS NUMERIC)", codProducto, EmpCodigo)

        ' The product handler is called directly, because the barcode was set in code and no
        ' validation event fires.
        TextBox9_Validated(Nothing, Nothing)
        If TextBox9.Text.Equals("") Then
            LimpiarDetalle()
            TextBox9.Focus()
        Else
            Me.TxtMoneda3.TextoSQL(cant)
            ' The quantity handler is also called directly, so the weighed line is added without
            ' the user pressing Enter.
            TxtMoneda3_Validated(Nothing, Nothing)
            If TxtMoneda3.Text.Equals("") Then
                LimpiarDetalle()
                TextBox9.Focus()
            Else
                ' Focus goes back to the product box when the price is locked or already positive;
                ' otherwise the user is asked for a price.
                If Principal.MODIFICAPRECIO = 0 Then
                    TextBox9.Focus()
                Else
                    If Not IsNumeric(TxtMoneda4.Text) Then
                        TxtMoneda4.Focus()
                    Else
                        If CDec(TxtMoneda4.Text) > 0 Then
                            TextBox9.Focus()
                        Else
                            TxtMoneda4.Focus()
                        End If
                    End If
                End If


            End If
        End If
    End Sub
    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub lblMesa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' After the dialog closes, its dmHabilitada becomes vDetalleMesa. The combo is then reloaded
    ''' so that table appears and is selected.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        mr.ShowDialog()
        setDetalleMesa(mr.dmHabilitada)
        cargarMesas()
    End Sub
    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged
    End Sub
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
    Private Sub TextBox9_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        ' Both arrow keys move to the quantity box.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter in the quantity box moves to the price box.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda4.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        ' Up returns to the product box and Down goes on to the price box.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checks stock for the quantity, then adds the line or rebuilds the pending one.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim Cantidad As Decimal
        Dim StockActual As Decimal
        ' An empty quantity defaults to 1.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(1)
        End If
        ' With no price yet, no line is built; this happens when the quantity is left before a
        ' price was set.
        If TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        Cantidad = CDec(TxtMoneda3.Text)
        TxtMoneda3.TextoSQL(Cantidad)
        ' Stock is read for the current branch. STOCKNEGATIVO 0 forbids selling beyond it.
        StockActual = presupuesto.ProductoSucursal(TextBox9.Tag, SucCodigo)
        ' With zero stock the quantity is cleared and no line is added.
        If StockActual = 0 And STOCKNEGATIVO = 0 Then
            MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!", MsgBoxStyle.Information, "Detalle de Mesa")
            TxtMoneda3.Text = ""
            TxtMoneda3.Focus()
        Else
            ' A quantity above stock is capped to the stock and refocused. No line is added until
            ' the capped value passes the next validation.
            If Cantidad > StockActual And STOCKNEGATIVO = 0 Then
                MsgBox("Este producto no tiene suficiente existencia en esta Sucursal", MsgBoxStyle.Information, "Detalle de Mesa")
                TxtMoneda3.TextoSQL(StockActual)
                TxtMoneda3.Focus()
            Else
                Dim precio As Decimal
                precio = CDec(TxtMoneda4.Text)
                ' The first valid quantity appends the line; later ones replace the pending row.
                If filaPendiente Is Nothing Then MakeDataSet(0, 0, False) Else ActualizarFilaPendiente()
            End If
        End If
    End Sub
    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged
    End Sub
    ''' <summary>
    ''' Enter on a locked price saves the order through txtFocus; on an editable price it moves to
    ''' the amount box.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            If Me.TxtMoneda4.ReadOnly Then
                Me.txtFocus.Text = "linea"
                Me.txtFocus.Focus()
            Else
                Me.TxtMoneda6.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown


    End Sub
    ''' <summary>
    ''' A negative price is a discount and needs a discount product plus an administrator; a
    ''' positive price is checked against the list price. Both then rebuild the pending row.
    ''' </summary>
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then
        Else
            If Me.TxtMoneda4.Text = "" Then Exit Sub

            Dim cant As Decimal = CDec(Me.TxtMoneda3.Text)
            Dim precio As Decimal = CDec(Me.TxtMoneda4.Text)
            ' A negative price is taken as a discount entry.
            If CDec(Me.TxtMoneda4.Text) < 0 Then
                ' ingreso de descuentos
                If Not Me.productoDescuento Then
                    MsgBox("Este producto no está configurado como descuento", MsgBoxStyle.Information, "Detalle de Mesa")
                    LimpiarDetalle()
                    TextBox9.Focus()
                Else
                    ' The user can cancel before the administrator dialog is shown; cancelling
                    ' clears the line.
                    If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Detalle de Mesa") = MsgBoxResult.Ok Then
                        Dim accesoAdmin As New AccesoAdministrador
                        accesoAdmin.ShowDialog()
                        accesoAdmin.Dispose()
                        ' Only NivelDevuelto 1 allows the discount; any other level clears the
                        ' line.
                        If Not (accesoAdmin.NivelDevuelto = 1) Then
                            Mensaje("Descuento cancelado", Me.WinPopup1)
                            LimpiarDetalle()
                            TextBox9.Focus()
                        Else
                            Mensaje("Descuento concedido", Me.WinPopup1)
                            ' The pending row is rebuilt with the negative price, so the discount
                            ' line replaces it.
                            ActualizarFilaPendiente()
                        End If
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)
                        LimpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            Else
                'PRINCIPAL.MODIFICAPRECIO, "PARAMOTRO PARA MODIFICAR PRECIO DE LISTA
                'VALOR = 0 NO SE PUEDE MODIFICAR
                'VALOR = 1 SE PUEDE MODIFICAR LO PUEDE CUALQUIER USUARIO
                If Principal.MODIFICAPRECIO = 2 Then
                    ' With MODIFICAPRECIO 2 a price below the list price is reset, and the row
                    ' below is rebuilt with the restored price.
                    If precio < Me.precioventalista Then
                        MsgBox("El precio ingresado no puede ser menor al precio de lista", MsgBoxStyle.Information, "Detalle de Mesa")
                        TxtMoneda4.TextoSQL(Me.precioventalista)
                        TxtMoneda4.Focus()
                    End If

                End If
                ' Does nothing when no line is pending, for example when the quantity was never
                ' validated.
                ActualizarFilaPendiente()

            End If


        End If
    End Sub
    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged
    End Sub
    Private Sub TxtMoneda3_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged
    End Sub
    Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.Validated
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The combo's value is the client code that identifies the table.
        Dim codCliente As Long = Me.FlatComboBox1.SelectedValue
        Me.mostrarDetalleRapida(codCliente)

    End Sub
    ''' <summary>
    ''' Fills a DetalleMesa from the client and its budget, then shows it in a MesaDetalle dialog.
    ''' </summary>
    Private Sub mostrarDetalleRapida(ByRef codCliente As Long)
        Dim md As New MesaDetalle(1)
        Dim dm As New DetalleMesa
        ' The table name comes from the client's NUMCLIENTE.
        dm.NombreMesa = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Str(codCliente), EmpCodigo)
        dm.ClienteCodigo = codCliente
        dm.ClienteDescripcion = funcion.Descripcion_Tabla("NOMBRE", "CLIENTES", "CODCLIENTE", Str(codCliente), EmpCodigo)
        ' The budget code is read first, because the waiter, the times and the totals are all
        ' looked up from it.
        dm.Presupuesto = Me.sentmesa.getPresupuestoCodigo(dm.ClienteCodigo)
        dm.Mozo = Me.sentmesa.getMozo(dm.Presupuesto)
        dm.TiempoInicial = Me.sentmesa.getTiempoInicial(dm.Presupuesto)
        dm.TiempoUltimoConsumo = Me.sentmesa.getTiempoUltimoConsumo(dm.Presupuesto)
        dm.setTotalConsumoPendiente(Me.sentmesa.getTotalConsumoPendiente(dm.Presupuesto))
        dm.setTotalConsumo(Me.sentmesa.getTotalConsumo(dm.Presupuesto))
        md.setDetalleMesa(dm)
        md.ShowDialog()
        ' The dialog is disposed after it closes, so nothing from it is kept.
        md.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing does not save; lines not yet sent are dropped with the form.
        Me.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

    End Sub

    Private Sub TxtMoneda24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda24.TextChanged

    End Sub

End Class
End Namespace
