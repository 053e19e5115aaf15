' Loads pending order lines and saved budgets into the sale form's line grid, and locks or unlocks
' the header fields. The line-entry controls (TextBox9, TextBox10, TxtMoneda3 to TxtMoneda30) act
' as a per-line buffer: each source row is copied into them, MakeDataSet appends the buffer to
' detVentas, and limpiarDetalle empties it for the next row. CargarDatosPresupuesto fills the
' header and sets listaprecio, TextBox6.Tag and TxtMoneda1. CargarDetallePresupuesto reads those
' values, directly and through SugerirPrecioActual, so the header has to be loaded before the
' detail. SugerirPrecioActual returns its price through the shared field precioventalistaActual.
Imports Stock.Principal
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds detVentas from the rows of detPedidoNo whose Estado is "A", each taken at its
    ''' pending quantity CANTIDADPEN. Any rows already in the grid are discarded first.
    ''' </summary>
    Sub CargarDetalleVentaPedidoNoCubierto()
        Dim i As Integer
        Dim nCantidad As Decimal
        Dim nPrecioVenta As Decimal
        limpiarDetalle()
        detVentas.Rows.Clear()
        Try
            With detPedidoNo

                For i = 0 To .Rows.Count - 1

                    If .Rows(i).Item("Estado") = "A" Then
                        TextBox9.Tag = .Rows(i).Item("CODPRODUCTO")
                        TextBox9.Text = .Rows(i).Item("CODIGOBARRA")
                        TextBox10.Text = .Rows(i).Item("DESPRODUCTO")
                        nCantidad = .Rows(i).Item("CANTIDADPEN")
                        TxtMoneda3.TextoSQL(nCantidad)

                        nPrecioVenta = .Rows(i).Item("PRECIOVENTABRUTO")
                        TxtMoneda4.TextoSQL(nPrecioVenta)

                        ' The line amount goes to exactly one of two boxes: TxtMoneda6 when the
                        ' product has IVA, TxtMoneda5 when it is exempt. For example, price 12.5 ×
                        ' quantity 3 with IVA > 0 gives TxtMoneda6 = 37.5 (rounded to
                        ' canDecimales) and TxtMoneda5 = 0.
                        If .Rows(i).Item("IVA") > 0 Then
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(System.Math.Round(nPrecioVenta * nCantidad, canDecimales))
                        Else
                            TxtMoneda5.TextoSQL(System.Math.Round(nPrecioVenta * nCantidad, canDecimales))
                            TxtMoneda6.Text = 0
                        End If
                        TextBox10.Tag = .Rows(i).Item("CODMONEDA")
                        TxtMoneda18.TextoSQL(CDec(.Rows(i).Item("COSTOULTIMO")))
                        TxtMoneda28.TextoSQL(CDec(.Rows(i).Item("COSTOPROMEDIO")))
                        TxtMoneda19.TextoSQL(CDec(.Rows(i).Item("IVA")))
                        TxtMoneda29.TextoSQL(CDec(.Rows(i).Item("DESCUENTO")))
                        TxtMoneda21.TextoSQL(CDec(.Rows(i).Item("DESCUENTO")))
                        ' Re-passes the box's own current text through TextoSQL, so it keeps its
                        ' value and only its formatting is redone.
                        TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                        TxtMoneda20.TextoSQL(CDec(.Rows(i).Item("COHEFICIENTE")))
                        TxtMoneda30.TextoSQL(CDec(.Rows(i).Item("PORCENCOMI")))
                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()
                        precioventalista = .Rows(i).Item("PRECIOVENTALISTA")
                        ' Line number 0 is passed for every order line, unlike budget lines, which
                        ' carry their own LINEANUMERO.
                        MakeDataSet(0)
                        limpiarDetalle()
                    End If
                Next i
            End With

        Finally

            ' Runs even if the loop throws, so the grid always reflects whatever rows reached
            ' detVentas. When there are rows, the current cell is placed on the last one; when
            ' there are none, the grid is unbound and its styles are cleared.
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then


                    dgDetalle.DataSource = detVentas
                    Dim i3 As Integer = detVentas.Rows.Count - 1
                    Dim curCell As New DataGridCell(i3, 0)
                    dgDetalle.CurrentCell = curCell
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
    ''' Copies a budget's header (vendor, client, delivery address, currency, rates, price list and
    ''' totals) into the form. If the budget is not found, nothing is changed.
    ''' </summary>
    Private Sub CargarDatosPresupuesto(ByVal codPresupuesto As Long)
        Dim PresupuestoDT As New DataTable("PRESUPUESTO")
        PresupuestoDT = sentPresupuestos.RecorrerDescripcionPresupuesto(codPresupuesto)
        If PresupuestoDT.Rows.Count = 0 Then Exit Sub
        lblPedido.Text = "PRESUPUESTO " + PresupuestoDT.Rows(0).Item("NUMTIPOCOMPRO") + " - Nº " + PresupuestoDT.Rows(0).Item("NUMPRESUPUESTO")
        lblPedido.Tag = PresupuestoDT.Rows(0).Item("CODPRESUPUESTO")
        TextBox7.Tag = PresupuestoDT.Rows(0).Item("CODVENDEDOR")
        TextBox7.Text = PresupuestoDT.Rows(0).Item("NUMVENDEDOR")
        Label29.Text = PresupuestoDT.Rows(0).Item("DESVENDEDOR")
        TextBox2.Tag = PresupuestoDT.Rows(0).Item("CODCLIENTE")
        TextBox2.Text = PresupuestoDT.Rows(0).Item("NUMCLIENTE")
        Label19.Text = PresupuestoDT.Rows(0).Item("NOMBRECLIENTE")

        ' listaprecio is taken from the client record, not from the budget. It is the list that
        ' CargarDetallePresupuesto later uses to look up current prices, while TextBox21 shows the
        ' budget's own CODLISTA.
        listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

        ' Runs the client field's validation handler as if the user had just left TextBox2, after
        ' the client's Tag and Text are set.
        TextBox2_Validated(Nothing, Nothing)

        TextBox18.Text = PresupuestoDT.Rows(0).Item("DIRENVIO")
        TextBox6.Tag = PresupuestoDT.Rows(0).Item("CODMONEDA")
        TextBox6.Text = PresupuestoDT.Rows(0).Item("NUMMONEDA")
        Label21.Text = PresupuestoDT.Rows(0).Item("DESMONEDA")

        ' The decimal settings for the currency are applied before the exchange rates are written
        ' to TxtMoneda1 and TxtMoneda2.
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.Text = PresupuestoDT.Rows(0).Item("COTIZACION1")
        TxtMoneda2.Text = PresupuestoDT.Rows(0).Item("COTIZACION2")

        TextBox21.Tag = PresupuestoDT.Rows(0).Item("CODLISTA")
        TextBox21.Text = PresupuestoDT.Rows(0).Item("NUMLISTA")
        Label39.Text = PresupuestoDT.Rows(0).Item("DESLISTA")

        TxtMoneda7.Text = PresupuestoDT.Rows(0).Item("TOTALEXENTA")
        TxtMoneda8.Text = PresupuestoDT.Rows(0).Item("TOTALGRAVADA")
        TxtMoneda10.Text = PresupuestoDT.Rows(0).Item("TOTALDESCUENTO")
        TxtMoneda11.Text = PresupuestoDT.Rows(0).Item("TOTALIVA")

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' After the bindings are cleared, each amount is read back from its box's text with CDec
        ' and passed through TextoSQL. CDec throws if a box holds non-numeric text.
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))
    End Sub
    ''' <summary>
    ''' Turns each budget line into a sale line, limited by available stock. A line whose
    ''' ValidarCantidad result is 0 is skipped with a message. A smaller result replaces the
    ''' budgeted quantity: for example, 10 budgeted with 4 returned adds the line with 4. The
    ''' budget's price is always kept; a differing current price only triggers a warning.
    ''' </summary>
    Private Sub CargarDetallePresupuesto(ByVal codPresupuesto As Long)
        Dim i As Integer
        Dim nCantidad As Decimal
        Dim nCantidadPresupuesto As Decimal
        Dim nPrecioVenta As Decimal
        Try

            detallePresupuesto = sentPresupuestos.RecorrerDetallePresupuesto(codPresupuesto)

            limpiarDetalle()

            detVentas.Rows.Clear()
            For i = 0 To detallePresupuesto.Rows.Count - 1

                nCantidad = ValidarCantidad(detallePresupuesto.Rows(i).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detallePresupuesto.Rows(i).Item("CANTIDAD"))

                If nCantidad = 0 Then
                    MsgBox("El Producto " & detallePresupuesto.Rows(i).Item("CODIGOBARRA") & " " & detallePresupuesto.Rows(i).Item("DESPRODUCTO") & vbCrLf & "no tiene stock para cubrir este presupuesto." & vbCrLf & "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    nCantidadPresupuesto = detallePresupuesto.Rows(i).Item("CANTIDAD")
                    If nCantidad < nCantidadPresupuesto Then
                        MsgBox("El Producto " & detallePresupuesto.Rows(i).Item("CODIGOBARRA") & " " & detallePresupuesto.Rows(i).Item("DESPRODUCTO") & vbCrLf & "no tiene stock suficiente para cubrir este presupuesto." & vbCrLf & "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        TxtMoneda3.TextoSQL(nCantidad)
                        ' The quantity used for the amount is read back from the formatted
                        ' TxtMoneda3, not taken from nCantidad directly.
                        nCantidadPresupuesto = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("CANTIDAD")))
                        nCantidadPresupuesto = TxtMoneda3.Text
                    End If
                    TextBox9.Text = detallePresupuesto.Rows(i).Item("CODIGOBARRA")
                    TextBox9.Tag = detallePresupuesto.Rows(i).Item("CODPRODUCTO")
                    TextBox10.Text = detallePresupuesto.Rows(i).Item("DESPRODUCTO")
                    ' PORCENTAJEIVA is used only for the price comparison below; TxtMoneda19 is
                    ' overwritten with the IVA column before the line is added.
                    TxtMoneda19.Text = detallePresupuesto.Rows(i).Item("PORCENTAJEIVA")
                    TxtMoneda4.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("PRECIOVENTABRUTO")))
                    nPrecioVenta = TxtMoneda4.Text

                    SugerirPrecioActual(TextBox9.Tag, listaprecio)
                    ' When TextBox11 holds 1, the current list price gets IVA added so it can be
                    ' compared with the budget price. The rate comes from TxtMoneda19 when CALCIVA
                    ' is 0, otherwise from TxtMoneda22. For example, base 100 at 10% gives 110,
                    ' which is then passed through Ajuste to 2 places and rounded to canDecimales.
                    If CDbl(TextBox11.Text) = 1 Then

                        Dim racument As Decimal
                        Dim base As Decimal
                        Dim iv As Decimal

                        base = precioventalistaActual

                        If CDbl(CALCIVA) = 0 Then
                            iv = TxtMoneda19.Text
                        Else
                            iv = TxtMoneda22.Text
                        End If

                        racument = base + base * iv / 100

                        racument = sentFuncion.Ajuste(racument, 2)
                        racument = System.Math.Round(racument, canDecimales)

                        precioventalistaActual = racument

                    End If
                    ' A throwaway TxtMoneda is used only to format the current price for the
                    ' message text.
                    Dim PrecioActual As New TxtMoneda.TxtMoneda

                    PrecioActual.Text = precioventalistaActual
                    PrecioActual.TextoSQL(PrecioActual.Text)
                    If nPrecioVenta <> precioventalistaActual Then
                        MsgBox("El Producto " & detallePresupuesto.Rows(i).Item("CODIGOBARRA") & " " & detallePresupuesto.Rows(i).Item("DESPRODUCTO") & vbCrLf & "tiene una variacion en el precio de venta, actualmente es: " & PrecioActual.Text & vbCrLf & "El Producto se incluirá igual en la factura con el precio del presupuesto.", MsgBoxStyle.Information, "Verificación de Stock")

                    End If

                    ' Same exempt/taxed split as the pending-order loader, but here the product is
                    ' not rounded before TextoSQL.
                    If detallePresupuesto.Rows(i).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(nPrecioVenta * nCantidadPresupuesto)
                    Else
                        TxtMoneda5.TextoSQL(nPrecioVenta * nCantidadPresupuesto)
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detallePresupuesto.Rows(i).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("COSTOPROMEDIO")))
                    TxtMoneda19.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("IVA")))
                    TxtMoneda29.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("DESCUENTOLINEA")))
                    TxtMoneda21.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("DESCUENTOLINEA")))
                    TxtMoneda20.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detallePresupuesto.Rows(i).Item("PORCENCOMI")))
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    MakeDataSet(detallePresupuesto.Rows(i).Item("LINEANUMERO"))

                End If
                ' Clears the buffer after every row, including skipped ones, so no values carry
                ' over into the next line.
                limpiarDetalle()

            Next i
        Finally
            ' Also runs after an exception. If no line could be added, the whole form is reset for
            ' a new sale and focus goes to TextBox3. Otherwise the grid is bound and the last row
            ' is made current.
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
    ''' Finds the product's current selling price in list CODIGO_LISTA and stores it in
    ''' precioventalistaActual. The Do loop makes up to five passes over the price rows, each with a
    ''' looser rule than the one before. A match in passes 1 to 4 sets CantidadPrecio to 5, and the
    ''' increment then makes it 6, which ends the loop. If no pass matches, the result is 0.
    ''' </summary>
    Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim I As Integer
        Dim nPrecioProducto As Decimal
        Dim nPrecioVenta As Decimal
        Dim cotizacionProducto As Decimal
        Dim cotizacionOrigen As Decimal
        Dim codLista As Long
        Dim codMoneda As Decimal
        Dim CantidadPrecio As Integer

        Dim Ds As DataSet
        Dim MONEDA_ACTUAL As Long

        codLista = CODIGO_LISTA

        Ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)


        detPrecio = Ds.Tables("Table")

        nPrecioVenta = 0
        CantidadPrecio = 1
        Do

            For I = 0 To detPrecio.Rows.Count - 1

                MONEDA_ACTUAL = detPrecio.Rows(I).Item("codmoneda")

                ' Called for every row before its match is tested, so the decimal and rate
                ' settings reflect this row's currency when a conversion below uses TxtMoneda24.
                DecimalPrecio(MONEDA_ACTUAL)
                CotizacionMonedaPrecio(MONEDA_ACTUAL)

                txtPrecio.Text = detPrecio.Rows(I).Item("precioventa")
                nPrecioProducto = txtPrecio.Text
                codMoneda = detPrecio.Rows(I).Item("codlista")

                Select Case CantidadPrecio
                    ' Pass 1 requires the list, the form currency (TextBox6.Tag) and the priority
                    ' in TextBox14.Tag; pass 2 drops the priority.
                    Case 1
                        If detPrecio.Rows(I).Item("codlista") = codLista And detPrecio.Rows(I).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(I).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(I).Item("precioventa")
                            nPrecioVenta = txtPrecio.Text
                            CantidadPrecio = 5
                            Exit For
                        End If

                    Case 2
                        If detPrecio.Rows(I).Item("CODLISTA") = codLista And detPrecio.Rows(I).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(I).Item("precioventa")
                            nPrecioVenta = txtPrecio.Text
                            CantidadPrecio = 5
                            Exit For
                        End If

                    ' Passes 3 and 4 accept prices in the currencies held in TextBox15.Tag and
                    ' TextBox16.Tag and convert them as price × TxtMoneda24 / TxtMoneda1. For
                    ' example, 10 × 7000 / 1 gives 70000, which Ajuste then adjusts to
                    ' canDecimales.
                    Case 3
                        If detPrecio.Rows(I).Item("CODLISTA") = codLista And detPrecio.Rows(I).Item("codmoneda") = TextBox15.Tag Then
                            cotizacionProducto = TxtMoneda1.Text
                            cotizacionOrigen = TxtMoneda24.Text

                            txtPrecio.Text = sentFuncion.Ajuste(((nPrecioProducto * cotizacionOrigen) / cotizacionProducto), canDecimales)
                            nPrecioVenta = txtPrecio.Text
                            CantidadPrecio = 5
                            Exit For
                        End If

                    Case 4
                        If detPrecio.Rows(I).Item("CODLISTA") = codLista And detPrecio.Rows(I).Item("codmoneda") = TextBox16.Tag Then
                            cotizacionProducto = TxtMoneda1.Text
                            cotizacionOrigen = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((nPrecioProducto * cotizacionOrigen) / cotizacionProducto), canDecimales)
                            nPrecioVenta = txtPrecio.Text
                            CantidadPrecio = 5
                            Exit For
                        End If
                    ' Pass 5 accepts any currency in the list. It has no Exit For, so when several
                    ' rows match, the last one checked wins.
                    Case 5
                        If detPrecio.Rows(I).Item("CODLISTA") = codLista Then
                            cotizacionProducto = TxtMoneda1.Text
                            cotizacionOrigen = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((nPrecioProducto * cotizacionOrigen) / cotizacionProducto), canDecimales)
                            nPrecioVenta = txtPrecio.Text
                            CantidadPrecio = 5

                        End If

                End Select
            Next
            CantidadPrecio = CantidadPrecio + 1
        Loop While CantidadPrecio <= 5
        precioventalistaActual = nPrecioVenta
    End Sub
    ''' <summary>
    ''' Makes the branch, currency, vendor, TextBox28 and delivery-address fields read-only, leaving
    ''' the client field untouched.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox28.ReadOnly = True
        TextBox18.ReadOnly = True

    End Sub
    ''' <summary>
    ''' Unlocks the same header fields and also the client field. It additionally re-enables the
    ''' line-entry code, description and quantity boxes.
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
End Class
End Namespace
