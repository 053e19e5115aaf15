' Validates a typed quantity against branch stock, prints the sale voucher through Crystal
' Reports, runs the lookup dialogs for products, sales and branches, suggests a list price and
' shows the client's balances. Lookups share their result through MdBuscador: each caller resets
' or reads Campo_clave_tablas, and 0 means nothing was picked. The form fields dr, sino and
' nomImpresora are shared between methods, and nomImpresora persists between prints. Loading a
' sale runs in a fixed order: bind the sale, set CargarDatos, load the detail, then compute the
' balance.
Imports System.Data.SqlClient
Imports System.Globalization


Namespace Stock
Partial Public Class VentasCuotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty quantity text becomes 0 so the later CDec cannot fail. Each stock row for product
    ''' TextBox9.Tag in branch txtNumSucursal.Tag is checked. With StockNegativo = 0 a missing or
    ''' short stock only shows a warning and refocuses the product box. Otherwise the user is asked
    ''' to confirm, and a "NO" or empty answer in sino refocuses the product box. Nothing here
    ''' clears or rejects the quantity.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)
        Dim cantIngresada As Decimal = CDec(TxtMoneda3.Text)
        Dim cantExistente As Decimal
        Do While dr.Read
            cantExistente = dr.Item("cantidad")
            If StockNegativo = 0 Then
                If cantExistente <= 0 Then
                    Call Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If TxtMoneda3.Text > CDbl(cantExistente) Then
                        Call Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else
                If TxtMoneda3.Text > CDbl(cantExistente) Then
                    Call confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then
                        TextBox9.Focus()
                    End If
                End If
            End If
        Loop
        dr.Close()


        Dim stockmayor As Decimal
        Dim existenciastock As Decimal = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        ' The entered quantity is compared with PRODUCTOS.CANTIDAD for the barcode. For example,
        ' entering 10 when 8 are on record resets TxtMoneda29 to 0 and reformats it through
        ' TextoSQL.
        If cantIngresada >= existenciastock Then
            stockmayor = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            TxtMoneda29.Text = CDbl(0)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        End If
    End Sub

    ''' <summary>
    ''' The question form is disposed on every path, including a "No" answer. The printer is looked
    ''' up only while nomImpresora is empty. Once found, the field keeps it for later prints.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim pr_mensaje As New frmMensaje
        pr_mensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        pr_mensaje.ShowDialog()
        If pr_mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            sino = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows come back, the last row's printer wins. Any database
                        ' error is swallowed, which leaves the name empty and leads to the message
                        ' below.
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If

            If nomImpresora = "" Then
                Call Mensaje("No ha seleccionado una impresora")
            Else
                Call Impfactura(nomImpresora)
            End If

        End If
        pr_mensaje.Dispose()
    End Sub

    ''' <summary>
    ''' The report folder is the application path. A trailing "bin" folder is stripped, so
    ''' "C:\App\bin" becomes "C:\App". The .rpt named by nombrereport and DsInforme.xsd are both
    ''' taken from that folder.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)

        Dim ruta As String
        Dim bin As String
        Dim sentSistema As New Funcion.Sistema
        Dim Informe As New SentInformes.Informes()
        ruta = sentSistema.AppPath(False)
        Try
            ' A path shorter than three characters throws here. The Finally block has no Catch, so
            ' the exception propagates to the caller.
            Dim fin As String = ruta.Substring(ruta.Length - 3, 3)
            If fin = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally
        End Try
        bin = ruta
        bin = bin + "\" + nombrereport + ".rpt"
        Dim Reporte As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Reporte.Load(bin)
        ruta += "\DsInforme.xsd"
        ' Me.Tag = 1 selects the page-format voucher data; any other value selects the
        ' continuous-form data. Both are built from the sale number in TextBox1.
        If Me.Tag = 1 Then
            Reporte.SetDataSource(Informe.impFacturaNuevoFormato(ruta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            Reporte.SetDataSource(Informe.impFacturaNuevoFormatoContinuo(ruta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        End If

        Reporte.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy. A start and end page of 0 makes Crystal print all pages.
        Reporte.PrintToPrinter(1, False, 0, 0)
        Reporte.Close()
        Reporte.Dispose()

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Once the product dialog closes, TextBox9 is rebound to the NUMCODIGO of the chosen
    ''' CODPRODUCTO. Existing bindings are cleared first, because WinForms rejects a second binding
    ''' on the same Text property.
    ''' </summary>
    Sub buscar()
        Dim ds2 As New DataSet
        buscar_producto()
        TextBox9.DataBindings.Clear()
        ds2.Dispose()
        ds2.Clear()
        ds2 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds2, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' The key is reset to 0 first, so a cancelled dialog leaves 0 for callers. The shared search
    ''' fields CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus are set before the dialog
    ''' opens.
    ''' </summary>
    Sub buscar_producto()
        Dim pr_buscar_Producto As New BuscarCodigo()
        Dim sentFuncion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        pr_buscar_Producto.sentencia_where = "P.CODEMPRESA = "
        pr_buscar_Producto.Text = "Producto"
        pr_buscar_Producto.ShowDialog()
        If pr_buscar_Producto.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = pr_buscar_Producto.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        pr_buscar_Producto.Dispose()
    End Sub

    Private Sub BuscarProductos()
        Dim cadena As String
        cadena = TxtMoneda1.Text
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        If cadena = "0" Then
            cadena = "1"
        End If
        Dim calc As String
        If CALCIVA = 0 Then
            calc = TxtMoneda19.Text
        Else
            calc = CDec(TxtMoneda22.Text)
        End If
        calc = calc.Replace(".", "")
        calc = calc.Replace(",", ".")
        ' Lists products with an extra Cantidad column: stock summed over every branch, shown with
        ' no decimals, and 0 when the product has no branch rows.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "" & "Cantidad" & "", "", "", "", "", "", "")
        ' A non-zero key means a product was picked. Its barcode and description then fill the
        ' entry boxes.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub


    Private Sub BuscarProductosUltimo()
        Dim cadena As String
        ' Converts a display number to invariant form by removing thousands dots and turning the
        ' decimal comma into a point, e.g. "1.234,56" becomes "1234.56".
        cadena = TxtMoneda1.Text
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        ' An empty or zero divisor becomes "1" so the price expression does not divide by zero.
        If cadena.Trim() = "" OrElse Decimal.Parse(cadena, NumberStyles.Number, CultureInfo.InvariantCulture) = 0 Then
            cadena = "1"
        End If
        Dim calc As String
        ' The percentage added to the price comes from TxtMoneda19 when CALCIVA is 0, otherwise
        ' from TxtMoneda22.
        If CALCIVA = 0 Then
            calc = TxtMoneda19.Text
        Else
            calc = CDec(TxtMoneda22.Text)
        End If
        calc = calc.Replace(".", "")
        calc = calc.Replace(",", ".")
        ' Both values are re-parsed and reprinted in invariant culture so they can be pasted into
        ' SQL as numeric literals, e.g. "007" becomes "7".
        cadena = Decimal.Parse(cadena, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
        calc = Decimal.Parse(calc, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
        ' yyyyMMdd is used because SQL Server reads that unseparated form the same way whatever
        ' its language or date settings are.
        Dim fechaCotizacion As String = CDate(TextBox5.Text.Trim()).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        ' Lists products priced for client type tipoprecio, with summed stock and a price column.
        ' A price in another currency than TextBox6.Tag is converted with the latest rate, divided
        ' by cadena and raised by calc percent. For example, price 100, rate 7000, cadena 1 and
        ' calc 10 gives 700000 + 70000 = 770000. A price in the same currency with calc 10 gives
        ' 100 + 10 = 110.
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipoprecio & "' AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & "))", "" & "Cantidad" & "", "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cadena & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fechaCotizacion & "' AS DATETIME))/" & cadena & " * " & calc & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & calc & "/100),18," & canDecimales & ")) END ", "" & "Precio " & StrConv(Label21.Text.Trim(), VbStrConv.ProperCase), "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    Sub BuscarXNumero()
        ' Lists sales whose ESTADO is not 5, with the date in dd/mm/yyyy (style 103), the voucher
        ' type, the client surname, RUC and cédula. Missing RUC or cédula shows as empty.
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.ESTADO <> " & 5 & " AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "" & "Tipo Comprobante" & "", "RTRIM(C.APELLIDO)", "" & "Cliente" & "", "ISNULL(C.RUC,'')", "" & "RUC" & "", "ISNULL(C.NUMCEDULA,'')", "" & "Cédula" & "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            ' CargarDatos is set before CargarDetalle runs. saldocliente runs last and reads the
            ' client from TextBox2.Tag and the date from TextBox5.
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If
    End Sub

    ''' <summary>
    ''' A generic single-table lookup. The key is reset to "0" so that callers testing for 0 treat a
    ''' cancel as no selection.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim pr_buscar_Producto As New BuscarCodigo()
        Dim sentFuncion As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"
        pr_buscar_Producto.Text = nombre_tabla
        pr_buscar_Producto.ShowDialog()
        If pr_buscar_Producto.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = pr_buscar_Producto.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        pr_buscar_Producto.Dispose()
    End Sub

    ''' <summary>
    ''' Makes up to five passes over the product's price rows, each with a looser match on list
    ''' CODIGO_LISTA. Pass 1 matches currency TextBox6.Tag and priority TextBox14.Tag; pass 2
    ''' matches TextBox6.Tag only. Passes 3 and 4 match TextBox15.Tag or TextBox16.Tag, and pass 5
    ''' matches any currency. If no pass matches, the suggested price is 0.
    ''' </summary>
    Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim lista As Long
        lista = CODIGO_LISTA
        Dim precio As Integer
        Dim precio_venta, importe, multiplicador As Decimal
        Dim tipoCambio As Decimal
        Dim i As Integer
        Dim ds As DataSet
        Dim codmonedas As Long

        ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)

        ' "Table" is the default name a data adapter gives the first result table it fills.
        detPrecio = ds.Tables("Table")
        precio_venta = 0
        precio = 1

        Do
            For i = 0 To detPrecio.Rows.Count - 1
                codmonedas = detPrecio.Rows(i)("codmoneda")
                DecimalPrecio(codmonedas)
                CotizacionMonedaPrecio(codmonedas)
                ' txtPrecio is overwritten for every row, even after a match, so the chosen price
                ' is held in precio_venta and not in txtPrecio.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                importe = txtPrecio.Text
                Dim listaFila As Decimal
                listaFila = detPrecio.Rows(i).Item("codlista")

                Select Case precio
                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = lista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio_venta = txtPrecio.Text
                            ' Setting precio to 6 skips the later rows of this pass and makes the
                            ' increment below end the Do loop after this pass.
                            precio = 6
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = lista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio_venta = txtPrecio.Text
                            precio = 6
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = lista And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            multiplicador = TxtMoneda1.Text
                            tipoCambio = TxtMoneda24.Text
                            ' Converts the price by multiplying by TxtMoneda24 and dividing by
                            ' TxtMoneda1, then passes it to Ajuste with canDecimales. For example,
                            ' 10 × 7000 / 1 gives 70000.
                            txtPrecio.Text = sentFuncion.Ajuste((importe * tipoCambio) / multiplicador, canDecimales)
                            precio_venta = txtPrecio.Text
                            precio = 6
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = lista And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            multiplicador = TxtMoneda1.Text
                            tipoCambio = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((importe * tipoCambio) / multiplicador, canDecimales)
                            precio_venta = txtPrecio.Text
                            precio = 6
                        End If
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = lista Then
                            multiplicador = TxtMoneda1.Text
                            tipoCambio = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((importe * tipoCambio) / multiplicador, canDecimales)
                            precio_venta = txtPrecio.Text
                            ' Pass 5 keeps precio at 5, so later matching rows in the same pass
                            ' replace the price; the last match wins. The increment below then
                            ' ends the loop.
                            precio = 5
                        End If
                End Select
            Next
            ' After a match in passes 1–4, precio goes from 6 to 7. After a pass-5 match it goes
            ' from 5 to 6. Either way the loop ends.
            precio = precio + 1
        Loop While precio <= 5
        precioventalista = precio_venta
        TxtMoneda4.Text = precio_venta
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub

    ''' <summary>
    ''' Adds the open balances of invoices and promissory notes, each multiplied by its cotizacion1.
    ''' For example, a balance of 100 at 7000 adds 700000. The total itself is shown, not the
    ''' remaining credit.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0
        dr = SentSaldoCliente.SaldoFactura(TextBox2.Tag, EmpCodigo)
        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()
        dr = SentSaldoCliente.SaldoPagare(TextBox2.Tag, EmpCodigo)
        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldo") * dr.Item("cotizacion1"))
        Loop
        dr.Close()
        ' Bindings are cleared so that a data binding does not replace the computed value.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

    ''' <summary>
    ''' Sums the client's balance and cheque balance over all rows. The due dates and counts keep
    ''' only the last row's values. With no rows, both counts stay 0 and minimafecha stays empty.
    ''' </summary>
    Private Sub saldocliente()
        Dim fechafactura As String
        Dim fechapagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        totalsaldo = 0
        totalcheques = 0

        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)

        Do While dr.Read
            totalsaldo = totalsaldo + (dr.Item("saldocliente"))
            totalcheques = totalcheques + (dr.Item("saldocheque"))
            fechafactura = dr.Item("vencimientofactura")
            fechapagare = dr.Item("vencimientopagare")
            cuentafactura = dr.Item("cuentafactura")
            cuentapagare = dr.Item("cuentapagare")
        Loop
        dr.Close()

        minimafecha = ""
        ' minimafecha becomes the earlier of the two due dates, counting only kinds with open
        ' items. For example, a note due 10/05 and an invoice due 01/05 give 01/05.
        If cuentapagare > 0 Then minimafecha = fechapagare
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                If CDate(fechafactura) < CDate(minimafecha) Then minimafecha = fechafactura
            Else
                minimafecha = fechafactura
            End If
        End If
        TxtMoneda25.DataBindings.Clear()
        ' Shows the credit still available. For example, a limit of 1000000 with a balance of
        ' 300000 shows 700000.
        TxtMoneda25.Text = LimiteCredito - totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Valores As Object
        ' Only the listed letters, digits, symbols, backspace, Enter, space and "*" get through;
        ' any other key is swallowed.
        Valores = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & vbCr & " " & "*"
        If InStr(Valores, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            ' "*" opens the branch lookup, but only while the box is editable. A pick fills the
            ' key, number and description, and a cancel clears all three. The "*" itself is never
            ' typed into the box.
            If KeyAscii = 42 And txtNumSucursal.ReadOnly = False Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            ' The arrow keys move between fields: up goes to TextBox23 and down to TextBox3.
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

End Class
End Namespace
