' Handles part of a wholesale sales form: branch stock checks on the entered quantity, a discount
' percentage that recomputes every detail row and the totals, printing the invoice through a
' Crystal report, and lookups for products, sales and branches. It also suggests a price from the
' price lists and shows the client's balance. The methods share form-level state: the reader dr,
' the discount porcen, the printer name nomImpresora, the detail table detVentas and
' Campo_clave_tablas. Campo_clave_tablas is reset before each lookup dialog and read once the
' dialog returns. Control tags such as TextBox9.Tag and TextBox17.Tag carry the codes that other
' handlers later pass to queries.
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SentInformes
Imports FacturacionElectronica.FuncionesSet
Imports FacturacionElectronica.clases
Imports System.Security.Cryptography
Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the quantity against the stock that Producto_Sucursal returns for product
    ''' TextBox9.Tag and branch TextBox17.Tag, and only when StockNegativo is 0. It only shows a
    ''' message and moves focus to TextBox9; the quantity is left as entered. Each row read is
    ''' checked, so several rows can give several messages.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' An empty box becomes 0 so that the numeric comparison against Cant can convert the text.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), TextBox17.Tag)
        Dim Cant, nuevacant As Decimal
        nuevacant = TxtMoneda3.Text
        While dr.Read
            Cant = dr.Item("cantidad")
            If StockNegativo = 0 Then
                If Cant <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > Cant Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            End If
        End While
        ' dr is a shared field, so it must be closed here before any other method opens a new
        ' reader into it.
        dr.Close()
    End Sub
    ''' <summary>
    ''' Asks whether to print. On Yes, it confirms the discount print when porcen is above 0, finds
    ''' a printer name if none is set yet, and sends the report to Impfactura or reports that no
    ''' printer was chosen.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim FrmMsj As New frmMensaje
        FrmMsj.lblMensaje.Text = "Desea imprimir este Comprobante"
        FrmMsj.ShowDialog()
        If FrmMsj.DialogResult = Windows.Forms.DialogResult.Yes Then
            Mensaje("Imprimiendo formato Factura")
            ' sino is cleared before confirmarImpresiondescuento runs, so no answer from an
            ' earlier print carries over.
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            ' Only looked up when empty, so a name found once stays in use for later prints unless
            ' other code clears it. When Ultimo returns several rows, the last one read wins. Any
            ' error is swallowed, which leaves the name empty and leads to the message below.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If
        FrmMsj.Dispose()
    End Sub


    ''' <summary>
    ''' Prints impFacturaNuevoFormato.rpt for the sale number in TextBox1. The report is loaded from
    ''' the application folder, filled from informe.impFacturaNuevoFormato using the DsBalance.xsd
    ''' schema path and the company, branch and decimals settings, printed, then closed and
    ''' disposed.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim sys As New Funcion.Sistema
        Dim wfNombreExportacion As String
        Dim informe As New Informes
        Dim wrutapp As String
        wrutapp = sys.AppPath(False)
        Try
            Dim s As String
            ' When the path ends in "bin", the last four characters (separator plus "bin") are
            ' removed, so "C:\App\bin" becomes "C:\App" and the report and schema are taken from
            ' the parent folder.
            s = wrutapp.Substring(wrutapp.Length - 3, 3)
            If s = "bin" Then
                wrutapp = wrutapp.Substring(0, wrutapp.Length - 4)
            End If
        Finally

        End Try

        Dim rptComprobantes As ReportDocument
        nombrereport = "impFacturaNuevoFormato"
        wfNombreExportacion = wrutapp
        wfNombreExportacion = wfNombreExportacion & "\" & nombrereport & ".rpt"
        rptComprobantes = New ReportDocument
        rptComprobantes.Load(wfNombreExportacion)
        ' wrutapp is reused as the schema path only after the report path has been built from it.
        wrutapp = wrutapp & "\DsBalance.xsd"
        rptComprobantes.SetDataSource(informe.impFacturaNuevoFormato(wrutapp, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        rptComprobantes.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy, uncollated; a start and end page of 0 prints every page.
        rptComprobantes.PrintToPrinter(1, False, 0, 0)
        rptComprobantes.Close()
        rptComprobantes.Dispose()
    End Sub
    ''' <summary>
    ''' Applies the discount percentage only while saving is enabled and the button reads
    ''' "&amp;Grabar". An empty box counts as 0. After the authorization check, each detail row gets
    ''' its discount, net price and IVA recomputed from porcen.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TxtMoneda17.Text.Length = 0 Then
                    TxtMoneda17.Text = 0
                End If
                porcen = TxtMoneda17.Text
                If tipoprecio = 1 Then
                    ' With tipoprecio 1 the limit is only the machine's maximum discount.
                    ' Otherwise PorcientoDescuento is added to it. Going over shows a message,
                    ' clears the discount and refocuses, so the loop below applies no discount.
                    If porcen > sentdetpc.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                    End If
                Else
                    If porcen > PorcientoDescuento + sentdetpc.MaximoDescuento(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) Then
                        Mensaje("UD. necesita autorización para realizar este Descuento")
                        porcen = 0
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                    End If
                End If
                If detVentas.Rows.Count > 0 Then
                    Dim i As Integer
                    Dim descuentoTotal, totaldescuentoiva, precioventaneto, descuentoiva, iva As Decimal
                    Dim codproducto, codestado As Long
                    Dim bandera As Boolean = True
                    For i = 0 To detVentas.Rows.Count - 1
                        codproducto = detVentas.Rows(i).Item("codproducto")
                        ' Two lookups: first the product's state code, then that state's
                        ' NUMESTADOPRODUCTO text, which is compared with "OFE".
                        codestado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo)
                        Dim estado As String = sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestado, EmpCodigo)
                        ' The first item whose state is OFE, when porcen is above 0, clears porcen
                        ' and restarts the loop so every row is given no discount.
                        If estado = "OFE" Then
                            If porcen > 0 Then
                                bandera = False
                                porcen = 0
                                ' Next raises i from -1 to 0, so the scan starts over. porcen is
                                ' now 0, so the OFE test cannot fire again, and the second pass
                                ' ends normally.
                                i = -1
                                Continue For
                            End If
                        End If
                        Dim cantidad As Decimal = detVentas.Rows(i).Item("cantidad")
                        Dim precioventabruto As Decimal = detVentas.Rows(i).Item("precioventabruto")
                        ' Example: gross price 100, porcen 10 and quantity 3 give a unit discount
                        ' of 10, a row discount of 30 and a net price of 90. Both discounts are
                        ' rounded to canDecimales.
                        descuentoiva = ((precioventabruto * porcen) / 100)
                        descuentoiva = Math.Round(descuentoiva, canDecimales)
                        descuentoTotal = ((cantidad * precioventabruto) * porcen) / 100
                        descuentoTotal = Math.Round(descuentoTotal, canDecimales)
                        detVentas.Rows(i).Item("PorDesc") = porcen
                        detVentas.Rows(i).Item("Descuento") = descuentoTotal
                        detVentas.Rows(i).Item("precioventaneto") = CDec(detVentas.Rows(i).Item("precioventabruto") - descuentoiva)
                        ' The test reads the row's current iva, so rows with no IVA keep net =
                        ' gross minus discount and their iva is left unchanged.
                        If detVentas.Rows(i).Item("iva") > 0 Then
                            ' When TextBox11 holds 1, the net price is divided by (100 +
                            ' poriva)/100, taking the tax share out. With poriva 10 and 2
                            ' decimals, 90 becomes 81.82, and iva = 3 × 81.82 × 10 / 100 = 24.546,
                            ' which is stored without rounding.
                            If TextBox11.Text = 1 Then
                                precioventaneto = Math.Round(detVentas.Rows(i).Item("precioventaneto") / ((100 + detVentas.Rows(i).Item("poriva")) / 100), canDecimales)
                                detVentas.Rows(i).Item("precioventaneto") = CDec(precioventaneto)
                            End If
                            iva = CDec(((cantidad * detVentas.Rows(i).Item("precioventaneto")) * detVentas.Rows(i).Item("poriva")) / 100)
                            detVentas.Rows(i).Item("iva") = CDec(iva)
                        End If
                        ' Called for each row, so the totals are rebuilt repeatedly. Only the call
                        ' after the last row reflects every row.
                        MakeTotales()
                    Next i
                    'fin del for, y si hay descuentos en oferta
                    If bandera = False Then
                        Mensaje("No puede otorgar descuentos, hay productos en oferta")
                        ' The rows were already recomputed with no discount.
                        porcen = Nothing
                        ' The box is left empty instead of 0, and focus returns to it so another
                        ' value can be entered.
                        TxtMoneda17.Text = ""
                        TxtMoneda17.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Runs the product picker, then rebinds TextBox9.Text to the NUMCODIGO column of the rows that
    ''' DsRecorrerTabla returns for the chosen key. The query runs even when the picker was
    ''' cancelled, in which case the key is 0.
    ''' </summary>
    Public Sub buscar()
        Dim dscod As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        dscod.Dispose()
        dscod.Clear()
        dscod = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", dscod, "Table.NUMCODIGO"))
    End Sub
    ''' <summary>
    ''' Resets Campo_clave_tablas to 0 so a cancelled dialog leaves 0. It fills the search fields
    ''' with product code, product and line description, barcode and the products-lines join before
    ''' showing the BuscarCodigo dialog, and on OK stores the chosen CodBuscar.
    ''' </summary>
    Public Sub buscar_producto()
        Dim lista As New BuscarCodigo
        Dim LISTAS As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        lista.sentencia_where = "P.CODEMPRESA = "
        lista.Text = "Producto"
        lista.ShowDialog()
        If lista.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim total As parametros = lista.ResultadoBusqueda
            Campo_clave_tablas = total.CodBuscar
        End If
        lista.Dispose()
    End Sub
    Private Sub BuscarProductos()
        Dim precio As String
        precio = TxtMoneda1.Text
        precio = precio.Replace(".", "")
        precio = precio.Replace(",", ".")
        If precio = "0" Then
            precio = "1"
        End If

        ' Products are grouped by code. Stock is summed over all branches, and both the list price
        ' (list NUMLISTA '2') and the last cost are multiplied by the IVA coheficiente and
        ' formatted with STR to the configured number of decimals.
        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO " &
                                     "INNER JOIN IVA I ON P.CODIVA = I.CODIVA LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO " &
                                     "LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA",
                                     "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)",
                                     "Buscar Productos", " TC.NUMLISTA = '2' AND P.CODEMPRESA =",
                                     "P.CODPRODUCTO", "",
                                     "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad",
                                     "LTRIM(STR(MAX(PR.PRECIOVENTA) * max(i.coheficiente),18," & canDecimales & ")) ", "Precio " & StrConv(Label21.Text.Trim(), vbProperCase) & "",
                                     "LTRIM(STR( ISNULL(max(P.ULTIMOCOSTO)*max(i.coheficiente),0),18," & canDecimales & "))", "Ultimo Costo",
                                     "MAX(RTRIM(P.CODIGOORIGINAL))", "CODIGO ORIGINAL")
        ' A nonzero key means a product was picked, so its code and description fill the entry
        ' boxes.
        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If

        If Not Campo_clave_tablas = 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub
    ''' <summary>
    ''' Opens the sale search. When a sale is picked, it loads that sale in order: number, codventa,
    ''' bindings, detail lines, then client balance. Last, it moves the navigation position to the
    ''' matching row of dtcodigo.
    ''' </summary>
    Public Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                            "INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE INNER JOIN VENDEDOR VEN ON V.CODVENDEDOR = VEN.CODVENDEDOR ",
                            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA",
                            "Buscar Venta", "V.CODEMPRESA = ", "", "",
                            "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            codventa = CLng(Campo_clave_tablas)
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDetalle()
            saldocliente()
            Dim k As Long
            ' k is one-based, and Exit For stops on the match, so a match at row index 4 leaves k
            ' = 5 and sets Position to 4.
            For k = 1 To dtcodigo.Rows.Count
                If dtcodigo.Rows(k - 1).Item("codventa") = Campo_clave_tablas Then
                    Exit For
                End If
            Next k
            Me.BindingContext(dsRecorrer, "Table").Position = k - 1
        End If
    End Sub
    ''' <summary>
    ''' General lookup: it stores the table, description, code and number column names in the search
    ''' fields, shows the dialog titled with the table name, and returns the chosen code through
    ''' Campo_clave_tablas, or 0 when cancelled.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim lista As New BuscarCodigo
        Dim LISTAS As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        lista.Text = nombre_tabla
        lista.ShowDialog()
        If lista.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim total As parametros = lista.ResultadoBusqueda
            Campo_clave_tablas = total.CodBuscar
        End If
        lista.Dispose()
    End Sub
    ''' <summary>
    ''' Suggests a price for the product from its price rows in up to five passes, each looser than
    ''' the last. Pass 1 requires the list, the TextBox6 currency and the TextBox14 priority. Pass 2
    ''' requires the list and the TextBox6 currency. Passes 3 and 4 require the list with the
    ''' TextBox15 or TextBox16 currency, converting the price. Pass 5 requires only the list, also
    ''' converting. A match sets contador to 5, which the increment turns into 6, ending the loop.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim CODLISTA As Long = CODIGO_LISTA
        Dim ds As DataSet = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = ds.Tables("Table")
        Dim i, contador As Integer
        Dim preciomayor, preciomenor, Cantidad, cotizacionvariable As Decimal
        Dim cod As Long
        preciomenor = 0
        contador = 1
        Do
            For i = 0 To detPrecio.Rows.Count - 1
                cod = detPrecio.Rows(i).Item("codmoneda")
                DecimalPrecio(cod)
                CotizacionMonedaPrecio(cod)
                ' txtPrecio is overwritten with each row's raw price as the scan runs, so
                ' preciomayor always holds the current row's unconverted price.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                preciomayor = txtPrecio.Text
                Dim prioridad As Decimal
                prioridad = detPrecio.Rows(i).Item("codlista")
                ' Passes 1 and 2 take the price as it stands; only the later passes convert it
                ' with the TxtMoneda24 rate.
                Select Case contador
                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = CODLISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            preciomenor = txtPrecio.Text
                            contador = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = CODLISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            preciomenor = txtPrecio.Text
                            contador = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = CODLISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            Cantidad = TxtMoneda1.Text
                            If Cantidad = 0 Then Cantidad = 1
                            cotizacionvariable = TxtMoneda24.Text
                            ' Converts the row price with the TxtMoneda24 rate, divided by
                            ' TxtMoneda1, where zero is taken as 1. A price of 10 at rate 7000 over
                            ' 1 gives 70000.
                            txtPrecio.Text = Math.Round((preciomayor * cotizacionvariable) / Cantidad, canDecimales)
                            preciomenor = txtPrecio.Text
                            contador = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = CODLISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            Cantidad = TxtMoneda1.Text
                            If Cantidad = 0 Then Cantidad = 1
                            cotizacionvariable = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((preciomayor * cotizacionvariable) / Cantidad, canDecimales)
                            preciomenor = txtPrecio.Text
                            contador = 5
                            Exit For
                        End If
                    Case 5
                        ' This pass has no Exit For, so when several rows match the list, the last
                        ' one read decides the price.
                        If detPrecio.Rows(i).Item("CODLISTA") = CODLISTA Then
                            Cantidad = TxtMoneda1.Text
                            If Cantidad = 0 Then Cantidad = 1
                            cotizacionvariable = TxtMoneda24.Text
                            txtPrecio.Text = Math.Round((preciomayor * cotizacionvariable) / Cantidad, canDecimales)
                            preciomenor = txtPrecio.Text
                            contador = 5
                        End If
                End Select
            Next
            contador = contador + 1
        Loop While (contador <= 5)
        ' When no pass matches, preciomenor stays 0, and 0 is what is suggested.
        precioventalista = preciomenor
        TxtMoneda4.Text = preciomenor
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub
    ''' <summary>
    ''' Sums the client's invoice balances and then promissory-note balances, each multiplied by its
    ''' cotizacion1 rate, into totalsaldo.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        End While
        dr.Close()
        ' The binding is removed first so that it cannot overwrite the total written here.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub
    ''' <summary>
    ''' Totals the client's balance and sets minimafecha to the earlier due date of the
    ''' promissory-note and invoice dates, counting only those whose count is above 0. Example: a
    ''' note due 10/05 and an invoice due 01/05 give 01/05.
    ''' </summary>
    Private Sub saldocliente()
        totalsaldo = 0
        minimafecha = ""
        dr = Me.SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)
        Dim vencimientofactura, vencimientopagare As String
        Dim cuentafactura, cuentapagare As Integer
        While dr.Read
            ' Due dates and counts come from the last row read. With no rows the counts stay 0 and
            ' minimafecha stays empty.
            totalsaldo = totalsaldo + dr.Item("saldocliente")
            vencimientofactura = dr.Item("vencimientofactura")
            vencimientopagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        End While
        dr.Close()
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If

        If cuentafactura > 0 Then
            If Not minimafecha = "" Then
                ' CDate parses both dates with the current culture, so the stored text must follow
                ' that format.
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If
            Else
                minimafecha = vencimientofactura
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    ''' <summary>
    ''' Keeps only letters, digits, space, backspace, Enter and the characters / &amp; # @ *; any
    ''' other key sets k to 0 and is discarded. Enter moves focus to TextBox3. '*' opens the branch
    ''' lookup, and Handled stops the '*' itself from being typed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim k As Short = Asc(e.KeyChar)
        Dim letras As Object
        letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(CStr(letras), Chr(k)) = 0 Then
            k = 0
        Else
            If k = 13 Then
                TextBox3.Focus()
            End If
            If k = 42 Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                If Campo_clave_tablas = 0 Then

                    ' A cancelled lookup clears the tag, code and name, so no earlier branch stays
                    ' selected.
                    TextBox17.Tag = 0
                    TextBox17.Text = ""

                    Label31.Text = ""
                Else
                    ' The tag keeps the internal branch code that the stock check uses, while the
                    ' box shows the branch number.
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move focus to the discount box and to TextBox3.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Turns the typed branch number into its code in the tag, but only while saving is enabled. An
    ''' empty box exits early and leaves the tag as it was. An unknown number sets the tag to 0,
    ''' shows a message and returns focus to the box.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            Else
                Label31.Text = ""
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)

                If TextBox17.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox17.Focus()
                Else
                    Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub

End Class
End Namespace
