' Turns a stored quote (presupuesto) into the lines of the sale form and then hands the sale to
' the payment dialog. Header loading fills customer, seller, currency, rates, price list and
' totals. Detail loading walks each quote line, trims its quantity to branch stock through
' ValidarCantidad, gets the current list price through SugerirPrecioActual to warn about changes,
' and stores the line through the shared line-entry controls. The detail step reads listaprecio
' and the currency tag that header loading sets, so the header has to be loaded first. The payment
' step passes the form's payment tables to VentasFormaCobro and takes them back.
Imports Stock.BD
Imports Stock.sentVentas
Imports Stock.TxtMoneda
Imports Stock.Funcion
Imports Stock.Reportes
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports MetroFramework.Forms
Imports MetroFramework
Imports MetroFramework.Controls

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header controls from the quote's first row, with codes in Tag and visible numbers
    ''' or descriptions in Text; when the quote has no rows it returns without touching the form.
    ''' </summary>
    Private Sub CargarDatosPresupuesto(ByVal codPresupuesto As Long)
        Dim Dt As New DataTable("PRESUPUESTO")
        Dt = sentPresupuestos.RecorrerDescripcionPresupuesto(codPresupuesto)
        If Dt.Rows.Count = 0 Then Exit Sub
        lblPedido.Text = "PRESUPUESTO " + Dt.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + Dt.Rows(0)("NUMPRESUPUESTO")
        lblPedido.Tag = Dt.Rows(0)("CODPRESUPUESTO")
        TextBox7.Tag = Dt.Rows(0)("CODVENDEDOR")
        TextBox7.Text = Dt.Rows(0)("NUMVENDEDOR")
        Label29.Text = Dt.Rows(0)("DESVENDEDOR")
        TextBox2.Tag = Dt.Rows(0)("CODCLIENTE")
        TextBox2.Text = Dt.Rows(0)("NUMCLIENTE")
        Label19.Text = Dt.Rows(0)("NOMBRECLIENTE")
        ' The customer's price list goes into listaprecio, which CargarDetallePresupuesto later
        ' passes to SugerirPrecioActual when checking current prices.
        listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
        ' Runs the customer validation handler directly; the address, currency, rates, list and
        ' totals are assigned after it, so the quote's values are what remain in those controls.
        TextBox2_Validated(Nothing, Nothing)
        TextBox18.Text = Dt.Rows(0)("DIRENVIO")
        TextBox6.Tag = Dt.Rows(0)("CODMONEDA")
        TextBox6.Text = Dt.Rows(0)("NUMMONEDA")
        Label21.Text = Dt.Rows(0)("DESMONEDA")
        ' Called once the quote's currency is in TextBox6 and ahead of the rates and totals that
        ' are written next.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.Text = Dt.Rows(0)("COTIZACION1")
        TxtMoneda2.Text = Dt.Rows(0)("COTIZACION2")
        TextBox21.Tag = Dt.Rows(0)("CODLISTA")
        TextBox21.Text = Dt.Rows(0)("NUMLISTA")
        Label39.Text = Dt.Rows(0)("DESLISTA")
        TxtMoneda7.Text = Dt.Rows(0)("TOTALEXENTA")
        TxtMoneda8.Text = Dt.Rows(0)("TOTALGRAVADA")
        TxtMoneda10.Text = Dt.Rows(0)("TOTALDESCUENTO")
        TxtMoneda11.Text = Dt.Rows(0)("TOTALIVA")
        ' After the bindings are cleared, each amount is reparsed from its text with CDec and
        ' written back through TextoSQL; a text that CDec cannot parse throws here.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))
    End Sub

    ''' <summary>
    ''' Rebuilds detVentas from the quote's lines one at a time through the same entry controls used
    ''' for manual entry. In the Finally it either binds the grid or resets the whole form when no
    ''' line was kept.
    ''' </summary>
    Private Sub CargarDetallePresupuesto(ByVal codPresupuesto As Long)
        Try
            Dim i As Integer
            Dim cantidadPedido As Decimal
            Dim precioPedido As Decimal
            Dim codProducto As Long
            Dim cantidadAsignada As Decimal
            detallePresupuesto = sentPresupuestos.RecorrerDetallePresupuesto(codPresupuesto)
            limpiarDetalle()
            detVentas.Rows.Clear()

            For i = 0 To detallePresupuesto.Rows.Count - 1
                codProducto = detallePresupuesto.Rows(i)("CODPRODUCTO")
                cantidadAsignada = ValidarCantidad(codProducto, Val(txtNumSucursal.Tag), detallePresupuesto.Rows(i)("CANTIDAD"))
                ' A result of 0 drops the line with a notice; any other result is billed, capped
                ' at the request: 6 requested with 4 in stock bills 4, while 3 requested with 10
                ' in stock bills 3.
                If cantidadAsignada = 0 Then
                    MsgBox("El Producto " & detallePresupuesto.Rows(i)("CODIGOBARRA") & " " & detallePresupuesto.Rows(i)("DESPRODUCTO") & vbCrLf & _
                                           "no tiene stock para cubrir este presupuesto." & vbCrLf & _
                                           "El Producto no se incluirá en la factura.", vbInformation, "Verificación de Stock")
                Else
                    cantidadPedido = detallePresupuesto.Rows(i)("CANTIDAD")
                    If cantidadAsignada < cantidadPedido Then
                        MsgBox("El Producto " & detallePresupuesto.Rows(i)("CODIGOBARRA") & " " & detallePresupuesto.Rows(i)("DESPRODUCTO") & vbCrLf & _
                                               "no tiene stock suficiente para cubrir este presupuesto." & vbCrLf & _
                                               "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", vbInformation, "Verificación de Stock")
                        TxtMoneda3.TextoSQL(cantidadAsignada)
                        ' The quantity is read back from TxtMoneda3, so later arithmetic uses the
                        ' value as the control holds it.
                        cantidadPedido = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(detallePresupuesto.Rows(i)("CANTIDAD")))
                        cantidadPedido = TxtMoneda3.Text
                    End If
                    TextBox9.Text = detallePresupuesto.Rows(i)("CODIGOBARRA")
                    TextBox9.Tag = detallePresupuesto.Rows(i)("CODPRODUCTO")
                    TextBox10.Text = detallePresupuesto.Rows(i)("DESPRODUCTO")
                    ' PORCENTAJEIVA is placed in TxtMoneda19 first because the price check below
                    ' reads it as the tax rate; later in the loop it is overwritten with the IVA
                    ' column before the line is stored.
                    TxtMoneda19.Text = detallePresupuesto.Rows(i)("PORCENTAJEIVA")

                    TxtMoneda4.TextoSQL(CDec(detallePresupuesto.Rows(i)("PRECIOVENTABRUTO")))
                    precioPedido = TxtMoneda4.Text
                    ' Sets PrecioVentaListaActual to the product's current price in the customer's
                    ' list; here it is used only to compare and warn.
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)
                    ' When TextBox11 holds 1, the list price becomes tax-inclusive, using the
                    ' product rate when CALCIVA is 0 and TxtMoneda22 otherwise: 200 at 10 percent
                    ' gives 200 + 2000/100 = 220, which is then adjusted to 2 places and rounded
                    ' to canDecimales.
                    If TextBox11.Text = 1 Then
                        Dim PrecioCal, PrecioSinIva, PorIva As Decimal
                        PrecioSinIva = PrecioVentaListaActual
                        If CALCIVA = 0 Then
                            PorIva = TxtMoneda19.Text
                        Else
                            PorIva = TxtMoneda22.Text
                        End If
                        PrecioCal = PrecioSinIva + (PrecioSinIva * PorIva) / 100
                        PrecioCal = sentFuncion.Ajuste(PrecioCal, 2)
                        PrecioCal = Math.Round(PrecioCal, canDecimales)
                        PrecioVentaListaActual = PrecioCal
                    End If
                    ' A throwaway TxtMoneda only formats the current price for the message.
                    Dim TxtMonedaCantidad As New TxtMoneda.TxtMoneda
                    TxtMonedaCantidad.Text = PrecioVentaListaActual
                    TxtMonedaCantidad.TextoSQL(TxtMonedaCantidad.Text)
                    ' A price difference only warns; the line keeps the quote's price,
                    ' precioPedido.
                    If Not precioPedido = PrecioVentaListaActual Then
                        MsgBox("El Producto " & detallePresupuesto.Rows(i)("CODIGOBARRA") & " " & detallePresupuesto.Rows(i)("DESPRODUCTO") & vbCrLf & _
                                               "tiene una variacion en el precio de venta, actualmente es: " & TxtMonedaCantidad.Text & vbCrLf & _
                                               "El Producto se incluirá igual en la factura con el precio del presupuesto.", vbInformation, "Verificación de Stock")
                    End If

                    ' Lines with a positive IVA put quantity × price in TxtMoneda6 and zero in
                    ' TxtMoneda5, and other lines do the reverse; 3 at 50 puts 150 in TxtMoneda6
                    ' for a taxed line.
                    If detallePresupuesto.Rows(i)("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantidadPedido * precioPedido)
                    Else
                        TxtMoneda5.TextoSQL(cantidadPedido * precioPedido)
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detallePresupuesto.Rows(i)("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(detallePresupuesto.Rows(i)("COSTOULTIMO"))) 'Costo Ultimo
                    TxtMoneda28.TextoSQL(CDec(detallePresupuesto.Rows(i)("COSTOPROMEDIO"))) 'Costo Promedio
                    TxtMoneda19.TextoSQL(CDec(detallePresupuesto.Rows(i)("IVA")))
                    TxtMoneda29.TextoSQL(CDec(detallePresupuesto.Rows(i)("DESCUENTOLINEA")))
                    TxtMoneda21.TextoSQL(CDec(detallePresupuesto.Rows(i)("DESCUENTOLINEA")))
                    TxtMoneda20.TextoSQL(CDec(detallePresupuesto.Rows(i)("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detallePresupuesto.Rows(i)("PORCENCOMI")))
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    ' MakeDataSet receives the quote's own line number along with the values
                    ' prepared in the controls.
                    MakeDataSet(detallePresupuesto.Rows(i)("LINEANUMERO"))

                End If
                ' The entry controls are cleared after every line, skipped ones included, so no
                ' values carry into the next iteration.
                limpiarDetalle()
            Next
        Finally
            ' Runs even when a line throws, and the exception still propagates afterwards. With no
            ' billable lines the quote is abandoned, the inputs are unlocked and a new document is
            ' started; otherwise the grid is bound and positioned on the last line.
            If detVentas.Rows.Count = 0 Then
                MsgBox("No se dispone del stock suficiente para cubrir este Presupuesto", MsgBoxStyle.Critical, "Ventas")
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                TextBox3.Focus()
            Else
                MakeDataStyle()
                dgDetalle.DataSource = detVentas
                dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds the product's current price for list CODIGO_LISTA in up to five passes over the same
    ''' rows, each looser than the last. The price ends up in PrecioVentaListaActual, or 0 when no
    ''' row of that list exists.
    ''' </summary>
    Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim conPrecio As Integer
        Dim PrecioVentaListaPrincipal As Decimal
        Dim TasaPrecio, TasaLista, precioVentaPro As Decimal
        Dim codMoneda As Long
        Dim codLista As Long
        codLista = CODIGO_LISTA
        Dim ds As DataSet
        ds = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = ds.Tables("Table")
        PrecioVentaListaPrincipal = 0
        conPrecio = 1
        ' A match sets conPrecio to 5, and the increment after the For makes it 6, which ends the
        ' loop; without a match each pass moves on to the next criterion.
        Do
            For i As Integer = 0 To detPrecio.Rows.Count - 1
                codMoneda = detPrecio.Rows(i)("codmoneda")
                ' Each row's currency is passed to DecimalPrecio and CotizacionMonedaPrecio before
                ' that row's price is read into txtPrecio.
                DecimalPrecio(codMoneda)
                CotizacionMonedaPrecio(codMoneda)
                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                precioVentaPro = txtPrecio.Text
                Dim codListaPrecio As Decimal = detPrecio.Rows(i)("codlista")
                Select Case conPrecio
                    ' Pass 1 needs the list, the sale currency in TextBox6.Tag and the priority in
                    ' TextBox14.Tag. Pass 2 drops the priority, and passes 3 and 4 accept the
                    ' currencies in TextBox15.Tag and TextBox16.Tag.
                    Case 1
                        If detPrecio.Rows(i)("codlista") = codLista And _
                           detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And _
                           detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            PrecioVentaListaPrincipal = txtPrecio.Text
                            conPrecio = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("CODLISTA") = codLista And _
                           detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                            PrecioVentaListaPrincipal = txtPrecio.Text
                            conPrecio = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("CODLISTA") = codLista And _
                           detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            TasaPrecio = TxtMoneda1.Text
                            TasaLista = TxtMoneda24.Text
                            ' Converted prices are price × TxtMoneda24 / TxtMoneda1, adjusted to
                            ' canDecimales: 10 with 5 and 2 gives 25. TxtMoneda1 must be nonzero
                            ' here.
                            txtPrecio.Text = sentFuncion.Ajuste((precioVentaPro * TasaLista) / TasaPrecio, canDecimales)
                            PrecioVentaListaPrincipal = txtPrecio.Text
                            conPrecio = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("CODLISTA") = codLista And _
                           detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            TasaPrecio = TxtMoneda1.Text
                            TasaLista = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precioVentaPro * TasaLista) / TasaPrecio, canDecimales)
                            PrecioVentaListaPrincipal = txtPrecio.Text
                            conPrecio = 5
                            Exit For
                        End If
                    Case 5
                        ' The last pass takes any currency of the list and has no Exit For, so the
                        ' last matching row wins.
                        If detPrecio.Rows(i)("CODLISTA") = codLista Then
                            TasaPrecio = TxtMoneda1.Text
                            TasaLista = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precioVentaPro * TasaLista) / TasaPrecio, canDecimales)
                            PrecioVentaListaPrincipal = txtPrecio.Text
                            conPrecio = 5
                        End If
                End Select
            Next i
            conPrecio = conPrecio + 1
        Loop While conPrecio <= 5
        PrecioVentaListaActual = PrecioVentaListaPrincipal
    End Sub

    ''' <summary>
    ''' Locks branch, currency, seller, TextBox28 and address while a quote is loaded.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox28.ReadOnly = True
        TextBox18.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Unlocks more than BloquearDatosDePedido locks: it also opens customer and product entry and
    ''' enables the description and quantity fields.
    ''' </summary>
    Private Sub DesBloquearDatosDePedido()
        txtNumSucursal.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox28.ReadOnly = False
        TextBox18.ReadOnly = False
        TextBox9.ReadOnly = False
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns 0 when the product has no stock record for the branch, the request once a sale
    ''' above stock is confirmed, or the branch stock otherwise; a result at or above the requested
    ''' quantity means the caller bills the full request.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        ' dr is a form-level reader, and each return path closes it before leaving.
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            dr.Read()
            Dim StockAsignado As Decimal = dr("cantidad")
            ' With StockNegativo at 0, a sale never exceeds stock: zero or negative stock gives 0,
            ' and a larger request gives the stock figure.
            If StockNegativo = 0 Then
                If StockAsignado <= 0 Then
                    dr.Close()
                    Return 0
                End If
                If cantidad > StockAsignado Then
                    dr.Close()
                    Return StockAsignado
                End If
            Else
                ' Otherwise a request above stock asks the user through
                ' confirmarVentaMercaderiaSinStock, which leaves the answer in sino.
                If cantidad > StockAsignado Then
                    confirmarVentaMercaderiaSinStock()
                    ' An empty answer counts as a refusal, same as "NO"; on acceptance the requested
                    ' quantity is returned.
                    If sino = "NO" Or sino = "" Then
                        dr.Close()
                        Return 0
                    End If
                    dr.Close()
                    Return cantidad
                End If
            End If
            ' A request that fits returns the full stock figure, which the caller caps at the
            ' requested quantity.
            dr.Close()
            Return StockAsignado
        End If
    End Function

    Private Sub TextBox23_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub

    Private Sub VerificaContadoCredito()

    End Sub

    Private Sub Panel2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' With no detail lines the focus returns to product entry and no payment is asked for;
    ''' otherwise RadioButton1 is selected before the payment dialog opens.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ")
            Exit Sub
        End If
        RadioButton1.Checked = True
        MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Opens VentasFormaCobro for the current total and passes in the form's payment tables. When
    ''' the sale can still be saved, it takes the edited tables and amounts back.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            Dim vent As VentasFormaCobro

            ' An empty or zero total returns the focus to product entry instead of opening the
            ' dialog.
            If TxtMoneda12.Text = "" Then
                TextBox9.Focus()
                Exit Sub
            End If

            If CDec(TxtMoneda12.Text) = 0 Then
                TextBox9.Focus()
                Exit Sub
            End If


            ' totalventa takes the base-currency value of the total, while the dialog receives the
            ' displayed total.
            totalventa = TxtMoneda12.TxtMonedaBase
            vent = New VentasFormaCobro
            vent.Label40.Text = NumeroCaja
            vent.Label41.Text = DesCobrador
            vent.canDecimales = canDecimales
            vent.CodigoVenta = Val(TextBox1.Text)
            vent.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
            vent.importeTotal = TxtMoneda12.Text
            vent.NumMoneda = TextBox6.Text.Trim
            vent.Label75.Text = TxtMoneda12.Text
            vent.Fecha1.Text = TextBox5.Text.Trim
            ' The customer is passed in the dialog's DesProveedor and CodProveedor.
            vent.DesProveedor = Label19.Text.Trim
            vent.CodProveedor = Val(TextBox2.Tag)
            vent.TextBox1.Text = NumeroCaja
            vent.TextBox1.Tag = NumCaja
            Dim elementos = dtFormaCobro.Rows.Count
            ' The same dtFormaCobro table is passed both as detFormaCobro and as
            ' detFormaCobroDatos.
            vent.detFormaCobro = dtFormaCobro
            vent.detFormaCobroDatos = dtFormaCobro
            vent.detChequeDatos = dtCheque
            vent.detNotaCreditoDatos = dtNotaCredito
            vent.detTarjetaDatos = dtTarjeta
            vent.detDepositoDatos = dtDeposito
            ' An enabled save button means the sale is still open. modificar 1 lets the user edit,
            ' and on OK the tables, change and collected amount are copied back; otherwise
            ' modificar 0 opens the dialog for viewing and nothing is copied.
            If cmdGrabar.Enabled Then
                vent.modificar = 1
                If vent.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    dtFormaCobro = vent.detFormaCobro
                    Dim elementos1 = dtFormaCobro.Rows.Count
                    dtCheque = vent.dtCheque
                    dtTarjeta = vent.dtTarjeta
                    dtNotaCredito = vent.dtNotaCredito
                    dtDeposito = vent.dtDeposito
                    vuelto = vent.Label73.Text.Trim
                    totalcobrado = vent.Label74.Text.Trim
                    totalcobrado2 = vent.Label74.Text.Trim
                End If
                vent.Dispose()
                cmdGrabar.Focus()

            Else
                vent.modificar = 0
                vent.ShowDialog()
                vent.Dispose()
                cmdNuevo.Focus()
            End If
        Catch ex As Exception
            ' Any error is shown in full in a message box instead of being propagated.
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

End Class
End Namespace
