' Loads a saved presupuesto into the manual sales form, handles stock and price checks, and opens
' the payment dialog. CargarDatosPresupuesto fills the header first, including listaprecio, which
' is taken from the client. CargarDetallePresupuesto then checks each detail line against branch
' stock with ValidarCantidad and against the current list price with SugerirPrecioActual before
' loading it as a sale line. The detail loading relies on the header's listaprecio, currency tag
' and exchange-rate boxes. MostrarDataGridCaja passes the form's payment tables to
' VentasFormaCobro and takes them back only when saving is enabled and the dialog returns OK.
Imports Stock.Funcion
Imports Stock.MetroFramework
Imports MetroFramework
Imports System.Data.SqlClient
Imports Stock.Reportes


Namespace Stock
    Partial Public Class VentasManual
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Copies the presupuesto header into the form's controls. Throughout, a control's Tag
        ''' holds the internal code and its Text holds the visible number. If no header row is
        ''' returned, nothing is changed.
        ''' </summary>
        Private Sub CargarDatosPresupuesto(ByVal codPresupuesto As Long)
            Dim dtPre As New DataTable("PRESUPUESTO")
            Dim codLista As Long

            dtPre = sentPresupuestos.RecorrerDescripcionPresupuesto(codPresupuesto)
            If dtPre.Rows.Count = 0 Then
                Exit Sub
            End If
            ' The "+" here joins the row values with literal text, so these columns must hold
            ' values that can be concatenated as strings.
            lblPedido.Text = "PRESUPUESTO " + dtPre.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + dtPre.Rows(0)("NUMPRESUPUESTO")
            lblPedido.Tag = dtPre.Rows(0)("CODPRESUPUESTO")
            TextBox7.Tag = dtPre.Rows(0)("CODVENDEDOR") 'codigo del vendedor
            TextBox7.Text = dtPre.Rows(0)("NUMVENDEDOR") 'numero del vendedor
            Label29.Text = dtPre.Rows(0)("DESVENDEDOR")
            TextBox2.Tag = dtPre.Rows(0)("CODCLIENTE")
            TextBox2.Text = dtPre.Rows(0)("NUMCLIENTE")
            Label19.Text = dtPre.Rows(0)("NOMBRECLIENTE")
            ' The price list used later for detail price checks comes from the client's own
            ' CODLISTA, not from the presupuesto. The presupuesto's list goes only to TextBox21
            ' below.
            listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            ' Runs the client validation handler directly, as if the user had left TextBox2, so
            ' the client-dependent logic runs for the loaded client.
            TextBox2_Validated(Nothing, Nothing)

            TextBox18.Text = dtPre.Rows(0)("DIRENVIO")

            TextBox6.Tag = dtPre.Rows(0)("CODMONEDA")
            TextBox6.Text = dtPre.Rows(0)("NUMMONEDA")
            Label21.Text = dtPre.Rows(0)("DESMONEDA")


            ' DecimalMoneda and DecimalCotizacion are called once the currency is in TextBox6 and
            ' before any rate or total is written.
            DecimalMoneda()
            DecimalCotizacion()
            TxtMoneda1.Text = dtPre.Rows(0)("COTIZACION1")
            TxtMoneda2.Text = dtPre.Rows(0)("COTIZACION2")
            TextBox21.Tag = dtPre.Rows(0)("CODLISTA")
            TextBox21.Text = dtPre.Rows(0)("NUMLISTA")
            Label39.Text = dtPre.Rows(0)("DESLISTA")
            TxtMoneda7.Text = dtPre.Rows(0)("TOTALEXENTA")
            TxtMoneda8.Text = dtPre.Rows(0)("TOTALGRAVADA")
            TxtMoneda10.Text = dtPre.Rows(0)("TOTALDESCUENTO")
            TxtMoneda11.Text = dtPre.Rows(0)("TOTALIVA")
            LimpiarDatabinds()
            LimpiarDatabindsMoneda()

            ' Each total is re-applied from its own text after the data bindings are cleared. CDec
            ' raises an exception on empty or non-numeric text, and this method has no handler.
            TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
            TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
            TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
            TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
            TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
            TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

        End Sub

        ''' <summary>
        ''' Rebuilds the sale lines from the presupuesto detail. Each line gets the quantity that
        ''' stock allows, and lines without stock are dropped. Each line keeps its presupuesto price
        ''' even when the list price has changed. The user is told about every adjustment.
        ''' </summary>
        Private Sub CargarDetallePresupuesto(ByVal codPresupuesto As Long)

            Dim verificaCantidad As Boolean
            Dim i As Integer
            Dim stockPresupuesto As Decimal
            Dim cantidadPresupuesto As Decimal
            Dim Precio As Decimal
            Dim lista As Integer
            Dim msg12 As Boolean

            Dim msgPrecio As TxtMoneda.TxtMoneda

            Try
                detallePresupuesto = sentPresupuestos.RecorrerDetallePresupuesto(codPresupuesto)

                ' Clears the entry fields and any existing sale lines, so the presupuesto replaces
                ' them rather than being added to them.
                limpiarDetalle()
                detVentas.Rows.Clear()
                For i = 0 To detallePresupuesto.Rows.Count - 1
                    ' ValidarCantidad returns how much can be sold, with 0 meaning the line is
                    ' skipped. The branch comes from txtNumSucursal.Tag through Val, so a
                    ' non-numeric tag gives branch 0.
                    stockPresupuesto = ValidarCantidad(detallePresupuesto.Rows(i)("CODPRODUCTO"), Val(txtNumSucursal.Tag), detallePresupuesto.Rows(i)("CANTIDAD"))

                    If stockPresupuesto = 0 Then
                        MsgBox("El Producto " & detallePresupuesto.Rows(i)("CODIGOBARRA") & " " & detallePresupuesto.Rows(i)("DESPRODUCTO") & vbCrLf & _
                               "no tiene stock para cubrir este presupuesto." & vbCrLf & "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                    Else
                        cantidadPresupuesto = detallePresupuesto.Rows(i)("CANTIDAD")

                        ' Example: 3 in stock against 5 requested gives a line of 3 after the
                        ' message.
                        If stockPresupuesto < cantidadPresupuesto Then
                            MsgBox("El Producto " & detallePresupuesto.Rows(i)("CODIGOBARRA") & " " & detallePresupuesto.Rows(i)("DESPRODUCTO") & vbCrLf & _
                                   "no tiene stock suficiente para cubrir este presupuesto." & vbCrLf & "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                            ' The quantity is written through TxtMoneda3 and read back from its
                            ' text, so later amounts use the value as that control holds it.
                            TxtMoneda3.TextoSQL(stockPresupuesto)
                            cantidadPresupuesto = CDec((TxtMoneda3.Text))
                        Else
                            TxtMoneda3.TextoSQL(CDec(detallePresupuesto.Rows(i)("CANTIDAD")))
                            cantidadPresupuesto = CDec((TxtMoneda3.Text))
                        End If
                        TextBox9.Text = detallePresupuesto.Rows(i)("CODIGOBARRA")
                        TextBox9.Tag = detallePresupuesto.Rows(i)("CODPRODUCTO")
                        TextBox10.Text = detallePresupuesto.Rows(i)("DESPRODUCTO")
                        TxtMoneda19.Text = detallePresupuesto.Rows(i)("PORCENTAJEIVA")
                        ' Precio is the presupuesto's gross sale price. It is used for the line
                        ' amount whatever the current list price is.
                        TxtMoneda4.TextoSQL(CDec(detallePresupuesto.Rows(i)("PRECIOVENTABRUTO")))
                        Precio = CDec(TxtMoneda4.Text)

                        ' Sets precioventalistaActual, which is 0 if no price row matches
                        ' listaprecio.
                        SugerirPrecioActual(TextBox9.Tag, listaprecio)

                        ' When TextBox11 is 1, IVA is added to the list price before comparing.
                        ' Example: list price 100 at 10% gives 110, then Ajuste to 2 places and
                        ' rounding to canDecimales.
                        If TextBox11.Text = 1 Then

                            Dim MiPrecio As Decimal = precioventalistaActual
                            Dim MiPorcentaje As Decimal
                            If Principal.CALCIVA = 0 Then
                                MiPorcentaje = TxtMoneda19.Text
                            Else
                                MiPorcentaje = TxtMoneda22.Text
                            End If
                            precioventalistaActual = MiPrecio + (MiPrecio * MiPorcentaje / 100)
                            precioventalistaActual = sentFuncion.Ajuste(precioventalistaActual, 2)
                            ' Math.Round on a Decimal with a digit count rounds halves to even by
                            ' default.
                            precioventalistaActual = Math.Round(precioventalistaActual, canDecimales)


                        End If

                        ' A throwaway TxtMoneda is used only to format the current price for the
                        ' message text.
                        msgPrecio = New TxtMoneda.TxtMoneda
                        msgPrecio.Text = precioventalistaActual
                        msgPrecio.TextoSQL(msgPrecio.Text)
                        ' A price difference only produces a warning, and the line keeps Precio.
                        ' If no list price matched, the current price is 0, so any nonzero
                        ' presupuesto price triggers this message.
                        If Precio <> precioventalistaActual Then
                            MsgBox("El Producto " & detallePresupuesto.Rows(i)("CODIGOBARRA") & " " & detallePresupuesto.Rows(i)("DESPRODUCTO") & vbCrLf & "tiene una variacion en el precio de venta, actualmente es: " & msgPrecio.Text & vbCrLf & _
                                 "El Producto se incluirá igual en la factura con el precio del presupuesto.", MsgBoxStyle.Information, "Verificación de Stock")
                        End If


                        ' The line amount goes to TxtMoneda6 when the line has IVA and to
                        ' TxtMoneda5 when it does not; the other box is zeroed. Example: 4 × 25.50
                        ' = 102.00 in whichever box applies.
                        If detallePresupuesto.Rows(i)("IVA") > 0 Then
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(cantidadPresupuesto * Precio)
                        Else
                            TxtMoneda5.TextoSQL(cantidadPresupuesto * Precio)
                            TxtMoneda6.Text = 0
                        End If
                        TextBox10.Tag = detallePresupuesto.Rows(i)("CODMONEDA")
                        TxtMoneda18.TextoSQL(CDec(detallePresupuesto.Rows(i)("COSTOULTIMO")))
                        TxtMoneda28.TextoSQL(CDec(detallePresupuesto.Rows(i)("COSTOPROMEDIO")))
                        TxtMoneda19.TextoSQL(CDec(detallePresupuesto.Rows(i)("IVA")))
                        TxtMoneda29.TextoSQL(CDec(detallePresupuesto.Rows(i)("DESCUENTOLINEA")))
                        ' The same DESCUENTOLINEA value fills both TxtMoneda29 and TxtMoneda21.
                        TxtMoneda21.TextoSQL(CDec(detallePresupuesto.Rows(i)("DESCUENTOLINEA")))
                        TxtMoneda20.TextoSQL(CDec(detallePresupuesto.Rows(i)("COHEFICIENTE")))
                        TxtMoneda30.TextoSQL(CDec(detallePresupuesto.Rows(i)("PORCENCOMI")))
                        ' calculo la cotizacion de la moneda del producto
                        DecimalCotizacionProducto()
                        ' The product-currency rate is worked out after TextBox10.Tag holds the
                        ' line's currency and before the line is stored with its LINEANUMERO.
                        CotizacionMonedaProducto()
                        MakeDataSet(detallePresupuesto.Rows(i)("LINEANUMERO"))
                    End If
                    ' Runs for skipped lines as well, so a dropped product leaves no values in the
                    ' entry fields.
                    limpiarDetalle()
                Next
            Finally
                ' Finally runs even if an exception leaves the loop, and the exception then
                ' continues to the caller. With no sale lines left, the form is reset to a new,
                ' unlocked sale.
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
                    ' Selects the last loaded line in the grid.
                    dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
                End If

            End Try

        End Sub

        ''' <summary>
        ''' Finds the product's current price for the given list and leaves it in
        ''' precioventalistaActual, or 0 when no row has that list. The price rows stay in the form
        ''' field detPrecio.
        ''' </summary>
        Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)

            Dim i As Integer
            Dim Contador As Integer
            Dim pre As Decimal
            Dim precio As Decimal
            Dim cotizacion As Decimal
            Dim eli As System.Data.DataSet

            Dim monedaPrecio As Long
            Dim lista As Long

            lista = CODIGO_LISTA
            ' Price rows are fetched for the current company and branch. The code expects them in
            ' a table named "Table".
            eli = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
            detPrecio = eli.Tables("Table")
            pre = 0

            ' Five passes from the closest match to the loosest: list, currency and priority; list
            ' and currency; list in TextBox15.Tag's currency; list in TextBox16.Tag's currency;
            ' list alone. A match in passes 1 to 4 sets Contador to 5 and leaves the rows, which
            ' ends the search.
            For Contador = 1 To 5
                For i = 0 To detPrecio.Rows.Count - 1
                    monedaPrecio = CLng(detPrecio.Rows(i)("codmoneda"))
                    ' For every row, precision and rate are set up for that row's currency before
                    ' its price is written into txtPrecio and read back as precio.
                    DecimalPrecio(monedaPrecio)
                    CotizacionMonedaPrecio(monedaPrecio)
                    txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                    precio = CDec(txtPrecio.Text)

                    Dim codigoLis As Decimal
                    codigoLis = CDec(detPrecio.Rows(i)("codlista"))
                    Select Case Contador
                        Case 1
                            ' Passes 1 and 2 take the stored price as it is, with no currency
                            ' conversion.
                            If (detPrecio.Rows(i)("codlista") = lista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag) Then
                                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                                pre = CDec(txtPrecio.Text)
                                Contador = 5
                                Exit For
                            End If
                        Case 2
                            If (detPrecio.Rows(i)("CODLISTA") = lista And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag) Then
                                txtPrecio.Text = detPrecio.Rows(i)("precioventa")
                                pre = CDec(txtPrecio.Text)
                                Contador = 5
                                Exit For
                            End If
                        Case 3
                            If (detPrecio.Rows(i)("CODLISTA") = lista And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag) Then
                                Dim cotizacionLista As Decimal
                                Dim cotizacionDolar As Decimal
                                Dim precioUS As Decimal
                                cotizacionLista = CDec(TxtMoneda1.Text)
                                cotizacionDolar = CDec(TxtMoneda24.Text)
                                ' Passes 3 to 5 convert the stored price as precio × TxtMoneda24 ÷
                                ' TxtMoneda1. Example: 10 × 7.5 ÷ 1.5 = 50, then Ajuste to
                                ' canDecimales.
                                precioUS = precio * cotizacionDolar / cotizacionLista

                                txtPrecio.Text = sentFuncion.Ajuste(precioUS, canDecimales)
                                pre = CDec(txtPrecio.Text)

                                Contador = 5

                                Exit For
                            End If
                        Case 4
                            If (detPrecio.Rows(i)("CODLISTA") = lista And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag) Then
                                Dim cotizacionLista As Decimal
                                Dim cotizacionDolar As Decimal
                                Dim precioUS As Decimal
                                cotizacionLista = CDec(TxtMoneda1.Text)
                                cotizacionDolar = CDec(TxtMoneda24.Text)
                                precioUS = precio * cotizacionDolar / cotizacionLista

                                txtPrecio.Text = sentFuncion.Ajuste(precioUS, canDecimales)
                                pre = CDec(txtPrecio.Text)

                                Contador = 5

                                Exit For
                            End If
                        Case 5
                            ' Pass 5 leaves only the Select, not the row loop, so every later row
                            ' with the same list overwrites pre and the last match wins. Setting
                            ' Contador to 5 then lets the outer Next end the search.
                            If detPrecio.Rows(i)("CODLISTA") = lista Then
                                Dim cotizacionLista As Decimal
                                Dim cotizacionDolar As Decimal
                                Dim precioUS As Decimal
                                cotizacionLista = CDec(TxtMoneda1.Text)
                                cotizacionDolar = CDec(TxtMoneda24.Text)
                                precioUS = precio * cotizacionDolar / cotizacionLista

                                txtPrecio.Text = sentFuncion.Ajuste(precioUS, canDecimales)
                                pre = CDec(txtPrecio.Text)

                                Contador = 5
                                Exit Select
                            End If
                        Case Else
                            Exit Select
                    End Select
                Next
            Next

            precioventalistaActual = pre
        End Sub

        ''' <summary>
        ''' Locks branch, currency, vendor and address. The client box is not locked here.
        ''' </summary>
        Private Sub BloquearDatosDePedido()
            txtNumSucursal.ReadOnly = True
            TextBox6.ReadOnly = True
            TextBox7.ReadOnly = True
            TextBox18.ReadOnly = True


        End Sub

        ''' <summary>
        ''' Unlocks more fields than BloquearDatosDePedido locks: the client box and the product and
        ''' quantity entry controls as well.
        ''' </summary>
        Private Sub DesBloquearDatosDePedido()
            txtNumSucursal.ReadOnly = False
            TextBox6.ReadOnly = False
            TextBox2.ReadOnly = False
            TextBox7.ReadOnly = False
            TextBox18.ReadOnly = False
            TextBox9.ReadOnly = False
            TextBox9.Enabled = True
            TextBox10.Enabled = True
            TxtMoneda3.Enabled = True
        End Sub

        ''' <summary>
        ''' Returns how much of the requested quantity can be sold from the branch, where 0 means
        ''' none. Results depend on StockNegativo and may come from asking the user.
        ''' </summary>
        Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
            Dim cantidadStock As Decimal
            ' dr is a form-level reader, and every exit path below closes it.
            dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
            If dr.HasRows = False Then
                cantidadStock = 0
                dr.Close()
                ' Exit Function without a Return gives the Decimal default, so a product with no
                ' branch record returns 0.
                Exit Function
            End If
            dr.Read()
            cantidadStock = dr.Item("cantidad")
            ' With StockNegativo 0, stock is a hard cap. Stock of 0 or less gives 0, and a request
            ' of 8 against 5 in stock gives 5.
            If StockNegativo = 0 Then
                If Not cantidadStock > 0 Then
                    dr.Close()
                    Return 0
                End If
                If cantidad > cantidadStock Then
                    dr.Close()
                    Return cantidadStock
                End If
            Else
                ' Otherwise the user is asked. "NO" or no answer gives 0, and any other answer
                ' sells the full request even beyond stock, for example 5 against 2 in stock.
                If cantidad > cantidadStock Then
                    confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then
                        dr.Close()
                        Return 0
                    End If
                    dr.Close()
                    Return cantidad
                End If
            End If
            dr.Close()
            ' When stock covers the request, the stock figure is returned rather than the request.
            ' Callers treat any value of at least the request as the full quantity.
            Return cantidadStock
        End Function

        Private Sub TextBox23_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

        End Sub

        Private Sub VerificaContadoCredito()

        End Sub

        Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

        End Sub
        'Este boton permite el ingreso de mas de una forma de cobro 15/10/2013
        Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

            ' With no sale lines there is nothing to collect, so focus goes back to product entry.
            If Me.detVentas.Rows.Count = 0 Then
                TextBox9.Focus()
                Exit Sub
            End If

            RadioButton1.Checked = True
            MostrarDataGridCaja()
            Exit Sub

        End Sub

        Private Sub MostrarDataGridCaja()

            Dim lFormaCobro As VentasFormaCobro
            Dim tot As Decimal
            Dim cod As Object

            Try
                ' An empty or zero total shows no dialog. Exit Try jumps straight past the rest,
                ' to the empty Finally.
                If Me.TxtMoneda12.Text = "" Then
                    TextBox9.Focus()
                    Exit Try
                ElseIf CDec(Me.TxtMoneda12.Text) = 0 Then
                    TextBox9.Focus()
                    Exit Try
                End If

                ' Principal.totalventa is shared state that carries the base-currency total.
                Principal.totalventa = Me.TxtMoneda12.TxtMonedaBase
                lFormaCobro = New VentasFormaCobro
                lFormaCobro.Label40.Text = Principal.NumeroCaja
                lFormaCobro.Label41.Text = Principal.DesCobrador

                lFormaCobro.canDecimales = canDecimales

                lFormaCobro.CodigoVenta = Val(TextBox1.Text)


                lFormaCobro.TxtMonedaC1.Text = CDec(Me.TxtMoneda1.Text)
                lFormaCobro.importeTotal = CDec(Me.TxtMoneda12.Text)
                lFormaCobro.NumMoneda = TextBox6.Text.Trim
                lFormaCobro.Label75.Text = Me.TxtMoneda12.Text

                lFormaCobro.Fecha1.Text = TextBox5.Text.Trim
                lFormaCobro.DesProveedor = Label19.Text.Trim
                ' The client is passed through the dialog's DesProveedor and CodProveedor members.
                lFormaCobro.CodProveedor = Val(TextBox2.Tag)
                lFormaCobro.TextBox1.Text = Principal.NumeroCaja
                lFormaCobro.TextBox1.Tag = Principal.NumCaja
                cod = dtFormaCobro.Rows.Count
                ' The same dtFormaCobro table is given to both detFormaCobro and
                ' detFormaCobroDatos.
                lFormaCobro.detFormaCobro = dtFormaCobro
                lFormaCobro.detFormaCobroDatos = dtFormaCobro
                lFormaCobro.detChequeDatos = dtCheque
                lFormaCobro.detNotaCreditoDatos = dtNotaCredito
                lFormaCobro.detTarjetaDatos = dtTarjeta
                lFormaCobro.detDepositoDatos = dtDeposito

                ' An enabled save button means the sale is still editable. The dialog is opened in
                ' modify mode, and its tables replace the form's only on OK.
                If cmdGrabar.Enabled = True Then
                    lFormaCobro.modificar = 1
                    If (lFormaCobro.ShowDialog = Windows.Forms.DialogResult.OK) Then
                        dtFormaCobro = lFormaCobro.detFormaCobro
                        Dim YY As Object = dtFormaCobro.Rows.Count
                        dtCheque = lFormaCobro.dtCheque
                        dtTarjeta = lFormaCobro.dtTarjeta
                        dtNotaCredito = lFormaCobro.dtNotaCredito
                        dtDeposito = lFormaCobro.dtDeposito
                        ' vuelto comes from Label73 and the collected total from Label74, kept
                        ' both as Decimal and as text. A non-numeric Label74 raises an exception,
                        ' which the Catch below shows.
                        vuelto = lFormaCobro.Label73.Text.Trim

                        totalcobrado = CDec(lFormaCobro.Label74.Text.Trim)
                        totalcobrado2 = lFormaCobro.Label74.Text.Trim
                    End If
                    ' The dialog is disposed only after all its values have been copied out.
                    lFormaCobro.Dispose()
                    cmdGrabar.Focus()
                Else
                    ' Read-only display: the dialog is shown with modificar 0, and nothing is
                    ' copied back from it.
                    lFormaCobro.modificar = 0
                    lFormaCobro.ShowDialog()
                    lFormaCobro.Dispose()
                    cmdNuevo.Focus()
                End If

            Catch ex As Exception
                ' Any error in preparing or reading the dialog is shown to the user in full, and
                ' the method then returns normally.
                MsgBox(ex.ToString)
            Finally

            End Try
        End Sub
    End Class
End Namespace
