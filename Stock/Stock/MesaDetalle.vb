' Edits the order lines of one mesa. It opens or reloads the mesa's presupuesto and lets the user
' enter products by code, by search or from a scale label. Each line is priced and checked, then
' kept in the in-memory dtDetalle table bound to dgDetalle, and Button1 writes the lines back and
' prints them. The caller must hand over the DetalleMesa through setDetalleMesa before the form
' loads, because Texto and VerificarMesa read it during Load. A line passes through
' TextBox9_Validated (product lookup and suggested price), TxtMoneda3_Validated (stock and
' side-dish rules) and txtmoneda4_Validated (price limits); Enter on the last field puts "linea"
' in the hidden txtFocus box, whose GotFocus handler commits the line through AgregarDetalle,
' MakeDataSet and MakeTotales. The TxtMoneda and TextBox controls, hidden or not, also carry
' working values between these steps, and EstadoDetalle = 2 makes the next commit overwrite the
' grid's current row instead of appending one.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Namespace Stock
Partial Public Class MesaDetalle

    ''' <summary>
    ''' Creating, deleting and updating the mesa's presupuesto go through this object, as do reads
    ''' of stored lines, product rows, price rows, branch stock and the priority list.
    ''' </summary>
    Private presupuesto As New SentPresupuesto.Presupuesto
    ''' <summary>
    ''' Used for the menu-permission check in dgDetalle_MouseUp before a line may be deleted.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Product row for the code in TextBox9.Tag, replaced on each TextBox9_Validated; only row 0 is
    ''' read.
    ''' </summary>
    Private dtDatos As New DataTable
    ''' <summary>
    ''' Price rows of the current product, filled at the start of SugerirPrecio and scanned there
    ''' pass by pass.
    ''' </summary>
    Private dtPrecio As DataTable
    ''' <summary>
    ''' The mesa's lines as shown in dgDetalle. MakeTable creates it in the constructor, and its
    ''' table name must stay "dtDetalle" to match the MappingName in MakeDataStyle. Most amount
    ''' columns hold text, so every reader converts the values back to Decimal.
    ''' </summary>
    Private dtDetalle As DataTable
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Set from each stored line in CargarDetalle. A value of 1 skips the coefficient on the
    ''' suggested price, sends every amount to the Exenta column and zeroes IVA in MakeDataSet.
    ''' </summary>
    Private ClienteExento As Integer
    ''' <summary>
    ''' List price after the coefficient, set in TextBox9_Validated or from a stored line. With
    ''' MODIFICAPRECIO = 2 a typed price below it is put back to it, and MakeDataSet stores it in
    ''' the Precioventalista column.
    ''' </summary>
    Private precioventalista As Decimal
    Private PrecioSinIva As Decimal
    ''' <summary>
    ''' A value of 2 means the entry fields hold the grid's current row (set by CargarLinea), so the
    ''' next MakeDataSet overwrites that row; any other value appends. It goes back to 0 after the
    ''' overwrite, after a delete and in Limpiar.
    ''' </summary>
    Private EstadoDetalle As Integer
    ''' <summary>
    ''' Decimal places used when rounding amounts. It starts at 0, so amounts round to whole units,
    ''' and only DecimalMoneda changes it.
    ''' </summary>
    Private canDecimales As Integer
    Private cantidadcuotas As Decimal
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    ''' <summary>
    ''' Priority of the price row SugerirPrecio chose, or 0 when no row matched. TextBox9_Validated
    ''' reads it to decide whether to retry with sucursal 0.
    ''' </summary>
    Public RetornarPrioridad As Integer
    ''' <summary>
    ''' Off-screen TxtMoneda that holds the price SugerirPrecio builds. DecimalPrecio sets its
    ''' decimals for each price row, and the function returns its Text.
    ''' </summary>
    Private txtPrecio As New TxtMoneda.TxtMoneda
    Private cotizacion1 As New TxtMoneda.TxtMoneda
    Private cotizacion2 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' True when the product's code appears in VENTASCONFIG.PRODUCTODESCUENTO. Only then may a line
    ''' carry a negative price, and the price starts at 0 with the field editable.
    ''' </summary>
    Private productoDescuento As Boolean
    Private vDetalleMesa As DetalleMesa
    ''' <summary>
    ''' Sale currency, fixed at 1. Price rows in this currency are taken without conversion, and
    ''' products in another currency get their costs converted in MakeDataSet.
    ''' </summary>
    Private codMoneda As Long = 1
    ''' <summary>
    ''' Becomes True after a line is added or deleted. Button1 writes the presupuesto and prints
    ''' only when it is True; Limpiar resets it.
    ''' </summary>
    Private estado As Boolean
    Private UsuarioVenta As Long
    ''' <summary>
    ''' Comanda text copied into each line added or overwritten afterwards. It is emptied by
    ''' Limpiar, typed with Alt+C, or taken from stored lines or from the clicked row.
    ''' </summary>
    Private comandaNumero As String
    Private Const MODELOBAL As Integer = 3
    Private Const MODOBAL As Integer = 0
    ''' <summary>
    ''' Port name passed to _AbrePortaSerial in leerBalanza; the failure message there also names
    ''' COM2, so the two must change together.
    ''' </summary>
    Private Const PUERTOBAL As String = "COM2"

    ''' <summary>
    ''' Native cdecl entry points of LePeso.dll. leerBalanza calls them in this order:
    ''' _AlteraModeloBalanca, _AlteraModoOperacao, _AbrePortaSerial, _LePeso, and _FechaPortaSerial
    ''' at the end.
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
    ''' The reply is marshalled as an ANSI string; leerBalanza cuts the quantity out of it.
    ''' </summary>
    <DllImport("LePeso.dll", EntryPoint:="_LePeso", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function _LePeso() As String
    End Function

    ''' <summary>
    ''' Builds the empty form. The gestionRapida argument only chooses which button answers Esc.
    ''' </summary>
    Public Sub New(Optional ByVal gestionRapida As Integer = 0)
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        ' MakeTable must run first, because Limpiar clears dtDetalle's rows and would throw on a
        ' table that does not exist yet.
        Call MakeTable()
        Call Limpiar()

        ' Esc presses the CancelButton. With gestionRapida 0 that is Button1, which saves and
        ' prints pending changes; with any other value it is Button2, which warns and closes.
        If gestionRapida = 0 Then
            CancelButton = Button1
        Else
            CancelButton = Button2
        End If
    End Sub

#Region "Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Fills the client area with a vertical LightSteelBlue to SteelBlue gradient in place of the
    ''' plain background. A drawing error is swallowed, and the brush is disposed in Finally whether
    ''' or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, Color.LightSteelBlue, Color.SteelBlue, LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not (brush Is Nothing) Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style on each resize, because the Desproducto column width is the form
    ''' width minus 890. Errors are ignored and the form repaints anyway.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Call MakeDataStyle()
        Catch ex As Exception
        End Try
        MyBase.Refresh()
    End Sub

    ''' <summary>
    ''' Order matters. Texto reads vDetalleMesa for the caption, OrdenPrioridad fills TextBox14.Tag,
    ''' which SugerirPrecio later uses as the priority, and VerificarMesa then opens a new
    ''' presupuesto or loads the stored lines.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call OrdenPrioridad()
        Call VerificarMesa()
    End Sub

#End Region

    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If Not e.Alt Then Exit Sub
        If e.KeyCode = Keys.I Then
            If Not FlatCheckBox1.Enabled Then Exit Sub
            If FlatCheckBox1.Checked Then
                FlatCheckBox1.Checked = False
            Else
                FlatCheckBox1.Checked = True
            End If
        Else
            If e.KeyCode = Keys.C Then Call agregarNumeroComanda()
        End If
    End Sub

    ''' <summary>
    ''' Resets the whole form: caption, entry fields, totals, grid binding and dtDetalle rows, plus
    ''' EstadoDetalle, estado and comandaNumero. dtDetalle must already exist.
    ''' </summary>
    Public Sub Limpiar()
        lblMesa.Text = ""
        Call LimpiarDetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dtDetalle.Rows.Clear()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.TextoSQL(0)
        TxtMoneda20.TextoSQL(0)
        TxtMoneda21.TextoSQL(0)
        TxtMoneda22.TextoSQL(0)
        TxtMoneda23.TextoSQL(0)
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        ' FlatCheckBox1 feeds each line's Imprimir column, so it is enabled only when
        ' nombreImpresoraRemota names a printer.
        If nombreImpresoraRemota = "" Then
            Me.FlatCheckBox1.Enabled = False
        Else
            Me.FlatCheckBox1.Enabled = True
        End If
        EstadoDetalle = 0
        estado = False
        comandaNumero = ""
        Me.Label2.Text = "PRESIONE ALT + C PARA INGRESAR COMANDA"
    End Sub

    ''' <summary>
    ''' Only stores the reference; the object must be set before Load, because Texto and
    ''' VerificarMesa read it, and VerificarMesa writes the presupuesto number and Mozo back into
    ''' it.
    ''' </summary>
    Public Sub setDetalleMesa(ByRef dm As DetalleMesa)
        vDetalleMesa = dm
    End Sub

    ''' <summary>
    ''' Sets the caption from the mesa name and Mozo, the labels, the decimals of the quantity
    ''' fields and the larger fonts of the total fields.
    ''' </summary>
    Private Sub Texto()
        lblMesa.Text = "MESA Nº " & vDetalleMesa.NombreMesa
        If vDetalleMesa.Mozo <> "" Then lblMesa.Text &= " ATENDIDA POR " & vDetalleMesa.Mozo
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        ' The quantity field and the hidden fields TxtMoneda19 to TxtMoneda23 take
        ' CANDECIMALESCANTIDAD decimal places.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' These controls stay hidden but still carry working values: TxtMoneda19 the
        ' PORCENTAJEIVA, TxtMoneda20 the COHEFICIENTE, TxtMoneda21 the PORCENTAJEDESCUENTO,
        ' TxtMoneda18 and TxtMoneda31 the two costs, and TxtMoneda15 and TxtMoneda24 exchange
        ' rates.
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
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda9.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda10.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda11.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' When getEstado is True the mesa is opened: a Mozo is picked and a presupuesto created for
    ''' the mesa's client. Otherwise the stored lines are reloaded.
    ''' </summary>
    Private Sub VerificarMesa()
        If vDetalleMesa.getEstado Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Mozo", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Buscar_Tabla leaves the chosen key in Campo_clave_tablas and its description in
            ' Campo_descripcion_tablas. A key of 0 means nothing was picked, and the form closes.
            If Campo_clave_tablas = 0 Then
                Me.Refresh()
                MsgBox("Debe seleccionar un Mozo", MsgBoxStyle.Information, "Detalle de Mesa")
                Me.Close()
            Else
                vDetalleMesa.Presupuesto = presupuesto.GenerarPresupuestoParaMesa(UsuCodigo, EmpCodigo, SucCodigo, vDetalleMesa.ClienteCodigo, Campo_clave_tablas)
                vDetalleMesa.Mozo = Campo_descripcion_tablas
                ' A returned presupuesto number of 0 means the mesa could not be opened, and the
                ' form closes.
                If vDetalleMesa.Presupuesto = 0 Then
                    MsgBox("No se puede inicializar la Mesa " & vDetalleMesa.NombreMesa, MsgBoxStyle.Critical, "Detalle de Mesa")
                    Me.Close()
                Else
                    lblMesa.Text &= " ATENDIDA POR " & Campo_descripcion_tablas
                    Me.TextBox9.Focus()
                End If
            End If
        Else
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Binding Text to Table.Cotizacion1Venta copies the first row's rate into the box; clearing
    ''' the binding keeps that text, and TextoSQL reformats it. SugerirPrecio multiplies converted
    ''' prices by this value.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Now.ToShortDateString)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add("Text", ds, "Table.Cotizacion1Venta")
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    ''' <summary>
    ''' Same binding step for the product's own currency, kept in TextBox10.Tag. The rate lands in
    ''' TxtMoneda15, which MakeDataSet uses to convert costs.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Now.ToShortDateString)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add("Text", ds, "Table.Cotizacion1Venta")
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' Looks up DECIMALES of the sale currency by NUMMONEDA. A result of 0 makes every amount field
    ''' whole; anything else gives CANDECIMALESIMPORTE places, and canDecimales follows for
    ''' rounding.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", codMoneda, EmpCodigo) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda32.TxtMonedaDecimales = canDecimales
    End Sub

    ''' <summary>
    ''' Both exchange-rate fields get CANDECIMALESIMPORTE places when DecimalPrincipal is True for
    ''' the company, and whole numbers otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda2.TxtMonedaDecimales = 0
            TxtMoneda15.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Both cost fields show five decimal places, whatever the currency settings are.
    ''' </summary>
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub

    ''' <summary>
    ''' Decimals for the price being suggested follow the price row's currency, looked up by
    ''' CODMONEDA, whereas DecimalMoneda looks the sale currency up by NUMMONEDA.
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
    ''' Takes CODPRIORIDAD of the first row returned as the priority for price suggestions. Any
    ''' error, an empty result included, is swallowed and leaves TextBox14.Tag unset.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Dim dt As DataTable
        Try
            dt = New DataTable
            dt = presupuesto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.Tag = dt.Rows(0).Item("CODPRIORIDAD")
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Picks a price from the product's price rows in up to seven passes. Each pass loosens the
    ''' match, and the first row that matches ends the search. Passes 1 and 3 take PRECIOVENTA as
    ''' stored; the others multiply it by the row currency's rate and round to canDecimales. The
    ''' result also sets RetornarPrioridad.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        dtPrecio = presupuesto.ProductoPrecio(CodProducto, EmpCodigo, CodSucursal)
        RetornarPrioridad = 0
        ' With no price rows both loops do nothing, and the result is the 0 set here.
        If dtPrecio.Rows.Count = 0 Then txtPrecio.TextoSQL(0)
        ' Pass tests, all requiring the client type: 1, sale currency and priority; 2, priority;
        ' 3, sale currency; 4, currency in TextBox15.Tag; 5, currency in TextBox16.Tag; 6, nothing
        ' more; 7, any row at all.
        For cPrioridad As Integer = 1 To 7
            For c As Integer = 0 To dtPrecio.Rows.Count - 1
                ' Decimals and rate are reloaded for every row in every pass, so TxtMoneda24 holds
                ' the rate of the row being tested when a converting case uses it.
                Call DecimalPrecio(dtPrecio.Rows(c).Item("CODMONEDA"))
                Call CotizacionMonedaPrecio(dtPrecio.Rows(c).Item("CODMONEDA"))
                RetornarPrioridad = 0
                Select Case cPrioridad
                    Case 1
                        ' Val of TextBox11's text gives the client type. Limpiar empties it, and
                        ' Val of empty text is 0.
                        If dtPrecio.Rows(c).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) _
                        And dtPrecio.Rows(c).Item("CODMONEDA") = codMoneda _
                        And dtPrecio.Rows(c).Item("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(dtPrecio.Rows(c).Item("PRECIOVENTA")))
                            RetornarPrioridad = dtPrecio.Rows(c).Item("CODPRIORIDAD")
                            ' Setting cPrioridad to 7 and leaving the row loop makes the outer
                            ' Next step past 7, so the first match in the most specific pass wins.
                            cPrioridad = 7
                            Exit For
                        End If
                    Case 2
                        If dtPrecio.Rows(c).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) _
                        And dtPrecio.Rows(c).Item("CODPRIORIDAD") = CodPrioridad Then
                            ' Example: a row with price 10 in another currency whose rate is 7000,
                            ' with canDecimales 0, fails pass 1 on currency and gives 70000 here
                            ' if its priority matches.
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(c).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(c).Item("CODPRIORIDAD")
                            cPrioridad = 7
                            Exit For
                        End If
                    Case 3
                        If dtPrecio.Rows(c).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) _
                        And dtPrecio.Rows(c).Item("CODMONEDA") = codMoneda Then
                            txtPrecio.TextoSQL(CDec(dtPrecio.Rows(c).Item("PRECIOVENTA")))
                            RetornarPrioridad = dtPrecio.Rows(c).Item("CODPRIORIDAD")
                            cPrioridad = 7
                            Exit For
                        End If
                    Case 4
                        If dtPrecio.Rows(c).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) _
                        And dtPrecio.Rows(c).Item("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(c).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(c).Item("CODPRIORIDAD")
                            cPrioridad = 7
                            Exit For
                        End If
                    Case 5
                        If dtPrecio.Rows(c).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) _
                        And dtPrecio.Rows(c).Item("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(c).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(c).Item("CODPRIORIDAD")
                            cPrioridad = 7
                            Exit For
                        End If
                    Case 6
                        If dtPrecio.Rows(c).Item("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(c).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                            RetornarPrioridad = dtPrecio.Rows(c).Item("CODPRIORIDAD")
                            cPrioridad = 7
                            Exit For
                        End If
                    Case Else
                        ' Reached only when passes 1 to 6 found nothing. This pass tests nothing
                        ' and never leaves early, so the last row in dtPrecio sets the price and
                        ' RetornarPrioridad.
                        txtPrecio.TextoSQL(Math.Round((CDec(dtPrecio.Rows(c).Item("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / 1), canDecimales))
                        RetornarPrioridad = dtPrecio.Rows(c).Item("CODPRIORIDAD")
                End Select
            Next
        Next
        ' The Text is converted to Decimal on return.
        Return txtPrecio.Text
    End Function

    ''' <summary>
    ''' Sums dtDetalle into the total fields and prepares the Tag strings that Button1 sends to the
    ''' presupuesto update. Totals come only from the stored rows, so it must run after every row
    ''' change.
    ''' </summary>
    Private Sub MakeTotales()
        Dim cMoneda As Integer = 1
        Dim iva As Decimal
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim totalDescuento As Decimal
        Dim totaliva As Decimal
        Dim cantidad As Decimal
        Dim cantidadPedido As Decimal
        Dim cantWork As Decimal
        Dim preciomoneda As Decimal
        Dim cantidadporcentaje As Decimal
        Dim cantidaddescuento As Decimal
        Dim i As Integer
        Dim total As Decimal
        Dim total_decimal As Decimal
        Dim totalConsumoSinDecimal As Decimal
        Dim totalFacturado As Decimal
        total = 0
        descuentogra = 0
        descuentoexe = 0

        totalConsumoSinDecimal = 0
        With dtDetalle
            ' Amounts are stored as text and converted on each read.
            For i = 1 To .Rows.Count
                cantWork = .Rows(i - 1).Item("Exenta")
                exenta += cantWork
                cantWork = .Rows(i - 1).Item("Gravada")
                gravada += cantWork
                cantWork = .Rows(i - 1).Item("Iva")
                totaliva += cantWork
                ' A row with positive Iva counts its discount toward descuentogra; any other row
                ' counts toward descuentoexe.
                If .Rows(i - 1).Item("Iva") > 0 Then
                    descuentogra += .Rows(i - 1).Item("Descuento")
                Else
                    descuentoexe += .Rows(i - 1).Item("Descuento")
                End If
                cantWork = .Rows(i - 1).Item("Descuento")
                cantidaddescuento += cantWork
                cantWork = .Rows(i - 1).Item("cantidad")
                cantidadPedido += cantWork
                cantWork = 0
                ' Only rows not yet billed (Facturado False) add Exenta plus Gravada minus
                ' Descuento to totalConsumoSinDecimal, which TxtMoneda1 shows.
                If Not .Rows(i - 1).Item("Facturado") Then
                    totalConsumoSinDecimal += (CDec(dtDetalle.Rows(i - 1).Item("Exenta")) + CDec(dtDetalle.Rows(i - 1).Item("Gravada"))) - CDec(dtDetalle.Rows(i - 1).Item("Descuento"))
                End If
            Next i
        End With
        TxtMoneda10.TextoSQL(cantidaddescuento)
        TxtMoneda9.TextoSQL(exenta + gravada)
        TxtMoneda7.TextoSQL(exenta)
        TxtMoneda8.TextoSQL(gravada)
        ' IVA is rounded once on the total. MakeDataSet stores each line's IVA unrounded.
        totaliva = Math.Round(totaliva, canDecimales)
        If cMoneda = 0 Then
            TxtMoneda11.Text = totaliva
            iva = totaliva
        Else
            TxtMoneda11.Text = totaliva
            iva = totaliva
        End If
        TxtMoneda11.TextoSQL(iva)
        Dim valor_iva As String
        valor_iva = CStr(totaliva)
        ' Dots are removed and commas become dots, so under a culture with a comma decimal
        ' separator 1234,5 becomes 1234.5 for the Tag.
        valor_iva = valor_iva.Replace(".", "")
        valor_iva = valor_iva.Replace(",", ".")
        TxtMoneda11.Tag = valor_iva
        Dim Si As String
        ' cMoneda is fixed at 1, so this branch runs and TxtMoneda8.Tag carries Gravada minus IVA:
        ' 110000 taxed with 10000 IVA gives 100000.
        If cMoneda = 1 Then
            cantidadporcentaje = (gravada - totaliva)
        Else
            cantidadporcentaje = gravada
        End If
        cantidadporcentaje = Math.Round(cantidadporcentaje, canDecimales)
        Si = CStr(cantidadporcentaje)
        Si = Si.Replace(".", "")
        Si = Si.Replace(",", ".")
        TxtMoneda8.Tag = Si
        ' Net total: 132000 gross with 2000 of discount shows 130000.
        TxtMoneda12.TextoSQL(((exenta + gravada) - cantidaddescuento))
        TxtMoneda1.TextoSQL(totalConsumoSinDecimal)
    End Sub

    ''' <summary>
    ''' Hands the mesa name, the Mozo, every line of dtDetalle and the remote printer name to
    ''' informe, which does the printing.
    ''' </summary>
    Private Sub imprimirConsumoParaCocina()
        informe.imprimirDetalleMesaParaCocina(vDetalleMesa.NombreMesa, vDetalleMesa.Mozo, dtDetalle, nombreImpresoraRemota)
    End Sub

    ''' <summary>
    ''' The typed text becomes comandaNumero and is stamped on lines committed afterwards.
    ''' Cancelling the InputBox gives empty text, which restores the prompt label.
    ''' </summary>
    Private Sub agregarNumeroComanda()
        comandaNumero = InputBox("Ingrese Número", "Comanda", "")
        If comandaNumero.Length > 100 Then
            MsgBox("", MsgBoxStyle.Information, "")
        Else
            If comandaNumero = "" Then
                Me.Label2.Text = "PRESIONE ALT + C PARA INGRESAR COMANDA"
            Else
                Me.Label2.Text = "COMANDA Nº " & comandaNumero
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the form and decides how to save first. A mesa with no lines has its presupuesto
    ''' deleted; a mesa with lines is written back and printed only if a line was added or deleted
    ''' here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If dtDetalle.Rows.Count = 0 Then
            Call presupuesto.EliminarPresupuestoGeneradoParaMesa(vDetalleMesa.Presupuesto)
        Else
            ' When estado is False nothing was changed in this session, and the form closes
            ' without writing.
            If estado Then

                ' Sends the exempt total, the Tags MakeTotales built for the taxed base and IVA,
                ' the discount total and the whole dtDetalle.
                If presupuesto.ActualizarPresupuestoGeneradoParaMesa(vDetalleMesa.Presupuesto, UsuCodigo, EmpCodigo, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, 0, dtDetalle, 0) = False Then
                    MsgBox("No se puede actualizar la Mesa " & vDetalleMesa.NombreMesa, MsgBoxStyle.Critical, "Detalle de Mesa")
                End If

                ' Printing runs even when the update reported failure.
                imprimirConsumoParaCocina()

            End If
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' The hidden txtFocus box acts as a dispatcher keyed by its text. "linea" commits the line.
    ''' The text is switched to "agregarNuevoDetalle()" before AgregarDetalle runs, so after a
    ''' successful add the second block also clears the entry fields. When AgregarDetalle rejects
    ''' the quantity it sets "nolimpia", and the fields are kept for correction.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call AgregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call AgregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clicking a row loads it into the entry fields for editing and offers to delete it. Billed
    ''' rows are refused. Any error, such as a click with no current row, is swallowed, and focus
    ''' always returns to TextBox9.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        'determinando valores
        Try
            Call LimpiarDetalle()
            If dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Facturado") Then
                MsgBox("Esta línea ya fue facturada y no puede ser modificada ni eliminada", MsgBoxStyle.Critical, "Detalle de Mesa")
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            Else
                dgDetalle.Select(dgDetalle.CurrentRowIndex)
                ' CargarLinea sets EstadoDetalle to 2, so even after answering No, the next commit
                ' overwrites this row.
                Call CargarLinea()
                If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Detalle de Mesa") = MsgBoxResult.Yes Then
                    Dim f As New AccesoAutorizado
                    f.ShowDialog()
                    ' AccesoAutorizado sets its Tag to True when credentials were given. The user
                    ' in TextBox1.Tag must also hold the "ELIMINAR DETALLE MESA" option; a result
                    ' of 0 means no access.
                    If f.Tag = True Then
                        ModuloCodigo = "ELIMINAR DETALLE MESA"
                        If sentFuncion.Entrar_OpciondeMenu(f.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                            MsgBox("Acceso Denegado... Usted no puede eliminar esta linea Verifique con el Administrador !!!", MsgBoxStyle.Critical, "Control de Acceso")
                            f.Dispose()
                            Exit Sub
                        Else
                            Call EliminarDetalle()
                        End If
                    End If
                    f.Dispose()
                End If
            End If
        Catch ex As Exception
        Finally
            TextBox9.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' An asterisk (42) opens the product search and is not typed into the box. Enter (13) moves to
    ''' the quantity, or on an empty code clears the line and moves to Button1.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then 'Buscar Productos Asterisco
            ' The search lists only active products of the company. A chosen key of 0 leaves the
            ' field unchanged.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                Call LimpiarDetalle()
                Button1.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter on the price commits the line when the price is read-only; otherwise it moves to the
    ''' amount field, where Enter commits.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TxtMoneda4.ReadOnly = True Then
                ' txtFocus.Text must be set before Focus, because the GotFocus handler dispatches
                ' on that text.
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down on the code field both move to the quantity; on the quantity Up goes back and
    ''' Down moves to the price.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda3.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Resolves the typed code to a product and fills the hidden product fields and the suggested
    ''' price. It also fills the line amounts when a quantity is present. An empty code does nothing
    ''' beyond resetting the price field's read-only state.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' MODIFICAPRECIO 0 locks the price; any other value lets the user type it.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        If TextBox9.Text = "" Then Exit Sub
        ' A 13-character code that matches an active product's CODIGOORIGINAL is handled as a
        ' scale label by CodigoBarra, which sets code and quantity itself.
        If TextBox9.Text.Length = 13 Then
            If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1") > 0 Then
                CodigoBarra()
                Exit Sub
            End If
        End If
        ' Otherwise the code is matched against CODIGOBARRA, and TextBox9.Tag gets the product
        ' key, or 0 when nothing matches.
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

        ' Products flagged PESABLE take their quantity from the scale before the price is worked
        ' out.
        If funcion.Validar_Tabla("isnull(PESABLE,0)", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), EmpCodigo) > 0 Then

            Call leerBalanza()

        End If

        If Val(TextBox9.Tag) = 0 Then
            MsgBox("El codigo de producto no existe", MsgBoxStyle.Information, "Detalle de Mesa")
            Call LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        Dim w As Decimal
        Dim porcentaje As Decimal
        Dim exe As Decimal
        Dim gra As Decimal
        Dim FlagSucursal As Long
        Dim DescontaIva As Long
        Dim Facturado As Boolean
        Dim cantidad As Decimal
        Dim preciomoneda As Decimal
        ' Products listed in VENTASCONFIG.PRODUCTODESCUENTO get an editable price whatever
        ' MODIFICAPRECIO says.
        If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", CStr(Val(TextBox9.Tag)), EmpCodigo) > 0 Then
            productoDescuento = True
            TxtMoneda4.ReadOnly = False
        Else
            productoDescuento = False
        End If
        dtDatos.Rows.Clear()
        dtDatos = presupuesto.ProductoDatos(TextBox9.Tag)
        TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
        TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
        Call DecimalProducto()
        ' The product currency's rate goes to TxtMoneda15, where MakeDataSet uses it to convert
        ' costs.
        Call CotizacionMonedaProducto()
        TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
        TxtMoneda31.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
        TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO"))
        TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
        TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE"))
        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
        ' Normal products get a suggested price. Discount products start at quantity 1 and price
        ' 0, so the user types the (negative) amount.
        If productoDescuento = False Then
            TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, SucCodigo, TextBox14.Tag))
            ' With a locked price, a suggested "0" and no matching row, the suggestion is retried
            ' with sucursal 0 in place of the current branch.
            If MODIFICAPRECIO = 0 And TxtMoneda4.Text = "0" And RetornarPrioridad = 0 Then
                TxtMoneda4.TextoSQL(SugerirPrecio(TextBox9.Tag, 0, TextBox14.Tag))
            End If
            PrecioSinIva = TxtMoneda4.Text
            Me.precioventalista = TxtMoneda4.Text
            If ClienteExento = 1 Then
                TxtMoneda4.TextoSQL(precioventalista)
            Else
                ' A COHEFICIENTE of 0 is treated as 1. Example: list 10000 with coefficient 1.1
                ' and canDecimales 0 gives 11000, which also becomes precioventalista.
                If CDec(TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                TxtMoneda4.TextoSQL(Math.Round(precioventalista * CDec(TxtMoneda20.Text), canDecimales))
            End If
            precioventalista = TxtMoneda4.Text
        Else
            If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
            TxtMoneda4.TextoSQL(0)
        End If
        ' Without a quantity the amounts are left for TxtMoneda3_Validated to fill.
        If TxtMoneda3.Text = "" Then Exit Sub
        cantidad = TxtMoneda3.Text
        preciomoneda = TxtMoneda4.Text
        If MODIFICAPRECIO = 2 Then
            If preciomoneda < Me.precioventalista Then
                MsgBox("El precio ingresado no puede ser menor al precio de lista", MsgBoxStyle.Information, "Detalle de Mesa")
                TxtMoneda4.TextoSQL(Me.precioventalista)
                TxtMoneda4.Focus()
            End If
        End If
        ' A PORCENTAJEIVA of 0 or an exempt client puts quantity times price in the Exenta field;
        ' otherwise it goes to Gravada. MakeDataSet later reads which one holds the literal 0.
        If ClienteExento <> 1 Then
            If TxtMoneda19.Text = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(cantidad * preciomoneda, canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(cantidad * preciomoneda, canDecimales))
            End If
        Else
            TxtMoneda5.TextoSQL(Math.Round(cantidad * preciomoneda, canDecimales))
            TxtMoneda6.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Reads a weight from the scale into the quantity field. The model and mode values are set,
    ''' then the port is opened, read and closed.
    ''' </summary>
    Private Sub leerBalanza()
        Dim modelo As New System.IntPtr(3)
        _AlteraModeloBalanca(modelo)
        Dim operacao As New System.IntPtr(0)
        _AlteraModoOperacao(operacao)
        Dim Ret As Integer = _AbrePortaSerial(PUERTOBAL)
        ' A return below 1 from the open call is a failure; the quantity is cleared and the port
        ' is not read.
        If Ret < 1 Then
            MessageBox.Show("Conexión fallida: COM2")
            TxtMoneda3.Text = ""
            Exit Sub
        End If

        Dim sbPeso As New System.Text.StringBuilder
        sbPeso.Append(_LePeso)
        Dim peso As String
        peso = sbPeso.ToString
        ' Up to six characters from the 20th are kept. Replies of 18 characters or fewer are parsed
        ' whole.
        If peso.Length > 18 Then peso = peso.Substring(19, Math.Min(6, peso.Length - 19)).Trim
        Dim peso_ As Decimal
        Try
            ' Decimal.Parse uses the current culture, so the decimal mark in the reply must match
            ' it. On failure the message is shown and peso_ keeps 0.
            peso_ = Decimal.Parse(peso)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' The value is written with grouping and up to four decimals: 1.25 shows as 1.25 under an
        ' invariant-style culture.
        TxtMoneda3.TextoSQL(peso_.ToString("##,##0.####"))
        _FechaPortaSerial()
    End Sub

    ''' <summary>
    ''' Checks the entered quantity against branch stock, recomputes the line amounts and applies
    ''' the side-dish rules against the lines already on the mesa. Each refusal empties the quantity
    ''' and keeps focus on it, which is how callers such as CodigoBarra detect it.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        ' An empty quantity defaults to 1. Without a price there is nothing to compute yet.
        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
        If TxtMoneda4.Text = "" Then Exit Sub
        Dim cantidad, cantidadPedido As Decimal
        cantidadPedido = TxtMoneda3.Text
        TxtMoneda3.TextoSQL(cantidadPedido)
        cantidad = presupuesto.ProductoSucursal(TextBox9.Tag, SucCodigo)
        ' When STOCKNEGATIVO is 0, zero stock clears the quantity. A larger request is cut to the
        ' stock, for example 5 ordered with 3 in stock becomes 3, and the amounts wait for the
        ' next validation.
        If cantidad = 0 And STOCKNEGATIVO = 0 Then
            MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!", MsgBoxStyle.Information, "Detalle de Mesa")
            TxtMoneda3.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If cantidadPedido > cantidad And STOCKNEGATIVO = 0 Then
            MsgBox("Este producto no tiene suficiente existencia en esta Sucursal", MsgBoxStyle.Information, "Detalle de Mesa")
            TxtMoneda3.TextoSQL(cantidad)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        Dim preciomoneda As Decimal
        Dim i As Long
        Dim j As Long
        Dim ent As Long
        Dim guard As Long
        Dim NoEntero As Long
        Dim NoAsterisco As Long
        Dim Guard_Asterisco As Long
        Dim Cant_Entero As Decimal
        Dim Cant_NoEntero As Decimal
        Dim Cant_Guard_Asterisco As Decimal
        Dim Cant_NoAsterisco As Decimal
        Dim Prod As Long
        preciomoneda = TxtMoneda4.Text
        ' Same Exenta or Gravada split as in TextBox9_Validated, using the validated quantity.
        If ClienteExento <> 1 Then

            If TxtMoneda19.Text = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(cantidadPedido * preciomoneda, canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(cantidadPedido * preciomoneda, canDecimales))
            End If
        Else
            TxtMoneda5.TextoSQL(Math.Round(cantidadPedido * preciomoneda, canDecimales))
            TxtMoneda6.Text = 0
        End If


        ' With no lines yet the loop body never runs, so the side-dish rules do not apply to the
        ' first line.
        For i = 1 To dtDetalle.Rows.Count

            Prod = dtDetalle.Rows(i - 1).Item("CodProducto")
            'Buscando si existe un plato de fondo

            ent = funcion.Validar_Tabla("plato", "productos", "codproducto", Prod, EmpCodigo)
            ' The plato and platom flags belong to each stored line's product, while guardicion
            ' and guardicion_m are read for the product being entered.
            NoEntero = funcion.Validar_Tabla("platom", "productos", "codproducto", Prod, EmpCodigo)

            'Buscando si existe una guardicion
            guard = funcion.Validar_Tabla("guardicion", "productos", "codproducto", TextBox9.Tag, EmpCodigo)

            'Buscando si existe una guardicion media porcion
            NoAsterisco = funcion.Validar_Tabla("guardicion_m", "productos", "codproducto", TextBox9.Tag, EmpCodigo)

            'Buscando cantidades
            For j = 1 To dtDetalle.Rows.Count
                ' Quantities of lines whose products have the plato flag add up in Cant_Entero,
                ' and those with platom in Cant_NoEntero.
                Prod = dtDetalle.Rows(j - 1).Item("CodProducto")
                ent = funcion.Validar_Tabla("plato", "productos", "codproducto", Prod, EmpCodigo)
                NoEntero = funcion.Validar_Tabla("platom", "productos", "codproducto", Prod, EmpCodigo)
                If ent = 1 Then
                    Cant_Entero += dtDetalle.Rows(j - 1).Item("cantidad")
                End If
                If NoEntero = 1 Then
                    Cant_NoEntero += dtDetalle.Rows(j - 1).Item("cantidad")
                End If
            Next j

            ' The branch depends on which kinds of main the table holds, whole ones first. guard
            ' and NoAsterisco always describe the product being entered.
            If Cant_Entero > 0 Then

                ' Example: one plato line with quantity 2 and a guardicion ordered at 3 gives 2 <
                ' 3, so the order is refused.
                If Cant_Entero < cantidadPedido And guard = 1 Then
                    Call Mensaje("Esta guardicion supera la cantidad de platos ingresados ", WinPopup1)
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                Else    'entra cuando el plato de fondo no es media porcion y tiene guarniciones 
                    ' A guardicion_m product is refused when no line has platom, and also when one
                    ' does but the platom quantity does not exceed the order.
                    If NoAsterisco = 1 Then
                        'buscando que plato es para ver si es meida porcion 
                        For j = 1 To dtDetalle.Rows.Count
                            Prod = dtDetalle.Rows(j - 1).Item("CodProducto")
                            NoEntero = funcion.Validar_Tabla("platom", "productos", "codproducto", Prod, EmpCodigo)
                            If NoEntero = 1 Then
                                Guard_Asterisco = 1
                            End If
                        Next j
                        If Guard_Asterisco = 1 And Cant_NoEntero <= cantidadPedido Then
                            Mensaje("Esta guardicion no corresponde al platos Entero ingresado ", WinPopup1)
                            TxtMoneda3.Text = ""
                            TxtMoneda3.Focus()
                            Exit Sub
                        ElseIf Guard_Asterisco = 0 Then
                            Mensaje("Esta guardicion no corresponde al platos Entero ingresado ", WinPopup1)
                            TxtMoneda3.Text = ""
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            ElseIf Cant_NoEntero > 0 Then

                ' Mirror of the plato branch: a guardicion_m ordered beyond the platom quantity is
                ' refused, and a guardicion needs plato lines whose quantity exceeds the order.
                If Cant_NoEntero < cantidadPedido And NoAsterisco = 1 Then
                    Mensaje("Esta guardicion supera la cantidad de platos ingresados ", WinPopup1)
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                Else
                    If guard = 1 Then
                        'buscando que plato es para ver si es Entero 
                        For j = 1 To dtDetalle.Rows.Count
                            Prod = dtDetalle.Rows(j - 1).Item("CodProducto")
                            ent = funcion.Validar_Tabla("plato", "productos", "codproducto", Prod, EmpCodigo)
                            If ent = 1 Then
                                Guard_Asterisco = 1
                            End If
                        Next j
                        If Guard_Asterisco = 1 And Cant_Entero <= cantidadPedido Then
                            Mensaje("Esta guardicion no corresponde al platos media porcion ingresado ", WinPopup1)
                            TxtMoneda3.Text = ""
                            TxtMoneda3.Focus()
                            Exit Sub
                        ElseIf Guard_Asterisco = 0 Then
                            Mensaje("Esta guardicion no corresponde al platos media porcion ingresado ", WinPopup1)
                            TxtMoneda3.Text = ""
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                    End If
                End If

            ElseIf Cant_Entero = 0 And Cant_NoEntero = 0 Then
                ' When the table holds neither kind of main, any side dish is refused.
                If guard = 1 Or NoAsterisco = 1 Then
                    Mensaje("Debe ingresar un plato de fondo antes de la guadicion Verifique ", WinPopup1)
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
            End If

        Next i


    End Sub

    ''' <summary>
    ''' Checks a typed price. A negative price is allowed only for discount products, and only after
    ''' AccesoAdministrador returns NivelDevuelto 1. Under MODIFICAPRECIO 2 a price below the list
    ''' price is put back. The line amounts are then recomputed.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda4.Text = "" Then Exit Sub
        Dim cantidad As Decimal
        Dim preciomoneda As Decimal
        Dim exe, gra As Decimal
        cantidad = TxtMoneda3.Text
        preciomoneda = TxtMoneda4.Text
        If CDec(TxtMoneda4.Text) < 0 Then
            If productoDescuento = False Then
                MsgBox("Este producto no está configurado como descuento", MsgBoxStyle.Information, "Detalle de Mesa")
                Call LimpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            Else
                If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Detalle de Mesa") = MsgBoxResult.Ok Then
                    Dim f As New AccesoAdministrador
                    f.ShowDialog()
                    f.Dispose()
                    If f.NivelDevuelto = 1 Then
                        Mensaje("Descuento concedido", WinPopup1)
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)
                        Call LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("Descuento cancelado", WinPopup1)
                    Call LimpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' Example: list price 11000 and a typed 10000 restore 11000, and the amounts below use
            ' 11000.
            If MODIFICAPRECIO = 2 Then
                If preciomoneda < Me.precioventalista Then
                    MsgBox("El precio ingresado no puede ser menor al precio de lista", MsgBoxStyle.Information, "Detalle de Mesa")
                    TxtMoneda4.TextoSQL(Me.precioventalista)
                    preciomoneda = Me.precioventalista
                    TxtMoneda4.Focus()
                End If
            End If
        End If
        If ClienteExento <> 1 Then

            If TxtMoneda19.Text = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(cantidad * preciomoneda, canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(cantidad * preciomoneda, canDecimales))
            End If
        Else
            TxtMoneda5.TextoSQL(Math.Round(cantidad * preciomoneda, canDecimales))
            TxtMoneda6.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Leaving the discount field recomputes all totals.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        Call MakeTotales()
    End Sub

    ''' <summary>
    ''' Rebuilds dtDetalle from the stored lines by replaying each one through the entry fields and
    ''' MakeDataSet, so each row is recomputed with the same rules as a typed line. EstadoDetalle is
    ''' 0 here, so every row is appended.
    ''' </summary>
    Public Sub CargarDetalle()
        Call LimpiarDetalle()
        Dim dt As DataTable = presupuesto.DsRecorrerDetalle(vDetalleMesa.Presupuesto)
        dtDetalle.Rows.Clear()
        Try
            Dim i As Integer
            Dim cantidad As Decimal
            Dim preciomoneda As Decimal
            For i = 0 To dt.Rows.Count - 1
                TextBox9.Tag = dt.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dt.Rows(i).Item("CODMONEDA")
                ' ClienteExento is taken per stored line, and the last line leaves its value for
                ' lines typed afterwards.
                ClienteExento = dt.Rows(i).Item("CLIENTEEXENTO")
                Call DecimalProducto()
                ' Saved costs are already in the sale currency, so they are replayed at a rate of 1.
                TxtMoneda15.TextoSQL(1)
                ' The stored IVA and COHEFICIENTE refill the hidden fields, and the stored
                ' DESCUENTO goes to TxtMoneda21, which MakeDataSet reads as the discount
                ' percentage unless CALCDESC is 1.
                TxtMoneda19.TextoSQL(CDec(dt.Rows(i).Item("IVA")))
                TxtMoneda20.TextoSQL(CDec(dt.Rows(i).Item("COHEFICIENTE")))
                cantidad = dt.Rows(i).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(cantidad)
                preciomoneda = CDec(dt.Rows(i).Item("PRECIOVENTABRUTO"))
                TxtMoneda4.TextoSQL(preciomoneda)
                TxtMoneda18.TextoSQL(CDec(dt.Rows(i).Item("COSTOULTIMO")))
                TxtMoneda21.TextoSQL(CDec(dt.Rows(i).Item("DESCUENTO")))
                Me.precioventalista = CDec(dt.Rows(i).Item("PRECIOVENTALISTA"))
                TxtMoneda31.TextoSQL(CDec(dt.Rows(i).Item("COSTOPROMEDIO")))
                If ClienteExento <> 1 Then
                    If dt.Rows(i).Item("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(preciomoneda * cantidad, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(preciomoneda * cantidad, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(preciomoneda * cantidad, canDecimales))
                    TxtMoneda6.Text = 0
                End If
                ' comandaNumero ends as the last stored line's value, and the label shows it.
                comandaNumero = dt.Rows(i).Item("COMANDANUMERO")
                ' A stored CODVENTA other than 0 marks the line as billed, keeping its sale and
                ' line number; such rows cannot be edited or deleted from the grid.
                If Val(dt.Rows(i).Item("CODVENTA")) = 0 Then
                    Call MakeDataSet(0, 0, False)
                Else
                    Call MakeDataSet(Val(dt.Rows(i).Item("CODVENTA")), Val(dt.Rows(i).Item("LINEANUMEROVENTA")), True)
                End If
                Call LimpiarDetalle()
            Next i

            If comandaNumero = "" Then
                Me.Label2.Text = "PRESIONE ALT + C PARA INGRESAR COMANDA"
            Else
                Me.Label2.Text = "COMANDA Nº " & comandaNumero
            End If

        Finally
            ' Runs even if a row failed to load: the grid gets its style and shows whatever rows
            ' were built, with the last one current.
            dt.Rows.Clear()
            Call MakeDataStyle()
            Try
                If dtDetalle.Rows.Count <> 0 Then
                    dgDetalle.DataSource = dtDetalle
                    dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Defines dtDetalle's columns. Lin, CodVenta and LineaNumeroVenta are Long and Facturado and
    ''' Imprimir are Boolean; all others are String, so amounts are stored as the text of the fields
    ''' they came from.
    ''' </summary>
    Private Sub MakeTable()
        Dim Lin As System.Data.DataColumn
        Dim CodProducto As System.Data.DataColumn
        Dim CodigoBarra As System.Data.DataColumn
        Dim Desproducto As System.Data.DataColumn
        Dim CodMonedaColumna As System.Data.DataColumn
        Dim Cantidad As System.Data.DataColumn
        Dim PrecioVentaBruto As System.Data.DataColumn
        Dim PrecioVentaNeto As System.Data.DataColumn
        Dim PrecioVentaListaColumna As System.Data.DataColumn
        Dim CostoPromedio As System.Data.DataColumn
        Dim CostoUltimo As System.Data.DataColumn
        Dim PorIva As System.Data.DataColumn
        Dim PorDesc As System.Data.DataColumn
        Dim Porcencomi As System.Data.DataColumn
        Dim Descuento As System.Data.DataColumn
        Dim Exenta As System.Data.DataColumn
        Dim Gravada As System.Data.DataColumn
        Dim Iva As System.Data.DataColumn
        Dim Total As System.Data.DataColumn
        Dim CodVenta As System.Data.DataColumn
        Dim LineaNumeroVenta As System.Data.DataColumn
        Dim Facturado As System.Data.DataColumn
        Dim Imprimir As System.Data.DataColumn
        Dim ComandaNumeroColumna As System.Data.DataColumn
        'definiendo columnas
        dtDetalle = New DataTable("dtDetalle")
        Lin = New DataColumn("Lin", GetType(Long))
        CodProducto = New DataColumn("CodProducto", GetType(String))
        CodigoBarra = New DataColumn("CodigoBarra", GetType(String))
        Desproducto = New DataColumn("Desproducto", GetType(String))
        CodMonedaColumna = New DataColumn("CodMoneda", GetType(String))
        Cantidad = New DataColumn("Cantidad", GetType(String))
        PrecioVentaBruto = New DataColumn("Precioventabruto", GetType(String))
        PrecioVentaNeto = New DataColumn("Precioventaneto", GetType(String))
        PrecioVentaListaColumna = New DataColumn("Precioventalista", GetType(String))
        CostoPromedio = New DataColumn("Costopromedio", GetType(String))
        CostoUltimo = New DataColumn("CostoUltimo", GetType(String))
        PorIva = New DataColumn("PorIva", GetType(String))
        PorDesc = New DataColumn("PorDesc", GetType(String))
        Porcencomi = New DataColumn("Porcencomi", GetType(String))
        Descuento = New DataColumn("Descuento", GetType(String))
        Exenta = New DataColumn("Exenta", GetType(String))
        Gravada = New DataColumn("Gravada", GetType(String))
        Iva = New DataColumn("Iva", GetType(String))
        Total = New DataColumn("Total", GetType(String))
        CodVenta = New DataColumn("CodVenta", GetType(Long))
        LineaNumeroVenta = New DataColumn("LineaNumeroVenta", GetType(Long))
        Facturado = New DataColumn("Facturado", GetType(Boolean))
        Imprimir = New DataColumn("Imprimir", GetType(Boolean))
        ComandaNumeroColumna = New DataColumn("ComandaNumero", GetType(String))
        dtDetalle.Columns.Add(Lin)
        dtDetalle.Columns.Add(CodProducto)
        dtDetalle.Columns.Add(CodigoBarra)
        dtDetalle.Columns.Add(Desproducto)
        dtDetalle.Columns.Add(CodMonedaColumna)
        dtDetalle.Columns.Add(Cantidad)
        dtDetalle.Columns.Add(PrecioVentaBruto)
        dtDetalle.Columns.Add(PrecioVentaNeto)
        dtDetalle.Columns.Add(PrecioVentaListaColumna)
        dtDetalle.Columns.Add(CostoPromedio)
        dtDetalle.Columns.Add(CostoUltimo)
        dtDetalle.Columns.Add(PorIva)
        dtDetalle.Columns.Add(PorDesc)
        dtDetalle.Columns.Add(Porcencomi)
        dtDetalle.Columns.Add(Descuento)
        dtDetalle.Columns.Add(Exenta)
        dtDetalle.Columns.Add(Gravada)
        dtDetalle.Columns.Add(Iva)
        dtDetalle.Columns.Add(Total)
        dtDetalle.Columns.Add(CodVenta)
        dtDetalle.Columns.Add(LineaNumeroVenta)
        dtDetalle.Columns.Add(Facturado)
        dtDetalle.Columns.Add(Imprimir)
        dtDetalle.Columns.Add(ComandaNumeroColumna)
    End Sub

    ''' <summary>
    ''' Turns the entry fields into one dtDetalle row: works out the discount, net price and IVA,
    ''' converts costs of foreign-currency products and then overwrites the current row
    ''' (EstadoDetalle 2) or appends. Totals are refreshed at the end. The caller must have filled
    ''' the quantity, price and hidden product fields, and set TxtMoneda6 to the literal 0 for an
    ''' Exenta line.
    ''' </summary>
    Private Sub MakeDataSet(ByVal codVenta As Long, ByVal lineaNumeroVenta As Long, ByVal facturado As Boolean)
        Dim cantidad As Decimal
        Dim precio As Decimal
        Dim precioventa_neto As Decimal
        Dim cCosto As Decimal
        Dim pCosto As Decimal
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim Iva As Decimal
        Dim Importe As Decimal
        Dim PorcIva As Decimal
        Dim PorcDesc As Decimal
        Dim CoefDesc As Decimal
        Dim PorcentajeDesc As Decimal
        Dim codIVA As String
        Dim codDescuento As Decimal
        Dim descuentoLinea As Decimal
        Dim PorIva As Decimal
        Dim PorDesc As Decimal

        cantidad = TxtMoneda3.Text
        precio = TxtMoneda4.Text
        PorcIva = TxtMoneda19.Text
        CoefDesc = TxtMoneda20.Text
        PorcentajeDesc = 0
        ' For a taxed line, Iva first holds the divisor that strips tax from the price, and PorIva
        ' holds the percentage. They come from the product values in TxtMoneda20 and TxtMoneda19,
        ' whatever CALCIVA is. Exempt clients get 0 for both.
        If ClienteExento <> 1 Then
            Iva = CoefDesc
            PorIva = PorcIva
        Else
            Iva = 0
            PorIva = 0
        End If
        PorcDesc = TxtMoneda21.Text
        ' With CALCDESC 1 the discount percentage is 0; otherwise it comes from TxtMoneda21.
        If CALCDESC = 1 Then
            PorDesc = PorcentajeDesc
        Else
            PorDesc = PorcDesc
        End If
        ' Example: price 11000, quantity 2 and 10 percent give 1100 off each unit and Importe
        ' 2200, so the net unit price is 9900.
        descuentoLinea = (precio * PorDesc) / 100
        Importe = Math.Round(((cantidad * precio) * PorDesc) / 100, canDecimales)
        precioventa_neto = precio - descuentoLinea
        ' The literal text "0" in TxtMoneda6 picks Exenta, and any other text picks Gravada.
        If TxtMoneda6.Text = "0" Then
            Exenta = Math.Round(cantidad * precio, canDecimales)
            Gravada = 0
            Iva = 0
        Else
            Exenta = 0
            Gravada = Math.Round(cantidad * precio, canDecimales)
            ' Continuing the example with coefficient 1.1 and 10 percent: 9900 divided by 1.1
            ' gives 9000, and Iva = 2 × 9000 × 10 / 100 = 1800, with Gravada 22000.
            If ClienteExento <> 1 Then precioventa_neto = precioventa_neto / Iva
            Iva = (cantidad * precioventa_neto * PorIva) / 100
        End If
        precioventa_neto = Math.Round(precioventa_neto, canDecimales)
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"
        cCosto = CDec(TxtMoneda18.Text)
        pCosto = CDec(TxtMoneda31.Text)
        ' Costs of a product whose currency differs from codMoneda are multiplied by the rate in
        ' TxtMoneda15 and rounded: a cost of 5 at a rate of 7000 becomes 35000.
        If TextBox10.Tag <> codMoneda Then
            Dim cotizacion As Decimal
            Dim landedCost As Decimal
            Dim cotizacionPrincipal As Decimal
            cotizacion = CDec(TxtMoneda15.Text)
            cotizacionPrincipal = 1
            TxtMoneda18.TextoSQL(Math.Round(CDec(cCosto * cotizacion) / cotizacionPrincipal, canDecimales))
            TxtMoneda31.TextoSQL(Math.Round(CDec(pCosto * cotizacion) / cotizacionPrincipal, canDecimales))
        End If
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        ' Overwrites the grid's current row, whose index is used directly as the dtDetalle row
        ' index, and then leaves edit mode.
        If EstadoDetalle = 2 Then

            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodProducto") = TextBox9.Tag
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodigoBarra") = TextBox9.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Desproducto") = TextBox10.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodMoneda") = TextBox10.Tag
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Cantidad") = TxtMoneda3.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventabruto") = TxtMoneda4.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventaneto") = precioventa_neto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventalista") = Me.precioventalista
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Costopromedio") = TxtMoneda31.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CostoUltimo") = TxtMoneda18.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorIva") = PorIva
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = PorDesc
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = Importe
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = Iva
            If CDec(TxtMoneda5.Text) > 0 Then
                dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Total") = TxtMoneda5.Text
            Else
                dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Total") = TxtMoneda6.Text
            End If
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodVenta") = codVenta
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("LineaNumeroVenta") = lineaNumeroVenta
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Facturado") = facturado
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Imprimir") = Me.FlatCheckBox1.Checked
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("ComandaNumero") = comandaNumero
            EstadoDetalle = 0
        Else
            Dim newRow As DataRow
            Dim posRow As Integer
            ' Appends with Lin set to the new count: with 3 rows the new row gets Lin 4 and index
            ' 3.
            posRow = dtDetalle.Rows.Count + 1
            newRow = dtDetalle.NewRow()
            newRow("Lin") = posRow
            dtDetalle.Rows.Add(newRow)
            dtDetalle.Rows(posRow - 1).Item("CodProducto") = TextBox9.Tag
            dtDetalle.Rows(posRow - 1).Item("CodigoBarra") = TextBox9.Text
            dtDetalle.Rows(posRow - 1).Item("Desproducto") = TextBox10.Text
            dtDetalle.Rows(posRow - 1).Item("CodMoneda") = TextBox10.Tag
            dtDetalle.Rows(posRow - 1).Item("Cantidad") = TxtMoneda3.Text
            dtDetalle.Rows(posRow - 1).Item("precioventabruto") = TxtMoneda4.Text
            dtDetalle.Rows(posRow - 1).Item("precioventaneto") = precioventa_neto
            dtDetalle.Rows(posRow - 1).Item("precioventalista") = Me.precioventalista
            dtDetalle.Rows(posRow - 1).Item("Costopromedio") = TxtMoneda31.Text
            dtDetalle.Rows(posRow - 1).Item("CostoUltimo") = TxtMoneda18.Text
            dtDetalle.Rows(posRow - 1).Item("PorIva") = PorIva
            dtDetalle.Rows(posRow - 1).Item("PorDesc") = PorDesc
            dtDetalle.Rows(posRow - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            dtDetalle.Rows(posRow - 1).Item("Descuento") = Importe
            dtDetalle.Rows(posRow - 1).Item("Exenta") = TxtMoneda5.Text
            dtDetalle.Rows(posRow - 1).Item("Gravada") = TxtMoneda6.Text
            dtDetalle.Rows(posRow - 1).Item("Iva") = Iva
            If CDec(TxtMoneda5.Text) > 0 Then
                dtDetalle.Rows(posRow - 1).Item("Total") = TxtMoneda5.Text
            Else
                dtDetalle.Rows(posRow - 1).Item("Total") = TxtMoneda6.Text
            End If
            dtDetalle.Rows(posRow - 1).Item("CodVenta") = codVenta
            dtDetalle.Rows(posRow - 1).Item("LineaNumeroVenta") = lineaNumeroVenta
            dtDetalle.Rows(posRow - 1).Item("Facturado") = facturado
            dtDetalle.Rows(posRow - 1).Item("Imprimir") = Me.FlatCheckBox1.Checked
            dtDetalle.Rows(posRow - 1).Item("ComandaNumero") = comandaNumero
        End If
        Call MakeTotales()

    End Sub

    ''' <summary>
    ''' Builds the grid style for dtDetalle: line number, comanda, code, description, quantity,
    ''' price, subtotal and the two flags. The grid and both check columns are read-only, so changes
    ''' happen only through the entry fields.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dt As DataGridTableStyle
        dt = New DataGridTableStyle()
        dt.MappingName = "dtDetalle"
        dt.AlternatingBackColor = Color.LightGray
        dt.AllowSorting = False

        Dim col0 As DataGridTextBoxColumn
        col0 = New DataGridTextBoxColumn()
        col0.MappingName = "Lin"
        col0.HeaderText = "N°"
        col0.Width = 50
        dt.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn()
        col0.MappingName = "ComandaNumero"
        col0.HeaderText = "Comanda"
        col0.Width = 70
        dt.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn()
        col0.MappingName = "CodigoBarra"
        col0.HeaderText = "Producto"
        col0.Width = 150
        dt.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn()
        col0.MappingName = "Desproducto"
        col0.HeaderText = ""
        ' The description column takes whatever width the form has beyond 890 pixels, which is why
        ' _Resize rebuilds the style.
        col0.Width = MyBase.Width - 890
        dt.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn()
        col0.MappingName = "Cantidad"
        col0.HeaderText = "Cantidad"
        col0.Width = 100
        col0.Alignment = HorizontalAlignment.Right
        dt.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn()
        col0.MappingName = "Precioventabruto"
        col0.HeaderText = "Precio"
        col0.Width = 100
        col0.Alignment = HorizontalAlignment.Right
        dt.GridColumnStyles.Add(col0)

        col0 = New DataGridTextBoxColumn()
        col0.MappingName = "Total"
        col0.HeaderText = "Sub Total"
        col0.Width = 100
        col0.Alignment = HorizontalAlignment.Right
        dt.GridColumnStyles.Add(col0)

        Dim cb1 As DataGridBoolColumn = New DataGridBoolColumn()
        cb1.MappingName = "Facturado"
        cb1.HeaderText = "Facturado"
        cb1.Width = 100
        cb1.Alignment = HorizontalAlignment.Center
        cb1.AllowNull = False
        cb1.ReadOnly = True
        dt.GridColumnStyles.Add(cb1)

        cb1 = New DataGridBoolColumn()
        cb1.MappingName = "Imprimir"
        cb1.HeaderText = "Imprimir"
        cb1.Width = 100
        cb1.Alignment = HorizontalAlignment.Center
        cb1.AllowNull = False
        cb1.ReadOnly = True
        dt.GridColumnStyles.Add(cb1)

        dt.SelectionBackColor = Color.PaleGreen
        dt.PreferredRowHeight = 30
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dt)

    End Sub

    ''' <summary>
    ''' Clears the entry fields and returns to the code box for the next line.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()
        Call LimpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the visible entry fields; TextBox9.Tag and the hidden product fields keep their
    ''' values until the next product lookup.
    ''' </summary>
    Private Sub LimpiarDetalle()
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        ' Imprimir is unchecked for each new line, so it must be set per line with the box or
        ' Alt+I.
        FlatCheckBox1.Checked = False
    End Sub

    ''' <summary>
    ''' Copies the grid's current row into the visible entry fields, along with its Imprimir flag
    ''' and comanda, and sets EstadoDetalle to 2 so the next commit replaces that row.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodProducto")
        TextBox9.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodigoBarra")
        TextBox10.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Desproducto")
        Dim cantidad, preciomoneda As Decimal
        Dim exe, gra As Decimal
        cantidad = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Cantidad")
        preciomoneda = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Precioventabruto")
        exe = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta")
        gra = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada")
        TxtMoneda3.TextoSQL(cantidad)
        TxtMoneda4.TextoSQL(preciomoneda)
        TxtMoneda5.TextoSQL(exe)
        TxtMoneda6.TextoSQL(gra)
        FlatCheckBox1.Checked = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Imprimir")
        comandaNumero = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("ComandaNumero")
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Commits the entry fields as a line. Empty quantity or price count as 0. A quantity that is
    ''' not positive is refused, with "nolimpia" left in txtFocus so the fields are kept. Otherwise
    ''' the row is written, the grid rebound with its last row current, and estado set so Button1
    ''' will save.
    ''' </summary>
    Public Sub AgregarDetalle()
        If TextBox9.Text = "" Then
            MsgBox("Ingrese el Producto", MsgBoxStyle.Information, "Detalle de Mesa")
            TextBox9.Focus()
            Exit Sub
        End If

        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If Not CDec(TxtMoneda3.Text) > 0 Then
            MsgBox("Ingrese la cantidad", MsgBoxStyle.Information, "Detalle de Mesa")
            Me.txtFocus.Text = "nolimpia"
            Me.TxtMoneda3.Focus()
            Exit Sub
        Else
            Call MakeDataSet(0, 0, False)
            Call MakeDataStyle()
            Call LimpiarDetalle()
            If dtDetalle.Rows.Count > 0 Then
                dgDetalle.DataSource = dtDetalle
                dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            estado = True
        End If
    End Sub

    Private Sub EliminarDetalle()
        If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) Then
            Try
                dtDetalle.Rows(dgDetalle.CurrentRowIndex).Delete()
                Dim i As Integer
                For i = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(i).Item("Lin") = i + 1
                Next i
                EstadoDetalle = 0
                If dtDetalle.Rows.Count <> 0 Then
                    dgDetalle.DataSource = dtDetalle
                    Dim cRow As Integer = dtDetalle.Rows.Count - 1
                    Dim myCell As New DataGridCell(cRow, 0)
                    dgDetalle.CurrentCell = myCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                Call LimpiarDetalle()
                Call MakeTotales()
                estado = True
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    Private Sub Imprimir()
    End Sub

    ''' <summary>
    ''' Handles a 13-character scale label. It reads a product number and a quantity from fixed
    ''' positions, resolves the product by the numeric value of CODIGOBARRA and reruns the normal
    ''' code and quantity validation. When the price is locked or already positive, the line is
    ''' committed at once.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim fcodigobarra As String
        Dim fproducto As String
        Dim fcantidad As String
        Dim fdecimalesentero As String
        Dim fdecimalesdecimal As String
        Dim fCantidadTotal As Decimal

        fcodigobarra = TextBox9.Text

        ' Characters 2 to 6 hold the product number, with leading zeros removed. Characters 7 and
        ' 8 hold the whole part, and characters 9 to 11 the decimals, padded with a 0.
        fproducto = fcodigobarra.Substring(2, 5).TrimStart("0")
        fdecimalesentero = fcodigobarra.Substring(7, 2)
        fdecimalesdecimal = fcodigobarra.Substring(9, 3) & "0"
        ' Example: "2000123015000" gives product 123 and quantity text "01,5000", which CDec reads
        ' as 1.5 only under a culture whose decimal separator is a comma.
        fCantidadTotal = CDec(fdecimalesentero & "," & fdecimalesdecimal)
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "ISNUMERIC(CODIGOBARRA) = 1 AND CAST(CODIGOBARRA AS NUMERIC)", fproducto, EmpCodigo)
        ' Validation is called directly. An empty TextBox9 afterwards, or an empty quantity after
        ' TxtMoneda3_Validated, is treated as rejection.
        Me.TextBox9_Validated(Nothing, Nothing)
        If TextBox9.Text.Equals("") Then
            LimpiarDetalle()
            TextBox9.Focus()
        Else
            TxtMoneda3.TextoSQL(fCantidadTotal)
            Me.TxtMoneda3_Validated(Nothing, Nothing)
            If TxtMoneda3.Text.Equals("") Then
                LimpiarDetalle()
                TextBox9.Focus()
            Else
                ' With an editable price, the line is committed only when the price is numeric and
                ' positive; otherwise focus goes to the price for the user to type it.
                If MODIFICAPRECIO = 0 Then
                    AgregarDetalle()
                    TextBox9.Focus()
                Else
                    If Not IsNumeric(TxtMoneda4.Text) Then
                        TxtMoneda4.Focus()
                    ElseIf Not CDec(TxtMoneda4.Text) > 0 Then
                        TxtMoneda4.Focus()
                    Else
                        AgregarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub lblMesa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMesa.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress

    End Sub

    Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.Validated

    End Sub

    ''' <summary>
    ''' Shows the warning and closes without calling ActualizarPresupuestoGeneradoParaMesa.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MsgBox("Esta saliendo de la pantalla sin Aceptar los cambios.", MsgBoxStyle.Information, "Alerta Gestión Mesa Rápida")
        Me.Close()
    End Sub
End Class
End Namespace
