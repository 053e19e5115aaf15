' Turns a pending order into the detail of this sales form. CargarPedido lets the user pick an
' order, CargarDatosPedido fills the header controls, and CargarDetallePedido rebuilds detVentas
' line by line. Each order line passes through ValidarCantidad, which may drop it or cut its
' quantity to the branch stock. It also passes through SugerirPrecioActual, which leaves the
' current list price in the shared field precioventalistaActual so it can be compared with the
' order price. Loading an order locks the header fields; cancelling the search, or ending with no
' loadable lines, unlocks them and resets the form.
Imports BD.Sql
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    Private Sub CargarPedido()
        ' Reset before the search so that a closed or cancelled search leaves 0, which the check
        ' below reads as "no order chosen".
        MdBuscador.Campo_clave_tablas = 0
        ' The filter offers only orders with ESTADO = 1 that no VENTAS row refers to yet, so an
        ' order already taken into a sale is not offered again.
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE" & _
                                " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR" & _
                                " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE",
                                "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido",
                                "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = ",
                                "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor",
                                "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "", "", "")

        ' No order picked: unlock the header and start a blank entry.
        If MdBuscador.Campo_clave_tablas = 0 Then
            Call DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
        Else
            ' The header must load before the detail, because the detail pass reads listaprecio,
            ' TextBox11 and TextBox6.Tag, and CargarDatosPedido sets all three.
            Call BloquearDatosDePedido()
            Call CargarDatosPedido(MdBuscador.Campo_clave_tablas)
            Call CargarDetallePedido(MdBuscador.Campo_clave_tablas)
            cmdGrabar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Copies the single header row of the order into the header controls; with no row it returns
    ''' at once and leaves the form as it was.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim dt As New DataTable("PEDIDOS")
        dt = sentVentas.RecorrerDescripcionPedido(codPedido)
        If dt.Rows.Count = 0 Then Exit Sub

        lblPedido.Text = "PEDIDO " + dt.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + dt.Rows(0)("NUMPEDIDO")
        lblPedido.Tag = dt.Rows(0)("CODPEDIDO")
        TextBox7.Tag = dt.Rows(0)("CODVENDEDOR")
        TextBox7.Text = dt.Rows(0)("NUMVENDEDOR")
        Label29.Text = dt.Rows(0)("DESVENDEDOR")
        TextBox2.Tag = dt.Rows(0)("CODCLIENTE")
        TextBox2.Text = dt.Rows(0)("NUMCLIENTE")
        Label19.Text = dt.Rows(0)("NOMBRECLIENTE")

        ' The price list used to suggest current prices comes from the customer's own record, not
        ' from the order's CODLISTA shown in TextBox21 further down.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, Principal.EmpCodigo)

        ' The client's Validated handler runs with the order's client in place; condition,
        ' address, currency and list are written after it, so the order's values are the ones left
        ' in those controls.
        TextBox2_Validated(Nothing, Nothing)
        TextBox24.Tag = dt.Rows(0)("CODCONDICION")
        TextBox24.Text = dt.Rows(0)("NUMCONDICION")
        Label43.Text = dt.Rows(0)("DESCONDICION")
        TextBox18.Text = dt.Rows(0)("DIRENVIO")

        TextBox6.Tag = dt.Rows(0)("CODMONEDA")
        TextBox6.Text = dt.Rows(0)("NUMMONEDA")
        Label21.Text = dt.Rows(0)("DESMONEDA")
        ' Decimals for the currency and its exchange rate are set before the rates are written
        ' into TxtMoneda1 and TxtMoneda2.
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.Text = dt.Rows(0)("COTIZACION1")
        TxtMoneda2.Text = dt.Rows(0)("COTIZACION2")

        TextBox21.Tag = dt.Rows(0)("CODLISTA")
        TextBox21.Text = dt.Rows(0)("NUMLISTA")
        Label39.Text = dt.Rows(0)("DESLISTA")

        TxtMoneda7.Text = dt.Rows(0)("TOTALEXENTA")
        TxtMoneda8.Text = dt.Rows(0)("TOTALGRAVADA")
        TxtMoneda10.Text = dt.Rows(0)("TOTALDESCUENTO")
        TxtMoneda11.Text = dt.Rows(0)("TOTALIVA")

        TextBox11.Text = dt.Rows(0)("TIPOPEDIDO")

        ' Bindings are cleared first; then each amount just written as text is parsed with CDec
        ' and passed back through TextoSQL, so a non-numeric value here raises an error from CDec.
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub
    ''' <summary>
    ''' Rebuilds detVentas from the order lines: each line is checked for stock, the detail controls
    ''' are filled, and MakeDataSet appends it with the order's price even when the list price has
    ''' moved.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)

        Dim dt As DataTable
        Dim row As Integer
        Dim cantidadDisponible As Decimal
        Dim cantidadPedida As Decimal
        Dim precio As Decimal
        Dim TxtPrecioActual As TxtMoneda.TxtMoneda
        Try
            dt = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()
            For row = 0 To dt.Rows.Count - 1
                ' ValidarCantidad returns 0 to drop the line. Otherwise it returns the stock on
                ' hand, which may exceed the ordered quantity, or the order once it is confirmed.
                cantidadDisponible = ValidarCantidad(dt.Rows(row)("CODPRODUCTO"), Val(txtNumSucursal.Tag()), dt.Rows(row)("CANTIDADPEDIDO"))
                If cantidadDisponible = 0 Then
                    MsgBox("El Producto " & dt.Rows(row)("CODIGOBARRA") & " " & dt.Rows(row)("DESPRODUCTO") & vbCrLf & _
                           "no tiene stock para cubrir este pedido." & vbCrLf & _
                           "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    cantidadPedida = dt.Rows(row)("CANTIDADPEDIDO")
                    ' Example with StockNegativo = 0: ordered 10 and stock 6 gives
                    ' cantidadDisponible 6, so the line is billed for 6; stock 15 is not below 10,
                    ' so the full 10 is kept.
                    If cantidadDisponible < cantidadPedida Then
                        MsgBox("El Producto " & dt.Rows(row)("CODIGOBARRA") & " " & dt.Rows(row)("DESPRODUCTO") & vbCrLf & _
                               "no tiene stock suficiente para cubrir este pedido." & vbCrLf & _
                               "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        ' The quantity goes through TxtMoneda3 and is read back from its Text, so
                        ' cantidadPedida holds the value as that control presents it.
                        TxtMoneda3.TextoSQL(cantidadDisponible)
                        cantidadPedida = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(dt.Rows(row)("CANTIDADPEDIDO")))
                        cantidadPedida = TxtMoneda3.Text
                    End If
                    TextBox9.Text = dt.Rows(row)("CODIGOBARRA")
                    TextBox9.Tag = dt.Rows(row)("codproducto")
                    TextBox10.Text = dt.Rows(row)("DESPRODUCTO")
                    ' TxtMoneda19 holds PORCENTAJEIVA here because the tax step below reads it;
                    ' further down it is replaced with the IVA column.
                    TxtMoneda19.Text = dt.Rows(row)("PORCENTAJEIVA")

                    TxtMoneda4.TextoSQL(CDec(dt.Rows(row)("PRECIOVENTABRUTO")))
                    precio = TxtMoneda4.Text
                    Me.SugerirPrecioActual(TextBox9.Tag, listaprecio)
                    ' With TIPOPEDIDO = 1 the tax is added to the list price before comparing. For
                    ' example, list 100 at rate 10 gives 100 + 10 = 110, adjusted to 2 decimals
                    ' and then rounded to canDecimales. The rate comes from TxtMoneda19 when
                    ' Principal.CALCIVA = 0, otherwise from TxtMoneda22.
                    If TextBox11.Text = 1 Then
                        Dim TotalIMPUESTO, PrecioConIva As Decimal
                        Dim AuximpuestoUNO, AuximpuestoDOS As Decimal
                        PrecioConIva = precioventalistaActual
                        If Principal.CALCIVA = 0 Then TotalIMPUESTO = TxtMoneda19.Text Else TotalIMPUESTO = TxtMoneda22.Text
                        AuximpuestoUNO = PrecioConIva
                        AuximpuestoDOS = (AuximpuestoUNO * TotalIMPUESTO) / 100
                        TotalIMPUESTO = AuximpuestoUNO + AuximpuestoDOS
                        TotalIMPUESTO = sentFuncion.Ajuste(TotalIMPUESTO, 2)
                        TotalIMPUESTO = Math.Round(TotalIMPUESTO, canDecimales)
                        'el resultado del total del iva tambien lo quiero con 2 decimaes
                        precioventalistaActual = TotalIMPUESTO
                    End If

                    ' A separate TxtMoneda only formats the current price for the message text.
                    TxtPrecioActual = New TxtMoneda.TxtMoneda
                    TxtPrecioActual.Text = precioventalistaActual
                    TxtPrecioActual.TextoSQL(TxtPrecioActual.Text)

                    ' A price change only informs the user; the line still uses precio, the price
                    ' stored in the order.
                    If precio <> precioventalistaActual Then
                        MsgBox("El Producto " & dt.Rows(row)("CODIGOBARRA") & " " & dt.Rows(row)("DESPRODUCTO") & vbCrLf & _
                               "tiene una variacion en el precio de venta, actualmente es: " & TxtPrecioActual.Text & vbCrLf & _
                               "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")
                    End If

                    ' A line with IVA above 0 puts its amount in TxtMoneda6 and zero in
                    ' TxtMoneda5; otherwise the reverse. The amount is quantity times order price,
                    ' so 3 units at 50 give 150.
                    If dt.Rows(row)("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantidadPedida * precio)
                    Else
                        TxtMoneda5.TextoSQL(cantidadPedida * precio)
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = dt.Rows(row)("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(dt.Rows(row)("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(dt.Rows(row)("COSTOPROMEDIO")))
                    TxtMoneda19.TextoSQL(CDec(dt.Rows(row)("IVA")))
                    TxtMoneda29.TextoSQL(CDec(dt.Rows(row)("DESC")))
                    TxtMoneda21.TextoSQL(CDec(dt.Rows(row)("DESC")))
                    TxtMoneda20.TextoSQL(CDec(dt.Rows(row)("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(dt.Rows(row)("PORCENCOMI")))

                    ' These run after TextBox10.Tag gets the line's currency and before
                    ' MakeDataSet adds the line with the order's LINEANUMERO.
                    Call DecimalCotizacionProducto()
                    Call CotizacionMonedaProducto()
                    MakeDataSet(dt.Rows(row)("LINEANUMERO"))
                End If

                ' Cleared on every pass, skipped lines included, so no value carries into the next
                ' line.
                limpiarDetalle()
            Next
        Finally
            ' Runs even if an error escapes the loop. With no line in detVentas, the order is
            ' abandoned and the form reset as for a cancelled search; otherwise the grid is bound
            ' and its last line selected.
            If detVentas.Rows.Count = 0 Then
                MsgBox("No se dispone del stock suficiente para cubrir este Pedido", MsgBoxStyle.Critical, "Ventas")
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                TextBox3.Focus()
            Else
                Call MakeDataStyle()
                dgDetalle.DataSource = detVentas
                dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the current selling price of a product in the given list and writes it to
    ''' precioventalistaActual; the value is 0 when no row of that list matches.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim R, I As Integer
        Dim PRECIO_ACTUAL, PRECIO_LISTA As Decimal
        Dim CODIGOMONEDA As Long
        Dim PRECIO_REFERENCIA, COTIZACION_REFERENCIA As Decimal
        'ejecucion de la consulta
        Dim LISTA_PRECIO As Long = CODIGO_LISTA
        ' Price rows are fetched for the session's company and branch and kept in the form field
        ' detPrecio.
        Dim DsPrecio As DataSet = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = DsPrecio.Tables("Table")

        PRECIO_ACTUAL = 0
        R = 1
        ' Each pass R = 1 to 5 relaxes the match: list, currency and priority; then list and
        ' currency; then list with the TextBox15 currency; then list with the TextBox16 currency;
        ' then list only. A match sets R to 5 and, in rules 1 to 4, leaves the rows, so the step
        ' below ends the loop with that price. With no match the price stays 0.
        Do
            For I = 0 To detPrecio.Rows.Count - 1
                CODIGOMONEDA = detPrecio.Rows(I)("codmoneda")
                ' Decimals and rate are set for each row's own currency before its precioventa is
                ' read back through txtPrecio into PRECIO_LISTA.
                DecimalPrecio(CODIGOMONEDA)
                CotizacionMonedaPrecio(CODIGOMONEDA)
                txtPrecio.Text = detPrecio.Rows(I)("precioventa")
                PRECIO_LISTA = txtPrecio.Text
                Select Case R
                    Case 1 'CON CODIGO DE LISTA, CODIGO DE MONEDA Y CODIGO DE PRIORIDAD DE PRECIO
                        If detPrecio.Rows(I)("codlista") = LISTA_PRECIO And detPrecio.Rows(I)("codmoneda") = TextBox6.Tag And detPrecio.Rows(I)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(I)("precioventa")
                            PRECIO_ACTUAL = txtPrecio.Text
                            R = 5
                            Exit For
                        End If
                    Case 2 'CODIGO DE LISTA Y CODIGO DE MONEDA
                        If detPrecio.Rows(I)("CODLISTA") = LISTA_PRECIO And detPrecio.Rows(I)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(I)("precioventa")
                            PRECIO_ACTUAL = txtPrecio.Text
                            R = 5
                            Exit For
                        End If
                    Case 3 'CODIGO DE LISTA, COD MONEDA REF, COTI REF
                        If detPrecio.Rows(I)("CODLISTA") = LISTA_PRECIO And detPrecio.Rows(I)("codmoneda") = TextBox15.Tag Then
                            PRECIO_REFERENCIA = TxtMoneda1.Text
                            COTIZACION_REFERENCIA = TxtMoneda24.Text
                            ' Conversion multiplies the list price by TxtMoneda24, divides by
                            ' TxtMoneda1 and adjusts to canDecimales; for example, 10 × 4000 /
                            ' 5000 = 8.
                            txtPrecio.Text = sentFuncion.Ajuste(((PRECIO_LISTA * COTIZACION_REFERENCIA) / PRECIO_REFERENCIA), canDecimales)
                            PRECIO_ACTUAL = txtPrecio.Text
                            R = 5
                            Exit For
                        End If
                    Case 4 'CODIGO DE LISTA, MONEDA REF.
                        If detPrecio.Rows(I)("CODLISTA") = LISTA_PRECIO And detPrecio.Rows(I)("codmoneda") = TextBox16.Tag Then
                            PRECIO_REFERENCIA = TxtMoneda1.Text
                            COTIZACION_REFERENCIA = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((PRECIO_LISTA * COTIZACION_REFERENCIA) / PRECIO_REFERENCIA), canDecimales)
                            PRECIO_ACTUAL = txtPrecio.Text
                            R = 5
                            Exit For
                        End If
                    Case 5 'SOLO CODIGO DE LISTA
                        ' Unlike rules 1 to 4 there is no Exit For here, so when several rows of
                        ' the list exist, the last one read sets the price.
                        If detPrecio.Rows(I)("CODLISTA") = LISTA_PRECIO Then
                            PRECIO_REFERENCIA = TxtMoneda1.Text
                            COTIZACION_REFERENCIA = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(((PRECIO_LISTA * COTIZACION_REFERENCIA) / PRECIO_REFERENCIA), canDecimales)
                            PRECIO_ACTUAL = txtPrecio.Text
                            R = 5
                        End If
                End Select

            Next I
            ' After a match R is 5, so this makes it 6 and ends the loop; otherwise the next rule
            ' is tried.
            R = R + 1
        Loop Until R > 5

        precioventalistaActual = PRECIO_ACTUAL
    End Sub

    ''' <summary>
    ''' Locks only the header fields; the product entry fields are left as they are.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox18.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Besides the header fields, this re-enables the product entry fields TextBox9, TextBox10 and
    ''' TxtMoneda3.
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
    ''' Returns 0 when the product has no stock row in the branch. With StockNegativo = 0, stock at
    ''' or below 0 gives 0, and a request above the stock gives the stock. Otherwise a larger
    ''' request asks for confirmation: "NO" or no answer gives 0, a yes gives cantidad. Every other
    ''' path returns stockActual.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal

        ' dr is a form-level reader; each path below closes it before returning.
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)

        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            dr.Read()

            Dim stockActual As Decimal = dr("cantidad")

            ' With StockNegativo = 0 and stock 8, a request for 6 returns 8 and a request for 10
            ' also returns 8; with stock 0 or below, any request returns 0.
            If StockNegativo = 0 Then
                If stockActual <= 0 Then
                    dr.Close()
                    Return 0
                Else
                    If cantidad > stockActual Then
                        dr.Close()
                        Return stockActual
                    End If
                End If
            Else
                If cantidad > stockActual Then
                    ' The confirmation leaves its answer in the form field sino, which is read
                    ' right after.
                    Call confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then
                        dr.Close()
                        Return 0
                    End If
                    dr.Close()
                    Return cantidad
                End If
            End If

            dr.Close()

            Return stockActual
        End If

    End Function

    ''' <summary>
    ''' Opens the quick customer dialog preset with the given code; on OK its code and name fill the
    ''' customer fields, otherwise the customer is cleared.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")

        Mensaje("Ingrese datos del Nuevo Cliente")

        Dim obj As New ClienteRapido
        obj.codSucursal = txtNumSucursal.Tag
        obj.win = Me.WinPopup1
        obj.TextBox1.Text = codigo
        obj.TextBox5.Text = codigo

        ' Only the cancel path resets TextBox2.Tag to 0; on OK just the code text and the name
        ' label are set.
        If obj.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = obj.TextBox1.Text
            Label19.Text = obj.TextBox3.Text + " " + obj.TextBox2.Text
        Else
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label19.Text = ""
        End If

        obj.Dispose()
        Me.Enabled = True

        ' The customer Validated handler runs after either outcome, so the fields that depend on
        ' the customer follow the new code or the cleared one; focus then moves to product code
        ' entry.
        TextBox2_Validated(Nothing, Nothing)
        TextBox9.Focus()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' With no detail lines the button only moves focus to TxtMoneda32.
        If detVentas.Rows.Count = 0 Then
            TxtMoneda32.Focus()
        Else
            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ")
            Else
                ' With lines present, RadioButton5 chooses between FormaCobro and
                ' MostrarDataGridCaja.
                If RadioButton5.Checked Then
                    FormaCobro()
                Else
                    MostrarDataGridCaja()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
