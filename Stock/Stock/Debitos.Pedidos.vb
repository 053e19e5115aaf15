' Loads an existing pedido into this form so it can be invoiced, and holds the stock and price
' checks used while doing so. CargarPedido opens a search of pedidos with ESTADO 1 that no VENTAS
' row references yet. When one is picked, the header fields are locked, CargarDatosPedido fills
' the header and CargarDetallePedido walks the detail lines. Each line is clipped to available
' stock by ValidarCantidad and its price is compared with the current list price from
' SugerirPrecioActual. Accepted lines pass through the entry controls into MakeDataSet. If nothing
' is picked, or no line is kept, the form is unlocked and reset for a new entry.
Imports Funcion.MsgBoxEx
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form


    Private Sub CargarPedido()
        ' The key is reset before the search so that a value left from an earlier search cannot be
        ' read as a selection; the branch below treats 0 as nothing chosen.
        Campo_clave_tablas = 0
        ' The filter ends with "P.CODEMPRESA = ", so the search is left to append the company
        ' value. The NOT IN subquery hides pedidos that already have a sale.
        Call MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE" & _
                   " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR" & _
                   " INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE", _
                   "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", _
                   "P.CODPEDIDO", _
                   "P.NUMPEDIDO", _
                   "Buscar Pedido", _
                   "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = ", _
                   "", _
                   "", _
                   "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", _
                   "Vendedor", _
                   "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", _
                   "Cliente", _
                   "P.FECHAPEDIDO", _
                   "Fecha", _
                   "", _
                   "", _
                   "")

        If Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            Me.TextBox3.Focus()
        Else
            ' Locking happens before the data loads, so the header taken from the pedido cannot be
            ' edited while its lines are built against it.
            BloquearDatosDePedido()
            CargarDatosPedido(Campo_clave_tablas)
            CargarDetallePedido(Campo_clave_tablas)
            Me.cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' If the pedido has no header row, every control is left untouched. Each code is kept in a
    ''' control's Tag and its visible number in Text, the same pairing the rest of the form reads.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)
        Dim dtPedidos As New DataTable("PEDIDOS") 'DataTable

        dtPedidos = sentVentas.RecorrerDescripcionPedido(codPedido)

        If dtPedidos.Rows.Count = 0 Then Exit Sub

        lblPedido.Text = "PEDIDO " + dtPedidos.Rows(0).Item("NUMTIPOCOMPRO") + " - Nº " + dtPedidos.Rows(0).Item("NUMPEDIDO") 'Pedido
        lblPedido.Tag = dtPedidos.Rows(0).Item("CODPEDIDO")
        TextBox7.Tag = dtPedidos.Rows(0).Item("CODVENDEDOR") 'Vendedor
        TextBox7.Text = dtPedidos.Rows(0).Item("NUMVENDEDOR")
        Label29.Text = dtPedidos.Rows(0).Item("DESVENDEDOR")

        TextBox2.Tag = dtPedidos.Rows(0).Item("CODCLIENTE") 'Cliente
        TextBox2.Text = dtPedidos.Rows(0).Item("NUMCLIENTE")
        Label19.Text = dtPedidos.Rows(0).Item("NOMBRECLIENTE")
        ' listaprecio comes from the client's own list, not from the pedido's CODLISTA shown in
        ' TextBox21. It is the list that CargarDetallePedido later passes to SugerirPrecioActual
        ' for the price comparison.
        listaprecio = Validar_Tabla("codlista", "clientes", "codcliente", Me.TextBox2.Tag, EmpCodigo)
        ' The Validated handler is called by hand because filling Text from code does not raise
        ' it; it runs after Tag and Text are both set.
        TextBox2_Validated(Nothing, Nothing)

        TextBox24.Tag = dtPedidos.Rows(0).Item("CODCONDICION") 'Condición Venta
        TextBox24.Text = dtPedidos.Rows(0).Item("NUMCONDICION")
        Label43.Text = dtPedidos.Rows(0).Item("DESCONDICION")

        TextBox18.Text = dtPedidos.Rows(0).Item("DIRENVIO") 'Dirección de envío

        TextBox6.Tag = dtPedidos.Rows(0).Item("CODMONEDA") 'Moneda
        TextBox6.Text = dtPedidos.Rows(0).Item("NUMMONEDA")
        Label21.Text = dtPedidos.Rows(0).Item("DESMONEDA")

        ' These run after the currency Tag is set and before any amount is written, so they see
        ' the pedido's currency.
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.Text = dtPedidos.Rows(0).Item("COTIZACION1") 'Moneda Cotización 1
        TxtMoneda2.Text = dtPedidos.Rows(0).Item("COTIZACION2") 'Moneda Cotización 2


        TextBox21.Tag = dtPedidos.Rows(0).Item("CODLISTA") 'Lista
        TextBox21.Text = dtPedidos.Rows(0).Item("NUMLISTA")
        Label39.Text = dtPedidos.Rows(0).Item("DESLISTA")

        TxtMoneda7.Text = dtPedidos.Rows(0).Item("TOTALEXENTA") 'Total IVA Excenta
        TxtMoneda8.Text = dtPedidos.Rows(0).Item("TOTALGRAVADA") 'Total IVA Gravadas
        TxtMoneda10.Text = dtPedidos.Rows(0).Item("TOTALDESCUENTO") 'Total Descuento
        TxtMoneda11.Text = dtPedidos.Rows(0).Item("TOTALIVA") 'Total IVA

        TextBox11.Text = dtPedidos.Rows(0).Item("TIPOPEDIDO") 'Tipo de venta

        'validar decimales
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount is parsed with CDec from the text just loaded and written back through
        ' TextoSQL, so the stored values are re-entered in the control's own format. A non-numeric
        ' text would make CDec throw here.
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub

    ''' <summary>
    ''' The header must already be loaded, because TextBox11 (TIPOPEDIDO), listaprecio and the
    ''' currency controls are read for every line. There is no Catch: an exception inside the loop
    ''' still runs the Finally block and then propagates to the caller.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)

        Try
            Dim dtDetallePedido As DataTable 'DataTable
            dtDetallePedido = sentVentas.RecorrerDetallePedido(codPedido)

            Dim canDetPedido As Integer = 0
            Dim cantidadPedido As Decimal = 0
            Dim cantidadDisponible As Decimal = 0
            Dim precioVentaProducto As Decimal = 0

            limpiarDetalle()
            ' detVentas is emptied first, so the count checked in Finally reflects only the lines
            ' accepted in this call.
            detVentas.Rows.Clear()
            For canDetPedido = 0 To dtDetallePedido.Rows.Count - 1
                ' ValidarCantidad returns 0 to mean "skip this line". Otherwise it returns the
                ' stock on hand or, when selling without stock is confirmed, the requested amount.
                ' That is why it is compared to the ordered amount below rather than used
                ' directly.
                cantidadDisponible = ValidarCantidad(dtDetallePedido.Rows(canDetPedido).Item("CODPRODUCTO"), Val(Me.txtNumSucursal.Tag), dtDetallePedido.Rows(canDetPedido).Item("CANTIDADPEDIDO"))

                If cantidadDisponible = 0 Then
                    MsgBox("El Producto " & dtDetallePedido.Rows(canDetPedido).Item("CODIGOBARRA") & " " & dtDetallePedido.Rows(canDetPedido).Item("DESPRODUCTO") & vbNewLine & "no tiene stock para cubrir este pedido." & vbNewLine & "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    cantidadPedido = dtDetallePedido.Rows(canDetPedido).Item("CANTIDADPEDIDO")
                    If cantidadDisponible < cantidadPedido Then
                        MsgBox("El Producto " & dtDetallePedido.Rows(canDetPedido).Item("CODIGOBARRA") & " " & dtDetallePedido.Rows(canDetPedido).Item("DESPRODUCTO") & vbNewLine & "no tiene stock suficiente para cubrir este pedido." & vbNewLine & "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        ' The quantity is sent through TxtMoneda3 and read back from its text, so
                        ' the value used in the totals carries the control's rounding. For
                        ' example, with 8 ordered and 5 in stock, 5 is used.
                        TxtMoneda3.TextoSQL(cantidadDisponible)
                        cantidadPedido = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("CANTIDADPEDIDO")))
                        cantidadPedido = TxtMoneda3.Text
                    End If

                    TextBox9.Text = dtDetallePedido.Rows(canDetPedido).Item("CODIGOBARRA") 'codigobarra
                    TextBox9.Tag = dtDetallePedido.Rows(canDetPedido).Item("codproducto") 'codproducto 
                    TextBox10.Text = dtDetallePedido.Rows(canDetPedido).Item("DESPRODUCTO") 'desproducto
                    ' TxtMoneda19 holds PORCENTAJEIVA only until it is overwritten with IVA
                    ' further down. The VAT add-on below must read it before that overwrite.
                    TxtMoneda19.Text = dtDetallePedido.Rows(canDetPedido).Item("PORCENTAJEIVA") 'porcentajeIva que tiene rate en lugar de iva

                    TxtMoneda4.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("PRECIOVENTABRUTO"))) 'Precio Venta
                    precioVentaProducto = TxtMoneda4.Text
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)
                    ' When TIPOPEDIDO is 1 the list price is raised by VAT before comparing. For
                    ' example, a list price of 100 at 21 gives 100 + 100*21/100 = 121, then ajuste
                    ' to 2 places and rounding to canDecimales. When CALCIVA is not 0 the rate is
                    ' taken from TxtMoneda22 instead.
                    If TextBox11.Text = 1 Then
                        precioventalistaActual = precioventalistaActual + CDec((precioventalistaActual * If(CALCIVA = 0, CDec(TxtMoneda19.Text), CDec(TxtMoneda22.Text))) / 100)
                        precioventalistaActual = CDec(ajuste(precioventalistaActual, 2))
                        precioventalistaActual = Math.Round(precioventalistaActual, canDecimales)
                    End If
                    Dim txtPrecioDetalleCompras As New TxtMoneda.TxtMoneda
                    txtPrecioDetalleCompras.Text = precioventalistaActual
                    txtPrecioDetalleCompras.TextoSQL(txtPrecioDetalleCompras.Text)
                    ' A price difference only triggers a warning. The line keeps the pedido's
                    ' PRECIOVENTABRUTO in precioVentaProducto.
                    If precioVentaProducto <> precioventalistaActual Then
                        MsgBox("El Producto " & dtDetallePedido.Rows(canDetPedido).Item("CODIGOBARRA") & " " & dtDetallePedido.Rows(canDetPedido).Item("DESPRODUCTO") & vbNewLine & "tiene una variacion en el precio de venta, actualmente es: " & txtPrecioDetalleCompras.Text & vbNewLine & "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")
                    End If
                    ' The line total goes to only one of the two totals. With quantity 3 and price
                    ' 10, 30 goes to TxtMoneda6 when IVA > 0, otherwise to TxtMoneda5, and the
                    ' other is set to 0.
                    If dtDetallePedido.Rows(canDetPedido).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantidadPedido * precioVentaProducto)
                    Else
                        TxtMoneda5.TextoSQL(cantidadPedido * precioVentaProducto)
                        TxtMoneda6.Text = 0
                    End If
                    TextBox10.Tag = dtDetallePedido.Rows(canDetPedido).Item("CODMONEDA") 'codmoneda
                    TxtMoneda18.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("COSTOULTIMO"))) 'costo
                    TxtMoneda28.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("COSTOPROMEDIO"))) 'costo promedio
                    TxtMoneda19.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("IVA"))) 'Iva
                    TxtMoneda29.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("DESC"))) 'Desc
                    ' DESC fills both TxtMoneda29 and TxtMoneda21.
                    TxtMoneda21.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("DESC"))) 'descuento efectivo
                    TxtMoneda20.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("COHEFICIENTE"))) 'coheficiente
                    TxtMoneda30.TextoSQL(CDec(dtDetallePedido.Rows(canDetPedido).Item("PORCENCOMI"))) 'comision


                    ' The product's quotation setup runs after all line controls are filled and
                    ' before MakeDataSet, which receives the pedido's line number.
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()

                    MakeDataSet(dtDetallePedido.Rows(canDetPedido).Item("LINEANUMERO")) 'lineanumero
                End If
                ' The entry controls are cleared after every row, skipped or not, so no value
                ' leaks into the next line.
                limpiarDetalle()
            Next
        Finally
            ' No lines kept means the pedido cannot be invoiced. The grid is detached and the form
            ' returns to the same fresh state CargarPedido uses when nothing is picked.
            If detVentas.Rows.Count = 0 Then
                MsgBox("No se dispone del stock suficiente para cubrir este Pedido", MsgBoxStyle.Critical, "Ventas")

                Me.dgDetalle.DataSource = Nothing

                Me.dgDetalle.TableStyles.Clear()
                DesBloquearDatosDePedido()
                limpiar()
                Nuevo()
                Me.TextBox3.Focus()
            Else
                MakeDataStyle()

                Me.dgDetalle.DataSource = detVentas
                ' The grid cursor is placed on the last line added.
                Me.dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Leaves its result in precioventalistaActual, or 0 if no row matches. It also replaces the
    ''' shared detPrecio with this product's price rows for the company and branch.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim dtPrecio As DataSet
        Dim i, j As Integer
        Dim precioEncontrado As Decimal
        Dim precio As Decimal
        Dim cotizMoneda As Decimal
        Dim cotCompra As Decimal
        Dim codmoneda As Long
        Dim cotizMonedaListaPrecio As Decimal
        codmoneda = CODIGO_LISTA

        dtPrecio = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = dtPrecio.Tables("Table")

        precioEncontrado = 0
        ' Up to five passes over the rows, each looser than the last. Pass 1 matches list,
        ' currency (TextBox6) and priority (TextBox14); pass 2 matches list and currency; passes 3
        ' and 4 match the list with the currencies in TextBox15 and TextBox16; pass 5 matches the
        ' list alone. Setting j to 5 on a match makes j += 1 reach 6 and end the loop.
        j = 1
        Do
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i).Item("codmoneda")
                ' Decimals and quotation are set for each row's own currency before its price goes
                ' through txtPrecio, so the parsed precio uses that currency's format.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precio = CDec(txtPrecio.Text)
                cotizMonedaListaPrecio = detPrecio.Rows(i).Item("codlista")
                Select Case j
                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioEncontrado = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioEncontrado = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            cotizMoneda = TxtMoneda1.Text
                            cotCompra = TxtMoneda24.Text
                            ' This converts between currencies with price times TxtMoneda24
                            ' divided by TxtMoneda1. For example, 10 * 40 / 8 = 50. TxtMoneda1
                            ' must be nonzero here, or the decimal division throws.
                            txtPrecio.Text = ajuste((precio * cotCompra) / cotizMoneda, canDecimales)
                            precioEncontrado = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            cotizMoneda = TxtMoneda1.Text
                            cotCompra = TxtMoneda24.Text
                            txtPrecio.Text = ajuste((precio * cotCompra) / cotizMoneda, canDecimales)
                            precioEncontrado = CDec(txtPrecio.Text)
                            j = 5
                            Exit For
                        End If
                    ' This pass has no Exit For, so when several rows share the list, the last
                    ' matching row's converted price is kept.
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTA Then
                            cotizMoneda = TxtMoneda1.Text
                            cotCompra = TxtMoneda24.Text
                            txtPrecio.Text = ajuste((precio * cotCompra) / cotizMoneda, canDecimales)
                            precioEncontrado = CDec(txtPrecio.Text)
                            j = 5
                        End If
                End Select
            Next
            j += 1
        Loop While j <= 5
        precioventalistaActual = precioEncontrado
    End Sub

    ''' <summary>
    ''' Only the five header fields are made read-only. The product entry controls stay as they are.
    ''' </summary>
    Private Sub BloquearDatosDePedido()

        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox18.ReadOnly = True

    End Sub

    ''' <summary>
    ''' This undoes BloquearDatosDePedido and also re-enables the product entry controls, which the
    ''' lock does not touch.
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
    ''' The answer depends on StockNegativo. When it is 0, no row or stock of 0 or less gives 0, a
    ''' request above stock gives the stock, and any other request also gives the stock. Otherwise,
    ''' a request above stock asks the user and gives either the request or 0. The shared reader dr
    ''' is closed on every return path.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        If dr.HasRows = False Then
            dr.Close()
            Return 0
        Else
            Dim cantidadDisponible As Decimal = 0
            'Verifica si existe stock
            dr.Read()
            cantidadDisponible = dr.Item("cantidad")
            ' For example, with 5 in stock and 8 requested, this returns 5. With 10 in stock and 3
            ' requested, it returns 10, and the caller keeps the 3 ordered.
            If StockNegativo = 0 Then
                If cantidadDisponible <= 0 Then
                    'Si no hay stock suficiente retorna 0
                    dr.Close()
                    Return 0
                End If
                If cantidad > cantidadDisponible Then
                    dr.Close()
                    Return cantidadDisponible
                End If
            Else
                If cantidad > cantidadDisponible Then
                    confirmarVentaMercaderiaSinStock()
                    ' Both an explicit "NO" and an empty answer count as refusal.
                    If sino = "NO" Or sino = "" Then
                        dr.Close()
                        Return 0
                    End If
                    dr.Close()
                    Return cantidad
                End If
            End If
            dr.Close()
            Return cantidadDisponible
        End If
    End Function
    ''' <summary>
    ''' The optional code is pre-filled into two fields of the quick-client dialog. On OK the client
    ''' number and the name built from TextBox3 and TextBox2 are copied back; on cancel the client
    ''' is cleared with Tag 0.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")
        Mensaje("Ingrese datos del Nuevo Cliente")
        Dim bus As New ClienteRapido
        bus.codSucursal = txtNumSucursal.Tag
        bus.win = Me.WinPopup1
        bus.TextBox1.Text = codigo
        bus.TextBox5.Text = codigo

        If bus.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = bus.TextBox1.Text
            Label19.Text = bus.TextBox3.Text & " " & bus.TextBox2.Text
        Else
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label19.Text = ""
        End If

        ' After the dialog is disposed, the form is re-enabled and the client validation is re-run
        ' on whichever result was kept. Focus then moves to product entry.
        bus.Dispose()
        Me.Enabled = True
        TextBox2_Validated(Nothing, Nothing)
        Me.TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' With no detail lines this only puts focus back on the product code. Otherwise it runs
    ''' MostrarDataGridCaja.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If detVentas.Rows.Count = 0 Then
            Me.TextBox9.Focus()
            Exit Sub
        End If

        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        Else
            MostrarDataGridCaja()
        End If
    End Sub
End Class
End Namespace
