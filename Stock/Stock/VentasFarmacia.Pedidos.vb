' Fills the sale entry screen from a pending order, from a quote that has no sale yet, or from the
' uncovered lines of earlier orders. Each loader takes a key from a search dialog
' (Campo_clave_tablas) or a child form, locks the header, then loads the header and the lines.
' Detail loaders use the single-line entry controls (TextBox9, TextBox10, the TxtMoneda boxes) as
' a staging area: fill them from one row, call MakeDataSet to append to detVentas, then
' limpiarDetalle to clear them. The grid is bound in Finally blocks, so it shows whatever rows
' were added even if a later row throws.
Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form


    Private Sub CargarPedido()
        ' Reset to 0 so that the check below treats a search closed without a choice as 0 rather
        ' than reusing an earlier key.
        Campo_clave_tablas = 0
        ' Lists active orders (ESTADO = 1) that no sale references yet, for the current company,
        ' by zone descending then order date. The trailing "--" turns any text appended after this
        ' filter into an SQL comment.
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE INNER JOIN ZONA Z ON CL.CODZONA = Z.CODZONA ", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = " & Principal.EmpCodigo & vbCrLf &
            " ORDER BY Z.DESZONA DESC, P.FECHAPEDIDO --", "", "", "RTRIM(V.NUMVENDEDOR) +   ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "Z.DESZONA", "Zona", "")
        ' No order chosen: unlock the header and start a blank new sale.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
            Exit Sub
        End If
        ' The header is loaded before the lines because the line loader reads listaprecio and the
        ' order type (TextBox11) set by CargarDatosPedido.
        BloquearDatosDePedido()
        CargarDatosPedido(Campo_clave_tablas)
        CargarDetallePedido(Campo_clave_tablas)
        cmdGrabar.Focus()
    End Sub

    Private Sub CargarPresupuesto()
        ' Lists quotes with no sale (CODVENTA is null) for the current company. The zone uses a
        ' left outer join, so clients without a zone still appear, and the date is shown as
        ' dd/mm/yyyy (style 103).
        MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS P inner join TIPOCOMPROBANTE TC on TC.CODCOMPROBANTE = P.CODCOMPROBANTE inner join VENDEDOR V on V.CODVENDEDOR = P.CODVENDEDOR inner join CLIENTES CL on CL.CODCLIENTE = P.CODCLIENTE left outer join ZONA Z on CL.CODZONA = Z.CODZONA ", "rtrim(TC.NUMTIPOCOMPRO) + ' - ' + rtrim(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "P.CODVENTA is null and P.CODEMPRESA = " & Principal.EmpCodigo & vbCrLf &
                     " order by Z.DESZONA desc, P.FECHAPRESUPUESTO --", "", "", "rtrim(V.NUMVENDEDOR) + ' - ' + rtrim(V.DESVENDEDOR)", "Vendedor", "rtrim(CL.APELLIDO) + ' ' + rtrim(CL.NOMBRE)", "Cliente", "convert(varchar(10), P.FECHAPRESUPUESTO, 103)", "Fecha", "Z.DESZONA", "Zona", "")
        ' On cancel this path only unlocks and starts a new sale; unlike CargarPedido it does not
        ' call limpiar.
        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            Nuevo()
            Exit Sub
        End If
        BloquearDatosDePedido()
        CargarDatosPresupuesto(Campo_clave_tablas)
        CargarDetallePresupuesto(Campo_clave_tablas)
        cmdGrabar.Focus()
    End Sub

    ''' <summary>
    ''' Copies the first order row into the header controls, with codes in Tag and visible numbers
    ''' in Text. If no row is returned, the form is left unchanged.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim dtPedido As New DataTable("PEDIDOS")
        dtPedido = sentVentas.RecorrerDescripcionPedido(codPedido)
        If dtPedido.Rows.Count = 0 Then Exit Sub
        lblPedido.Text = "PEDIDO " + dtPedido.Rows(0).Item("NUMTIPOCOMPRO") + " - Nº " + dtPedido.Rows(0).Item("NUMPEDIDO")
        lblPedido.Tag = dtPedido.Rows(0).Item("CODPEDIDO")
        TextBox7.Tag = dtPedido.Rows(0).Item("CODVENDEDOR")
        TextBox7.Text = dtPedido.Rows(0).Item("NUMVENDEDOR")
        Label29.Text = dtPedido.Rows(0).Item("DESVENDEDOR")
        TextBox2.Tag = dtPedido.Rows(0).Item("CODCLIENTE")
        TextBox2.Text = dtPedido.Rows(0).Item("NUMCLIENTE")
        Label19.Text = dtPedido.Rows(0).Item("NOMBRECLIENTE")
        ' The client's price list is read here; later, CargarDetallePedido passes it to
        ' SugerirPrecioActual to compare prices.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, Principal.EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)
        TextBox24.Tag = dtPedido.Rows(0).Item("CODCONDICION")
        TextBox24.Text = dtPedido.Rows(0).Item("NUMCONDICION")
        Label43.Text = dtPedido.Rows(0).Item("DESCONDICION")
        TextBox18.Text = dtPedido.Rows(0).Item("DIRENVIO")
        TextBox6.Tag = dtPedido.Rows(0).Item("CODMONEDA")
        TextBox6.Text = dtPedido.Rows(0).Item("NUMMONEDA")
        Label21.Text = dtPedido.Rows(0).Item("DESMONEDA")
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.Text = dtPedido.Rows(0).Item("COTIZACION1")
        TxtMoneda2.Text = dtPedido.Rows(0).Item("COTIZACION2")
        TextBox21.Tag = dtPedido.Rows(0).Item("CODLISTA")
        TextBox21.Text = dtPedido.Rows(0).Item("NUMLISTA")
        Label39.Text = dtPedido.Rows(0).Item("DESLISTA")
        TxtMoneda7.Text = dtPedido.Rows(0).Item("TOTALEXENTA")
        TxtMoneda8.Text = dtPedido.Rows(0).Item("TOTALGRAVADA")
        TxtMoneda10.Text = dtPedido.Rows(0).Item("TOTALDESCUENTO")
        TxtMoneda11.Text = dtPedido.Rows(0).Item("TOTALIVA")
        TextBox11.Text = dtPedido.Rows(0).Item("TIPOPEDIDO")
        ' After bindings are cleared, each amount is written back through TextoSQL from CDec of
        ' its own text. CDec throws if a database value did not convert to a decimal string.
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
    ''' For each order line, the stock check decides the outcome: zero stock skips the line, partial
    ''' stock uses the available quantity, and full stock uses the ordered quantity. The order's
    ''' price is always the one kept; the current list price is only compared for a warning.
    ''' </summary>
    Private Sub CargarDetallePedido(codPedido As Long)
        Try
            detallePedido = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()
            Dim i As Integer
            Dim cantidadPedida As Decimal
            Dim cantidadUnidad As Decimal
            Dim cantidadStock As Decimal
            For i = 0 To detallePedido.Rows.Count - 1
                ' Returns the quantity the branch in txtNumSucursal.Tag can supply. Example: 10
                ' ordered and 4 returned gives a line of 4 units.
                cantidadStock = ValidarCantidad(CLng(detallePedido.Rows(i).Item("CODPRODUCTO")), CLng(Val(txtNumSucursal.Tag)), CDec(detallePedido.Rows(i).Item("CANTIDADPEDIDO")))
                If cantidadStock = 0 Then
                    MsgBox("El Producto " & detallePedido.Rows(i).Item("CODIGOBARRA") & " " & detallePedido.Rows(i).Item("DESPRODUCTO") & vbCrLf & "no tiene stock para cubrir este pedido." & vbCrLf & "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                    ' Clears the staging controls before skipping so values from this row do not
                    ' carry into the next line.
                    limpiarDetalle()
                    Continue For
                End If
                cantidadPedida = CDec(detallePedido.Rows(i).Item("CANTIDADPEDIDO"))
                If cantidadStock < cantidadPedida Then
                    MsgBox("El Producto " & detallePedido.Rows(i).Item("CODIGOBARRA") & " " & detallePedido.Rows(i).Item("DESPRODUCTO") & vbCrLf & "no tiene stock suficiente para cubrir este pedido." & vbCrLf & "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                    TxtMoneda3.TextoSQL(cantidadStock)
                    ' The quantity is read back from the control after TextoSQL, so later amounts
                    ' use the value as the control formats it.
                    cantidadUnidad = CDec(TxtMoneda3.Text)
                Else
                    TxtMoneda3.TextoSQL(CDec(detallePedido.Rows(i).Item("CANTIDADPEDIDO")))
                    cantidadUnidad = CDec(TxtMoneda3.Text)
                End If
                TextBox9.Text = detallePedido.Rows(i).Item("CODIGOBARRA")
                TextBox9.Tag = detallePedido.Rows(i).Item("codproducto")
                TextBox10.Text = detallePedido.Rows(i).Item("DESPRODUCTO")
                TxtMoneda19.Text = detallePedido.Rows(i).Item("PORCENTAJEIVA")
                TxtMoneda4.TextoSQL(CDec(detallePedido.Rows(i).Item("PRECIOVENTABRUTO")))
                Dim precioPedido As Decimal
                precioPedido = CDec(TxtMoneda4.Text)

                SugerirPrecioActual(TextBox9.Tag, listaprecio)
                ' When the order type is 1, VAT is added to the current list price so it can be
                ' compared with the gross order price. The rate comes from the line's
                ' PORCENTAJEIVA (TxtMoneda19) when CALCIVA is 0, otherwise from TxtMoneda22.
                ' Example: list 100 at 10% gives 110, then it is adjusted to 2 places and rounded
                ' to canDecimales.
                If TextBox11.Text = 1 Then
                    Dim aux2, aux1 As Decimal
                    aux1 = precioventalistaActual
                    If Principal.CALCIVA = 0 Then
                        aux2 = CDec(TxtMoneda19.Text)
                    Else
                        aux2 = CDec(TxtMoneda22.Text)
                    End If
                    aux1 = aux1 + ((aux1 * aux2) / 100)
                    aux1 = sentFuncion.Ajuste(aux1, 2)
                    aux1 = Math.Round(aux1, canDecimales)
                    precioventalistaActual = aux1
                End If
                Dim txtPrecio = New TxtMoneda.TxtMoneda
                txtPrecio.Text = precioventalistaActual
                txtPrecio.TextoSQL(txtPrecio.Text)
                ' Matching prices need no action; only a difference raises the information
                ' message.
                If precioPedido = precioventalistaActual Then
                Else
                    MsgBox("El Producto " & detallePedido.Rows(i).Item("CODIGOBARRA") & " " & detallePedido.Rows(i).Item("DESPRODUCTO") & vbCrLf & "tiene una variacion en el precio de venta, actualmente es: " & txtPrecio.Text & vbCrLf & "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")
                End If
                ' A line with IVA above 0 puts its amount in TxtMoneda6 and zeroes TxtMoneda5;
                ' otherwise the reverse. Example: 4 × 25 puts 100 in TxtMoneda6. This product is
                ' not rounded here.
                If detallePedido.Rows(i).Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantidadUnidad * precioPedido)
                Else
                    TxtMoneda5.TextoSQL(cantidadUnidad * precioPedido)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = detallePedido.Rows(i).Item("CODMONEDA")
                TxtMoneda18.TextoSQL(CDec(detallePedido.Rows(i).Item("COSTOULTIMO")))
                TxtMoneda28.TextoSQL(CDec(detallePedido.Rows(i).Item("COSTOPROMEDIO")))
                ' TxtMoneda19 held PORCENTAJEIVA for the price check and is now overwritten with
                ' the line's IVA column.
                TxtMoneda19.TextoSQL(CDec(detallePedido.Rows(i).Item("IVA")))
                TxtMoneda29.TextoSQL(CDec(detallePedido.Rows(i).Item("DESC")))
                TxtMoneda21.TextoSQL(CDec(detallePedido.Rows(i).Item("DESC")))
                TxtMoneda20.TextoSQL(CDec(detallePedido.Rows(i).Item("COHEFICIENTE")))
                TxtMoneda30.TextoSQL(CDec(detallePedido.Rows(i).Item("PORCENCOMI")))
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' Passing the order's LINEANUMERO keeps the sale lines numbered as in the order.
                MakeDataSet(CInt(detallePedido.Rows(i).Item("LINEANUMERO")))
                limpiarDetalle()
            Next
        Finally
            ' Runs even if a row threw. If no line was added, the user is told and the whole form
            ' is reset to a new sale; otherwise the grid is bound with the last row current.
            If detVentas.Rows.Count = 0 Then
                MsgBox("No se dispone del stock suficiente para cubrir este Pedido", MsgBoxStyle.Critical, "Ventas")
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
    ''' Loads the pending lines for the client in TextBox2.Tag, the current branch and the company
    ''' into detPedidoNo. On error the message is shown and detPedidoNo stays the empty table made
    ''' above.
    ''' </summary>
    Public Sub cargardetallePedidoNoCubierto()
        detPedidoNo = New DataTable("detPedidoNo")
        detPedidoNo.Rows.Clear()
        Try
            detPedidoNo = sentVentasAut.DsDetallePedidoNoCubierto(TextBox2.Tag, Principal.SucCodigo, Principal.EmpCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The modal form receives the client code. Its detPedidoNo is read after ShowDialog returns
    ''' and before Dispose, then loaded into the sale.
    ''' </summary>
    Private Sub CargarPedidosNOcubiertos()
        Dim frmpedidosnocubiertos = New frmPedidoNoCubierto
        frmpedidosnocubiertos.TextBox2.Tag = TextBox2.Tag
        frmpedidosnocubiertos.ShowDialog()
        detPedidoNo = frmpedidosnocubiertos.detPedidoNo
        CargarDetalleVentaPedidoNoCubierto()
        frmpedidosnocubiertos.Dispose()
    End Sub

    ''' <summary>
    ''' Adds only rows whose Estado is "A", using the pending quantity CANTIDADPEN and the stored
    ''' gross price. Unlike the order loader, it does no stock or price check.
    ''' </summary>
    Public Sub CargarDetalleVentaPedidoNoCubierto()

        limpiarDetalle()
        detVentas.Rows.Clear()
        Try
            Dim i As Integer
            Dim precio As Decimal
            Dim cantidad As Decimal

            For i = 0 To detPedidoNo.Rows.Count - 1
                If detPedidoNo.Rows(i).Item("Estado") = "A" Then


                    TextBox9.Tag = detPedidoNo.Rows(i).Item("CODPRODUCTO")

                    TextBox9.Text = detPedidoNo.Rows(i).Item("CODIGOBARRA")
                    TextBox10.Text = detPedidoNo.Rows(i).Item("DESPRODUCTO")

                    cantidad = CDec(detPedidoNo.Rows(i).Item("CANTIDADPEN"))
                    TxtMoneda3.TextoSQL(cantidad)

                    precio = CDec(detPedidoNo.Rows(i).Item("PRECIOVENTABRUTO"))
                    TxtMoneda4.TextoSQL(precio)

                    If detPedidoNo.Rows(i).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        ' Rounded to canDecimales here. Example: 3 × 12.345 with 2 decimals gives
                        ' 37.04.
                        TxtMoneda6.TextoSQL(Math.Round(precio * cantidad, canDecimales))
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(precio * cantidad, canDecimales))
                        TxtMoneda6.Text = 0
                    End If
                    TextBox10.Tag = detPedidoNo.Rows(i).Item("CODMONEDA")

                    TxtMoneda18.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COSTOPROMEDIO")))
                    TxtMoneda19.TextoSQL(CDec(detPedidoNo.Rows(i).Item("IVA")))
                    TxtMoneda29.TextoSQL(CDec(detPedidoNo.Rows(i).Item("DESCUENTO")))
                    TxtMoneda21.TextoSQL(CDec(detPedidoNo.Rows(i).Item("DESCUENTO")))
                    ' Re-applies TextoSQL to TxtMoneda23's current text; no row value is written
                    ' to it.
                    TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                    TxtMoneda20.TextoSQL(CDec(detPedidoNo.Rows(i).Item("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detPedidoNo.Rows(i).Item("PORCENCOMI")))
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    ' precioventalista is set from the row before MakeDataSet so the line carries
                    ' the list price stored with the pending item.
                    precioventalista = CDec(detPedidoNo.Rows(i).Item("PRECIOVENTALISTA"))
                    ' No line number is passed, unlike the order loader.
                    MakeDataSet()

                    limpiarDetalle()

                End If
            Next

        Finally
            ' Always applies the grid style. The grid is bound with the last row's first cell
            ' current only when lines exist; otherwise it is unbound and its styles cleared.
            MakeDataStyle()
            Try

                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim nro As Integer = detVentas.Rows.Count - 1
                    Dim xx As New DataGridCell(nro, 0)
                    dgDetalle.CurrentCell = xx
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try

    End Sub

End Class
End Namespace
