' Implements the search, pricing, stock-check, printing and customer-balance logic of the
' electronic-invoice sale form. It reads sales settings into form fields and checks entered
' quantities against branch stock. It picks a suggested price from a product's price list, opens
' lookup dialogs for products and sales, and prints the voucher through Crystal Reports. Most
' methods share the form-level reader dr, and each one closes it before the next method reuses it.
' Selecting a sale loads it, then its detail, then the customer balance; printing first resolves
' and caches a printer name in nomImpresora.
Imports Funcion
Imports System.Data.SqlClient
Imports BD.DataAccess
Imports Stock.FacturacionElectronica
Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form
#Region "Declaraciones"
    ''' <summary>
    ''' Copies the company's sales settings into form fields. If several rows come back, the last
    ''' row's values remain. Any error is swallowed, so fields that were not reached keep their
    ''' earlier values.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)
            ' The inner Finally closes the reader even when one of the field conversions throws
            ' partway through the row.
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    ' StockNegativo is read later by the quantity validation: 0 means stock
                    ' shortfalls raise a warning.
                    StockNegativo = dr("StockNegativo")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch : End Try
    End Sub

#End Region
#Region "Funciones"
    ''' <summary>
    ''' Up and Down arrows move focus along a fixed field order. In the handlers for NumericUpDown1
    ''' and TextBox22, both keys go to the same target.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checks the typed quantity against the stock of the product in TextBox9.Tag at the branch in
    ''' txtNumSucursal.Tag. It then sets the percentage in TxtMoneda29 from the product's quantity
    ''' threshold.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' An empty field becomes 0 before the decimal conversion below, which would otherwise
        ' throw.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)
        Dim cantidad As Decimal
        Dim canti As Decimal = TxtMoneda3.Text
        While dr.Read
            cantidad = dr.Item("cantidad")
            ' Warnings only appear when negative stock is disallowed. Each warning sends focus
            ' back to the product code.
            If StockNegativo = 0 Then
                If cantidad <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                ElseIf TxtMoneda3.Text > cantidad Then
                    Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                End If
            Else
                If TxtMoneda3.Text > cantidad Then
                End If
            End If
        End While
        dr.Close()
        ' The product's CANTIDAD, looked up by barcode, acts as the threshold. For example, with
        ' porcen 5, pormas 2 and a quantity of 10 against a threshold of 10, TxtMoneda29 becomes
        ' 7. A quantity of 9 would leave it at 5.
        Dim minimo As Decimal = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        If canti >= minimo Then
            Dim pormas As Decimal = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            TxtMoneda29.Text = porcen + pormas
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Else
            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then prints. The printer name is looked up only while nomImpresora is
    ''' empty, so once found it is reused on later prints.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim msg As New frmMensaje()
        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If nomImpresora = "" Then
                Try
                    ' The printer comes from the record matching the voucher type in TextBox3.Tag,
                    ' this machine's IP, the company and the branch. If several rows match, the
                    ' last one read wins.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch : End Try
            End If
            ' This second test covers both a failed lookup and a lookup that returned no rows. In
            ' either case nothing is printed.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the report path from the application folder, fills the report data through
    ''' Principal.informe, then prints one copy on the given printer.
    ''' </summary>
    Public Overloads Sub Impfactura_NUEVO(ByVal nomImpresora As String)
        Dim funcion As New Sistema
        Dim informe As New SentInformes.Informes
        Dim rptfin As String
        Dim rptini As String = funcion.AppPath(False)
        Dim logo As Boolean = False
        Dim direccxml As String
        Try
            ' Drops a trailing "bin" folder, so "C:\App\bin" becomes "C:\App". The Try has no
            ' Catch, so a Substring exception on a path shorter than three characters still
            ' propagates.
            Dim fin As String = rptini.Substring(rptini.Length - 3, 3)
            If fin = "bin" Then
                rptini = rptini.Substring(0, rptini.Length - 4)
            End If
        Finally
        End Try
        rptfin = rptini
        If TextBox3.Tag > 0 Then rptfin = rptfin & "\" & nombrereport & ".rpt"

        Dim mCrystalReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        mCrystalReport.Load(rptfin)
        ' The DsInforme.xsd schema is expected beside the report, in the same adjusted folder.
        direccxml = rptini & "\" & "DsInforme.xsd"

        Dim rutaesp As String = TextBox18.Text

        ' Voucher type 1 takes the continuous-form invoice routine; every other type goes through
        ' the ticket routine, which also receives change, amount collected, port and stamp data.
        If Not (TextBox3.Tag = 1) Then
            Dim deslocal As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, Principal.EmpCodigo)
            puerto = Principal.puertoTicket
            Principal.informe.ImprimirTicket_NUEVO(direccxml, TextBox1.Text, Principal.SucCodigo, deslocal, canDecimales, Principal.EmpCodigo, vuelto, totalcobrado2, puerto, NroTimbrado, FechaValidez, "")
        Else
            Dim deslocal As String = Principal.funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, Principal.EmpCodigo)
            puerto = Principal.puertoTicket
            Principal.informe.impFacturaNuevoFormatoContinuo_NUEVO(direccxml, Principal.EmpCodigo, Principal.SucCodigo, TextBox1.Text, canDecimales, cantidadLineas)
        End If

        mCrystalReport.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy; a start page and end page of 0 print all pages. The report
        ' is then closed and disposed, releasing the loaded file.
        mCrystalReport.PrintToPrinter(1, False, 0, 0)
        mCrystalReport.Close()
        mCrystalReport.Dispose()

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()

    End Sub

    ''' <summary>
    ''' Opens the product picker, then rebinds TextBox9 to the NUMCODIGO column of the product
    ''' matching MdBuscador.Campo_clave_tablas.
    ''' </summary>
    Public Sub buscar()
        Dim Ds As New DataSet
        buscar_producto()
        ' Existing bindings are cleared first, because adding a second binding to the same Text
        ' property throws.
        TextBox9.DataBindings.Clear()
        Ds.Dispose()
        Ds.Clear()
        Ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Fills the shared search definitions that the BuscarCodigo dialog reads: key, description,
    ''' code and joined tables. Campo_clave_tablas is reset to 0 first, so a cancelled dialog leaves
    ''' 0.
    ''' </summary>
    Public Sub buscar_producto()
        Dim buscar As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscar.sentencia_where = "P.CODEMPRESA = "
        buscar.Text = "Producto"
        buscar.ShowDialog()
        If buscar.DialogResult = DialogResult.OK Then
            Dim resultadobuscados As parametros = buscar.ResultadoBusqueda
            Campo_clave_tablas = resultadobuscados.CodBuscar
        End If
        buscar.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Opens a product lookup and copies the chosen barcode and description into TextBox9 and
    ''' TextBox10.
    ''' </summary>
    Private Sub BuscarProductos()
        Dim cotiz As String = TxtMoneda1.Text
        cotiz = cotiz.Replace(".", "")
        cotiz = cotiz.Replace(",", ".")
        If cotiz = "0" Then cotiz = "1"
        Dim tipocambio As String
        If CALCIVA = 0 Then
            tipocambio = TxtMoneda19.Text
        Else
            tipocambio = CDec(TxtMoneda22.Text)
        End If
        tipocambio = tipocambio.Replace(".", "")
        tipocambio = tipocambio.Replace(",", ".")
        ' Lists the company's active products, where a null PRODUCTOACTIVO counts as active. The
        ' extra column is the product's stock summed over every branch row in PRODUCTOSUCURSAL.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", " ISNULL(PRO.PRODUCTOACTIVO,1) = 1 AND  PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Lists products priced for the customer price type in tipoprecio, with summed stock and a
    ''' computed price column.
    ''' </summary>
    Private Sub BuscarProductosUltimo()
        ' Turns "1.234,56" into "1234.56". Any zero value becomes 1, which keeps the SQL
        ' division by cotiz away from zero.
        Dim cotiz As String = TxtMoneda1.Text
        cotiz = cotiz.Replace(".", "")
        cotiz = cotiz.Replace(",", ".")
        If Val(cotiz) = 0 Then cotiz = "1"
        Dim tipocambio As String
        ' The percentage added to prices comes from TxtMoneda19 when CALCIVA is 0, and from
        ' TxtMoneda22 otherwise.
        If CALCIVA = 0 Then
            tipocambio = TxtMoneda19.Text
        Else
            tipocambio = CDec(TxtMoneda22.Text)
        End If
        tipocambio = tipocambio.Replace(".", "")
        tipocambio = tipocambio.Replace(",", ".")
        ' Both values are reparsed as invariant decimals before being spliced into SQL, so only a
        ' plain numeric literal is inserted. Non-numeric text throws FormatException here.
        cotiz = NumeroSQL(cotiz)
        tipocambio = NumeroSQL(tipocambio)
        ' When the price's currency differs from the sale currency in TextBox6.Tag, the price is
        ' converted with fnUltimaCotizacion at the date in TextBox5, divided by cotiz, and then
        ' raised by tipocambio percent. Otherwise only the percentage is added. For example, price
        ' 100, rate 7000, cotiz 7000 and tipocambio 10 give 100 + 10 = 110.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & CStr(tipoprecio).Replace("'", "''") & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim().Replace("'", "''") & "' AS DATETIME))/" & cotiz & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & TextBox5.Text.Trim().Replace("'", "''") & "' AS DATETIME))/" & cotiz & " * " & tipocambio & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & tipocambio & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase), "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Parses with '.' as the decimal point and ',' as thousands separator, and allows a sign and
    ''' surrounding spaces. For example, "1234.56" returns "1234.56".
    ''' </summary>
    Private Shared Function NumeroSQL(ByVal valor As String) As String
        Return Decimal.Parse(valor, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Searches electronic sales of the company whose state is not 5, showing date, number, voucher
    ''' type, customer, RUC and ID number. On a selection, it loads the header, then the detail,
    ''' then the customer balance.
    ''' </summary>
    Public Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "TC.ELECTRONICO = 1 AND V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            ' CargarDatos is set before CargarDetalle, which runs right after.
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
    End Sub

    ''' <summary>
    ''' Suggests a price for product codigo from list CODIGO_LISTA. It scans the price rows in up to
    ''' five tiers, each looser than the last: list, sale currency and priority; list and sale
    ''' currency; list and the currency in TextBox15.Tag; list and the currency in TextBox16.Tag;
    ''' and finally list only.
    ''' </summary>
    Public Sub SugerirPrecio(codigo As Long, CODIGO_LISTA As Long)
        Dim i As Integer
        Dim nodo As Integer
        Dim precio, precio_moneda, cotiza1, cotiza2 As Decimal
        Dim dstemp As DataSet
        Dim codmoneda As Long
        Dim lista As Long = CODIGO_LISTA
        dstemp = sentVentas.Producto_Precio(codigo, EmpCodigo, Principal.SucCodigo)
        detPrecio = dstemp.Tables.Item("Table")
        precio = 0
        nodo = 1
        Dim newCodLista As Decimal
        Do
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i).Item("codmoneda")
                ' These calls run for every row, with that row's currency, before the match test,
                ' so they also run for rows that end up not matching.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precio_moneda = txtPrecio.Text
                newCodLista = detPrecio.Rows(i).Item("codlista")
                Select Case nodo
                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = lista _
                            And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag _
                            And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio = txtPrecio.Text
                            nodo = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = lista _
                        And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio = txtPrecio.Text
                            nodo = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = lista _
                        And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            cotiza1 = TxtMoneda1.Text
                            cotiza2 = TxtMoneda24.Text
                            ' Converts with the TxtMoneda24 rate over the TxtMoneda1 rate, rounded
                            ' to canDecimales. For example, 10 × 7000 / 1 gives 70000.
                            txtPrecio.Text = sentFuncion.Ajuste((precio_moneda * cotiza2) / cotiza1, canDecimales)
                            precio = txtPrecio.Text
                            nodo = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = lista _
                        And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            cotiza1 = TxtMoneda1.Text
                            cotiza2 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio_moneda * cotiza2) / cotiza1, canDecimales)
                            precio = txtPrecio.Text
                            nodo = 5
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = lista Then
                            cotiza1 = TxtMoneda1.Text
                            cotiza2 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio_moneda * cotiza2) / cotiza1, canDecimales)
                            precio = txtPrecio.Text
                            nodo = 5
                            Exit For
                        End If
                End Select
            Next
            ' A match has already set nodo to 5, so this step makes it 6 and ends the loop.
            ' Without a match, the scan moves on to the next tier.
            nodo += 1
        Loop While nodo <= 5
        ' If no row matched in any tier, the price stays 0.
        precioventalista = precio
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub

    ''' <summary>
    ''' Adds the invoice balances and the promissory-note balances, each multiplied by its
    ''' cotizacion1. For example, a balance of 100 at 7000 adds 700000. The result is the total
    ''' owed, not the remaining credit.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldo") * dr.Item("cotizacion1")
        End While
        dr.Close()
        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldo") * dr.Item("cotizacion1")
        End While
        dr.Close()
        ' The binding is cleared so that data binding does not overwrite the value assigned next.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

    End Sub
    ''' <summary>
    ''' Totals the customer's balance and pending cheques as of the date in TextBox5, and tracks the
    ''' earliest due date. It then shows the remaining credit and the cheque total.
    ''' </summary>
    Private Sub saldocliente()
        Dim cuentafact As Integer
        Dim cuentapagare As Integer
        Dim Vencimiento As String
        Dim VencimientoPagare As String
        totalsaldo = 0
        totalcheques = 0
        dr = Me.SentSaldoCliente.SaldoCliente(TextBox2.Tag, Principal.EmpCodigo, TextBox5.Text)
        While dr.Read
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            totalcheques = totalcheques + dr.Item("saldocheque")
            Vencimiento = dr.Item("vencimientofactura")
            VencimientoPagare = dr.Item("vencimientopagare")
            ' The due dates and counts keep the last row's values. When no rows come back, both
            ' counts stay 0.
            cuentafact = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        End While
        dr.Close()
        ' minimafecha is not cleared here. When both counts are 0, it keeps its earlier value;
        ' otherwise it takes the earlier of the note and invoice due dates.
        If cuentapagare > 0 Then minimafecha = VencimientoPagare
        If cuentafact > 0 Then
            If minimafecha <> "" Then
                If CDate(Vencimiento) < CDate(minimafecha) Then minimafecha = Vencimiento
            Else
                minimafecha = Vencimiento
            End If
        End If

        TxtMoneda25.DataBindings.Clear()
        ' Shows the remaining credit. For example, a limit of 1,000,000 and a balance of 300,000
        ' show 700,000.
        TxtMoneda25.Text = LimiteCredito - totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
    End Sub
End Class
End Namespace
