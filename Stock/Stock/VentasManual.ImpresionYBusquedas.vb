' Drives part of a manual sales form: it keeps flag text boxes and radio buttons in step, moves
' focus between fields on arrow and Enter keys, checks an entered quantity against branch stock,
' prints the current invoice through Crystal Reports, opens search dialogs for products and past
' sales, picks a suggested price from a product's price rows, and totals a client's outstanding
' balance. Several methods share the form-level reader dr, the MdBuscador result fields and the
' Principal globals. CargarVentasConfig has to run before TxtMoneda3_Validated, because the stock
' check reads StockNegativo. ImprimirComprobante resolves a printer name before it calls
' Impfactura.
Imports CrystalDecisions.Shared

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows.Forms
Imports Funcion
Imports VisualizaServicesCMD
Imports sentVentas.AccesoLogica
Imports sentClientes.AccesoLogica
Imports SentFuncion.Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports SentInformes
Imports sentPtoVenta.AccesoLogica
Imports sentlista.AccesoLogica
Imports SentCaja.AccesoLogica
Imports sentGrupo.AccesoLogica
Imports sentPedidoMuestra.AccesoLogica
Imports SentProducto.AccesoLogica
Imports sentCondicionCompra.AccesoLogica


Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps TextBox13 at "1" or "0" to mirror RadioButton2, but only while cmdGrabar is enabled,
    ''' so toggling while the save button is disabled leaves TextBox13 as it was loaded. Unchecking
    ''' also calls LimpiaFormaPago.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged

        If cmdGrabar.Enabled = True Then

            If RadioButton2.Checked = False Then

                TextBox13.Text = "0"

                LimpiaFormaPago()
            Else

                TextBox13.Text = "1"
            End If

        End If

    End Sub


    ''' <summary>
    ''' Val of the trimmed text decides the pair: exactly 1 checks RadioButton3, and anything else
    ''' checks RadioButton4, including empty or non-numeric text, which Val reads as 0.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged

        If Val(TextBox11.Text.Trim) = 1 Then

            RadioButton3.Checked = True
            RadioButton4.Checked = False

        Else

            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Reverse of RadioButton2_CheckedChanged. For example, "2" checks RadioButton1 and unchecks
    ''' RadioButton2. With cmdGrabar enabled, that writes "0" back into TextBox13, and the second
    ''' pass changes nothing, so the cycle stops.
    ''' </summary>
    Private Sub TextBox13_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox13.TextChanged

        If Val(TextBox13.Text) = 1 Then

            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else

            RadioButton1.Checked = True
            RadioButton2.Checked = False

        End If

    End Sub

    Private Sub GroupBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress

        Dim keyAscii As Short = Asc(e.KeyChar)

        ' Enter (ASCII 13) moves to TxtMoneda14. A null character is marked handled so it is not
        ' processed further.
        If keyAscii = 13 Then
            TxtMoneda14.Focus()
        End If

        If keyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Loads the company's sales settings into form fields; if the reader returns several rows, the
    ''' last row's values stay. Every exception is swallowed, so a failed load keeps whatever values
    ''' the fields held before. The inner Finally closes the reader even when reading a column
    ''' fails.
    ''' </summary>
    Public Sub CargarVentasConfig()

        Try
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)

            Try

                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")

                End While


            Catch ex As Exception

            Finally

                dr.Close()

            End Try

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus to the previous or next field, giving keyboard navigation up
    ''' and down the column of inputs.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()

        End Select

    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox24.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Both arrows go to the same control here and in TextBox22_KeyDown, so the two fields bounce
    ''' focus between each other.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox26.Focus()

        End Select

    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Runs after the quantity field validates. It normalizes empty input to 0, warns about
    ''' negative values, checks the quantity against branch stock, and then sets the discount
    ''' percentage in TxtMoneda29. Each warning only refocuses a field; the rest of the method still
    ''' runs.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda3.Validated


        If TxtMoneda3.Text = "" Then

            TxtMoneda3.Text = 0

        End If

        If CDec(TxtMoneda3.Text) < 0 Then
            Mensaje("Cantidad no puede ser negativa...Verifique!!!")
            TxtMoneda3.Focus()
        End If

        ' can2 is assigned only inside the stock branch below, so when ProductoServicio returns 0
        ' it stays 0 in the threshold comparison further down.
        Dim cantidad, can2, sumar As Decimal


        ' Stock is checked only when ProductoServicio returns non-zero for the product key held in
        ' TextBox9.Tag.
        If sentVentas.ProductoServicio(TextBox9.Tag) <> 0 Then


            dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), txtNumSucursal.Tag)
            can2 = CDec(TxtMoneda3.Text)

            While dr.Read

                cantidad = dr("cantidad")
                ' With StockNegativo = 0, a sale is refused when branch stock is zero or negative,
                ' or smaller than the requested quantity.
                If StockNegativo = 0 Then

                    If cantidad <= 0 Then

                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()


                    Else

                        If CDbl(TxtMoneda3.Text) > cantidad Then


                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()


                        End If

                    End If


                Else
                    ' When negative stock is allowed, an excess quantity needs confirmation. An
                    ' empty sino counts the same as "NO" and sends focus back to the product
                    ' field.
                    If CDbl(TxtMoneda3.Text) > cantidad Then

                        confirmarVentaMercaderiaSinStock()

                        If sino = "NO" Or sino = "" Then

                            TextBox9.Focus()

                        End If

                    End If



                End If

            End While
        End If


        dr.Close()


        ' Reads a quantity threshold from PRODUCTOS by barcode. At or above it, the product's
        ' porcencantidad is added to porcen. Example: porcen 5, porcencantidad 2, threshold 10: a
        ' quantity of 12 gives 7, and a quantity of 8 gives 5.
        sumar = sentFuncion.TraeImporte("CANTIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

        If can2 >= sumar Then

            Dim sumar2 As Decimal


            sumar2 = sentFuncion.TraeImporte("porcencantidad", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

            TxtMoneda29.Text = porcen + sumar2
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        Else

            TxtMoneda29.Text = porcen
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        End If

    End Sub

    ''' <summary>
    ''' Asks whether to print. On Yes, it uses the cached Principal.nomImpresora, or else looks up a
    ''' printer with sentdetpc.Ultimo by TextBox3.Tag, machine IP, company and branch, where the
    ''' last row read wins. It prints only when a name was found.
    ''' </summary>
    Private Sub ImprimirComprobante()

        Dim frmRes As New frmMensaje

        frmRes.lblMensaje.Text = "Desea imprimir este Comprobante"


        frmRes.ShowDialog()

        If frmRes.DialogResult = Windows.Forms.DialogResult.Yes Then

            ' sino is cleared before printing so an earlier confirmation answer does not carry
            ' over.
            sino = ""

            If Principal.nomImpresora = "" Then

                Try

                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)

                    Try

                        While dr.Read

                            Principal.nomImpresora = dr("impresora")

                        End While

                    Catch ex As Exception

                    Finally

                        dr.Close()

                    End Try

                Catch ex As Exception

                End Try

            End If


            If Principal.nomImpresora = "" Then

                Mensaje("No ha seleccionado una impresora")

            Else
                Impfactura(Principal.nomImpresora)


            End If

        End If

        ' The dialog is disposed whether or not anything was printed.
        frmRes.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the report path from the application folder and loads the .rpt named by nombrereport.
    ''' It fills the report from SentInformes using invoice number TextBox1.Text, then sends it to
    ''' the given printer.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)

        Dim nomRptFactura As String
        Dim rutaRpt As String

        Dim Funcion As New Funcion.Sistema
        Dim Informe As New SentInformes.Informes

        rutaRpt = Funcion.AppPath(False)

        Try
            ' Drops a trailing "bin" folder, so "C:\App\bin" becomes "C:\App" and the .rpt and
            ' .xsd files are looked up one level up when running from a build output folder.
            Dim direccion As String = rutaRpt.Substring(rutaRpt.Length - 3, 3)
            If direccion = "bin" Then
                rutaRpt = rutaRpt.Substring(0, rutaRpt.Length - 4)
            End If
        Finally

        End Try


        nomRptFactura = rutaRpt
        nomRptFactura = nomRptFactura & "\" & nombrereport & ".rpt"

        Dim Reporte As New ReportDocument

        Try
        Reporte.Load(nomRptFactura)
        rutaRpt = rutaRpt & "\DsBalance.xsd"

        ' A form Tag of 1 selects the page-format data builder; any other Tag uses the
        ' continuous-form builder.
        If Me.Tag = 1 Then
            Reporte.SetDataSource(Informe.impFacturaNuevoFormato(rutaRpt, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            Reporte.SetDataSource(Informe.impFacturaNuevoFormatoContinuo(rutaRpt, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        End If


        Reporte.PrintOptions.PrinterName = nomImpresora
        ' One copy, not collated; start and end page 0 print every page.
        Reporte.PrintToPrinter(1, False, 0, 0)
        Finally
            ' Finally closes and disposes the report even if loading or printing throws, so the
            ' exception still propagates after cleanup.
            Reporte.Close()
            Reporte.Dispose()
        End Try


    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As System.EventArgs) Handles cmdBuscar.Click

        BuscarXNumero()


    End Sub

    ''' <summary>
    ''' Opens the product search, then rebinds TextBox9.Text to NUMCODIGO from a dataset fetched
    ''' with the chosen key. Existing bindings are cleared first, because WinForms rejects a second
    ''' binding on the same property.
    ''' </summary>
    Public Sub buscar()

        Dim tabla As DataSet = New DataSet

        buscar_producto()

        TextBox9.DataBindings.Clear()

        tabla.Dispose()
        tabla.Clear()

        tabla = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", tabla, "Table.NUMCODIGO"))

    End Sub

    ''' <summary>
    ''' Resets Campo_clave_tablas to 0 so that a cancelled dialog leaves 0. It sets the shared
    ''' Principal search fields to a product-and-line join before showing BuscarCodigo, and on OK
    ''' stores the chosen CodBuscar.
    ''' </summary>
    Public Sub buscar_producto()

        Dim busqueda As New BuscarCodigo
        Dim funcion As New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = 0

        'nombre de tabla
        Principal.CodigoBus = "P.CODPRODUCTO"


        'campo para buscar...
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"

        Principal.NumCodigoBus = "P.CODIGOBARRA"
        'NOMBRE DE TABLA....
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        busqueda.sentencia_where = "P.CODEMPRESA = "
        busqueda.Text = "Producto"

        busqueda.ShowDialog()

        If busqueda.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim objresultado As parametros
            objresultado = busqueda.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = objresultado.CodBuscar

        End If


        busqueda.Dispose()

    End Sub

    ''' <summary>
    ''' Reformats the rate and price text by removing dots and turning commas into decimal points,
    ''' so "1.234,50" becomes "1234.50", and a rate of "0" becomes "1". It then opens a product
    ''' search that shows total branch stock per product and, on a selection, copies barcode and
    ''' description into TextBox9 and TextBox10.
    ''' </summary>
    Private Sub BuscarProductos()

        Dim valor As String
        valor = TxtMoneda1.Text

        valor = valor.Replace(".", "")

        valor = valor.Replace(",", ".")

        If valor = "0" Then
            valor = "1"
        End If

        Dim precio As String
        If Principal.CALCIVA = 0 Then
            precio = TxtMoneda19.Text
        Else
            precio = CDec(TxtMoneda22.Text)
        End If

        precio = precio.Replace(".", "")

        precio = precio.Replace(",", ".")

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS PRO", "MAX(PRO.DESPRODUCTO)", "MAX(PRO.CODPRODUCTO)", "MAX(PRO.CODIGOBARRA)", "Buscar Producto", "PRO.CODEMPRESA = ", "PRO.CODPRODUCTO", "", "ISNULL((SELECT STR(SUM(PS.CANTIDAD),18,0) FROM PRODUCTOSUCURSAL PS WHERE PRO.CODPRODUCTO = PS.CODPRODUCTO),0)", "Cantidad", "", "", "", "", "", "")

        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Product search limited to the price list of client type tipoprecio, showing total stock and
    ''' a computed price. When the price's currency differs from TextBox6.Tag, the price is
    ''' converted with dbo.fnUltimaCotizacion at the form date, divided by the rate, and then raised
    ''' by the percentage. Example: price 10, quotation 7000, rate 7000, percentage 10 gives 11.
    ''' </summary>
    Private Sub BuscarProductosUltimo()

        Dim valorNum As Decimal = CDec(TxtMoneda1.Text)

        ' A zero rate is replaced by 1 because the rate is a divisor in the SQL price expression.
        If valorNum = 0 Then
            valorNum = 1
        End If

        Dim valor As String
        ' Invariant culture writes "." as the decimal separator, which is what a numeric literal
        ' inside the SQL text needs.
        valor = valorNum.ToString(CultureInfo.InvariantCulture)

        Dim precioNum As Decimal
        If Principal.CALCIVA = 0 Then
            precioNum = CDec(TxtMoneda19.Text)
        Else
            precioNum = CDec(TxtMoneda22.Text)
        End If

        Dim precio As String
        precio = precioNum.ToString(CultureInfo.InvariantCulture)

        Dim fecha As String = ""
        If TextBox5.Text.Trim <> "" Then
            ' yyyyMMdd HH:mm:ss is read by SQL Server's CAST to DATETIME the same way whatever the
            ' session language.
            fecha = CDate(TextBox5.Text.Trim).ToString("yyyyMMdd HH:mm:ss", CultureInfo.InvariantCulture)
        End If

        ' Quotes are doubled so the client type can sit inside the quoted SQL literal.
        Dim tipo As String = CStr(tipoprecio).Replace("'", "''")

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P, PRODUCTOSUCURSAL PS, PRECIO PR, TIPOCLIENTE TC", _
                                       "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", _
                                       "P.CODPRODUCTO = PS.CODPRODUCTO AND P.CODPRODUCTO = PR.CODPRODUCTO AND " + _
                                       "PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE AND TC.NUMTIPOCLIENTE = '" & tipo & "' AND P.CODEMPRESA =", _
                                       "P.CODPRODUCTO", "", "LTRIM(STR(SUM(PS.CANTIDAD),18," & Principal.CANDECIMALESCANTIDAD & "))", "Cantidad", _
                                       "CASE WHEN MAX(PR.CODMONEDA) <> " & TextBox6.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fecha & "' AS DATETIME))/" & valor & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & Principal.EmpCodigo & ",MAX(PR.CODMONEDA),CAST('" & fecha & "' AS DATETIME))/" & valor & _
                                       " * " & precio & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA)" + " " & "+ (MAX(PR.PRECIOVENTA) * " & precio & "/100),18," & canDecimales & ")) END ", "Precio " & StrConv(Label21.Text.Trim, VbStrConv.ProperCase), "", "", "", "")

        If MdBuscador.Campo_clave_tablas <> 0 Then

            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
    End Sub


    ''' <summary>
    ''' Searches sales dated from the start of the year two years back through now, excluding ESTADO
    ''' 5, and shows voucher type, client, RUC and ID number. After a pick it loads the sale in this
    ''' order: header bindings, CargarDatos flag, detail lines, client balance.
    ''' </summary>
    Public Sub BuscarXNumero()

        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V WITH (NOLOCK) " & vbCrLf & _
                                       "INNER JOIN TIPOCOMPROBANTE TC WITH (NOLOCK) ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & _
                                       "INNER JOIN CLIENTES C WITH (NOLOCK) ON V.CODCLIENTE = C.CODCLIENTE", _
                                       "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", _
                                       "V.CODVENTA", _
                                       "V.NUMVENTA", "Buscar Venta", "YEAR(V.FECHAVENTA) >= (YEAR(GETDATE())-2) AND V.ESTADO <> 5 AND V.CODEMPRESA = ", _
                                       "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")


        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(TextBox1.Text)
            CargarDatos = True
            CargarDetalle()
            saldocliente()
        End If


    End Sub

    ''' <summary>
    ''' Generic search dialog configured through the same Principal fields as buscar_producto.
    ''' Campo_clave_tablas is reset before the dialog so that a cancel yields 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim busqueda As New BuscarCodigo
        Dim funcion As New Funcion.Funcion

        'nombre de tabla
        Principal.CodigoBus = nombre_campo_codigo
        'campo para buscar...
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        'NOMBRE DE TABLA....
        Principal.NombretablaBus = nombre_tabla

        MdBuscador.Campo_clave_tablas = "0"

        busqueda.Text = nombre_tabla

        busqueda.ShowDialog()

        If busqueda.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim objresultado As parametros
            objresultado = busqueda.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = objresultado.CodBuscar

        End If

        busqueda.Dispose()

    End Sub

    ''' <summary>
    ''' Tries up to five passes over the product's price rows, from most to least specific. Pass 1
    ''' needs list, currency TextBox6.Tag, priority TextBox14.Tag and branch; pass 2 drops branch;
    ''' pass 3 needs the TextBox15.Tag currency; pass 4 needs the TextBox16.Tag currency; pass 5
    ''' accepts any currency for the list.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)

        Dim i, znum As Integer
        Dim precio, precio_final, cotizacion, cotizacion2 As Decimal
        Dim moneda As Long
        Dim lista As Decimal
        Dim codLista As Long = CODIGO_LISTA
        Dim ds As DataSet

        ds = sentVentas.PreciosProducto(codigo, Principal.EmpCodigo).DataSet

        detPrecio = ds.Tables("Table")

        precio_final = 0
        znum = 1

        Do

            For i = 0 To detPrecio.Rows.Count - 1

                moneda = detPrecio.Rows(i).Item("codmoneda") 'el precio puede ser en cualquier moneda
                DecimalPrecio(moneda)
                CotizacionMonedaPrecio(moneda)

                ' txtPrecio is rewritten for every row, including rows after a match, so the
                ' chosen value travels in precio_final and not in txtPrecio.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precio = txtPrecio.Text

                lista = detPrecio.Rows(i).Item("codlista")

                Select Case znum

                    'SUCURSAL ---------------------------------------------------------

                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag And detPrecio.Rows(i).Item("CODSUCURSAL") = txtNumSucursal.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio_final = txtPrecio.Text
                            ' Setting znum to 6 makes the remaining rows of this pass match no
                            ' Case, and the increment to 7 ends the Do loop. The first matching
                            ' row of the earliest matching pass wins, and if nothing matches the
                            ' price is 0.
                            znum = 6  'codigo lista seleccionado
                        End If

                        'DISTRIBUCION --------------------------------------------------------------------------------------
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precio_final = txtPrecio.Text

                            znum = 6  'codigo lista seleccionado
                        End If

                        'GUARANI-------------------------------------------------
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            cotizacion = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda2.Text
                            ' Converts by cotizacion2 / cotizacion: price 5 with TxtMoneda2 7000
                            ' and TxtMoneda1 1 gives 35000 before the canDecimales adjustment.
                            txtPrecio.Text = sentFuncion.Ajuste((precio * cotizacion2 / cotizacion), canDecimales)
                            precio_final = txtPrecio.Text
                            znum = 6
                        End If

                        'DOLAR --------------------------------------------------------------------
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            cotizacion = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda2.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio * (cotizacion2) / cotizacion), canDecimales)
                            precio_final = txtPrecio.Text
                            znum = 6
                        End If

                        'cualquier lista, cualquier moneda segun el normal------------------------------------------
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = codLista Then
                            cotizacion = TxtMoneda1.Text
                            cotizacion2 = TxtMoneda2.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precio * cotizacion2 / cotizacion), canDecimales)
                            precio_final = txtPrecio.Text
                            znum = 6
                        End If

                End Select

            Next

            znum = znum + 1

        Loop Until znum > 5


        ' The chosen price is kept in precioventalista as well as shown in TxtMoneda4.
        precioventalista = precio_final

        TxtMoneda4.Text = precio_final
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)


    End Sub

    ''' <summary>
    ''' Adds every open invoice and promissory-note balance of client TextBox2.Tag, each multiplied
    ''' by its cotizacion1. Example: 100 × 7000 plus 50 × 1 gives 700050.
    ''' </summary>
    Private Sub saldoclienteSoloFacturayPagare()
        totalsaldo = 0

        dr = Me.SentSaldoCliente.SaldoFactura(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + dr("saldo") * dr("cotizacion1")
        End While
        dr.Close()

        dr = Me.SentSaldoCliente.SaldoPagare(TextBox2.Tag, Principal.EmpCodigo)
        While dr.Read
            totalsaldo = totalsaldo + dr("saldo") * dr("cotizacion1")
        End While
        dr.Close()

        ' Bindings are removed so the computed total written to Text is not replaced by a bound
        ' source value.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = totalsaldo
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
    End Sub

End Class
End Namespace
