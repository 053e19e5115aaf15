' Loads a pending sales order into this debit form so it can be invoiced, and works out the
' current list price of each product. CargarPedido lets the user pick an order of the company with
' ESTADO = 1 that no sale refers to yet, locks the header fields, then fills the header and the
' detail lines. Each line is checked against branch stock by ValidarCantidad and its order price
' is compared with the price SugerirPrecioActual leaves in the form field precioventalistaActual.
' If no line survives, the form goes back to a blank new document. The remaining handlers create a
' quick client and route the payment step.
Imports System.Math

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    Private Sub CargarPedido()
        ' Reset to 0 before the search so that a cancelled or empty search reads as 0 below, not
        ' as the key of an earlier pick.
        MdBuscador.Campo_clave_tablas = 0
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = ", "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "", "", "")
        ' No order picked: unlock the header and start a blank document.
        If MdBuscador.Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
        Else
            ' The header is locked before loading, so the client, currency, salesman, branch and
            ' address taken from the order can't be edited.
            BloquearDatosDePedido()
            CargarDatosPedido(MdBuscador.Campo_clave_tablas)
            CargarDetallePedido(MdBuscador.Campo_clave_tablas)
            Me.cmdGrabar.Focus()
        End If
    End Sub

    Private Sub CargarDatosPedido(ByVal codPedido As Long)

        Dim dtPedido As New DataTable("PEDIDOS")

        ' The result replaces the DataTable created above.
        dtPedido = sentVentas.RecorrerDescripcionPedido(codPedido)

        ' An unknown order leaves the fields as they were, although CargarPedido has already
        ' locked the header.
        If dtPedido.Rows.Count = 0 Then
            Exit Sub
        End If

        lblPedido.Text = "PEDIDO " + dtPedido.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + dtPedido.Rows(0)("NUMPEDIDO")
        lblPedido.Tag = dtPedido.Rows(0)("CODPEDIDO")
        ' Tags hold internal codes and Text holds visible numbers; later code reads the Tags, e.g.
        ' TextBox6.Tag as the currency in SugerirPrecioActual.
        TextBox7.Tag = dtPedido.Rows(0)("CODVENDEDOR")
        TextBox7.Text = dtPedido.Rows(0)("NUMVENDEDOR")
        Label29.Text = dtPedido.Rows(0)("DESVENDEDOR")
        TextBox2.Tag = dtPedido.Rows(0)("CODCLIENTE")
        TextBox2.Text = dtPedido.Rows(0)("NUMCLIENTE")
        Label19.Text = dtPedido.Rows(0)("NOMBRECLIENTE")
        ' The price list comes from the client record for this company, not from the order's
        ' CODLISTA; SugerirPrecioActual uses it for every line.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, Principal.EmpCodigo)
        ' Runs the client validation handler directly, with no sender, as if the user had left the
        ' field.
        TextBox2_Validated(Nothing, Nothing)
        TextBox24.Tag = dtPedido.Rows(0)("CODCONDICION")
        TextBox24.Text = dtPedido.Rows(0)("NUMCONDICION")
        Label43.Text = dtPedido.Rows(0)("DESCONDICION")
        TextBox18.Text = dtPedido.Rows(0)("DIRENVIO")
        TextBox6.Tag = dtPedido.Rows(0)("CODMONEDA")
        TextBox6.Text = dtPedido.Rows(0)("NUMMONEDA")
        Label21.Text = dtPedido.Rows(0)("DESMONEDA")
        ' The currency and quote precision routines run before the quotes and totals are written.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.Text = dtPedido.Rows(0)("COTIZACION1")
        TxtMoneda2.Text = dtPedido.Rows(0)("COTIZACION2")
        TextBox21.Tag = dtPedido.Rows(0)("CODLISTA")
        TextBox21.Text = dtPedido.Rows(0)("NUMLISTA")
        Label39.Text = dtPedido.Rows(0)("DESLISTA")
        TxtMoneda7.Text = dtPedido.Rows(0)("TOTALEXENTA")
        TxtMoneda8.Text = dtPedido.Rows(0)("TOTALGRAVADA")
        TxtMoneda10.Text = dtPedido.Rows(0)("TOTALDESCUENTO")
        TxtMoneda11.Text = dtPedido.Rows(0)("TOTALIVA")
        TextBox11.Text = dtPedido.Rows(0)("TIPOPEDIDO")
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' After the bindings are cleared, each amount is set again through TextoSQL from its own
        ' text parsed with CDec; a non-numeric value in these columns throws here.
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub

    Private Sub CargarDetallePedido(ByVal codPedido As Long)

        Try
            Dim dtPedidoDetalle As DataTable
            Dim posicion As Integer
            Dim cantRecuperada As Decimal
            Dim cantPedido As Decimal
            Dim cantAPedir As Decimal
            dtPedidoDetalle = sentVentas.RecorrerDetallePedido(codPedido)
            ' Both the entry fields and detVentas are cleared so lines of an earlier order never
            ' mix in.
            limpiarDetalle()
            detVentas.Rows.Clear()

            For posicion = 0 To dtPedidoDetalle.Rows.Count - 1

                ' The branch comes from txtNumSucursal.Tag; Val of an empty tag gives 0.
                cantAPedir = ValidarCantidad(dtPedidoDetalle.Rows(posicion)("CODPRODUCTO"), CLng(Val(txtNumSucursal.Tag)), dtPedidoDetalle.Rows(posicion)("CANTIDADPEDIDO"))

                ' 0 means no stock row, no stock, or a refused sale above stock; the line is
                ' skipped.
                If cantAPedir = 0 Then
                    MsgBox("El Producto " & dtPedidoDetalle.Rows(posicion)("CODIGOBARRA") & " " & _
                           dtPedidoDetalle.Rows(posicion)("DESPRODUCTO") & vbCrLf & _
                           "no tiene stock para cubrir este pedido." & vbCrLf & _
                           "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else
                    cantPedido = dtPedidoDetalle.Rows(posicion)("CANTIDADPEDIDO")

                    ' Example: order 8, stock 5, StockNegativo 0 gives 5, so the line goes in with
                    ' 5. With stock 10 and order 4 it gives 10, which is not below 4, so the
                    ' order's 4 is used.
                    If cantAPedir < cantPedido Then
                        MsgBox("El Producto " & dtPedidoDetalle.Rows(posicion)("CODIGOBARRA") & " " & _
                               dtPedidoDetalle.Rows(posicion)("DESPRODUCTO") & vbCrLf & _
                               "no tiene stock suficiente para cubrir este pedido." & vbCrLf & _
                                "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        TxtMoneda3.TextoSQL(cantAPedir)
                        ' Reading the text back keeps the quantity as the control formatted it.
                        cantPedido = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("CANTIDADPEDIDO")))
                        cantPedido = TxtMoneda3.Text
                    End If
                    TextBox9.Text = dtPedidoDetalle.Rows(posicion)("CODIGOBARRA")
                    TextBox9.Tag = dtPedidoDetalle.Rows(posicion)("codproducto")
                    TextBox10.Text = dtPedidoDetalle.Rows(posicion)("DESPRODUCTO")
                    TxtMoneda19.Text = dtPedidoDetalle.Rows(posicion)("PORCENTAJEIVA")
                    TxtMoneda4.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("PRECIOVENTABRUTO")))
                    ' cantRecuperada holds the order's gross unit price, not a quantity; it is the
                    ' price used for the line amount.
                    cantRecuperada = TxtMoneda4.Text
                    SugerirPrecioActual(TextBox9.Tag, Me.listaprecio)
                    ' For TIPOPEDIDO 1 the list price is compared with IVA added. Example: list
                    ' 100 at 21% gives 121, then Ajuste to 2 decimals and Round to canDecimales.
                    If TextBox11.Text = 1 Then
                        precioventalistaActual = precioventalistaActual + (precioventalistaActual * If(Principal.CALCIVA = 0, CDec(TxtMoneda19.Text), CDec(TxtMoneda22.Text)) / 100)
                        precioventalistaActual = sentFuncion.Ajuste(precioventalistaActual, 2)
                        precioventalistaActual = Round(precioventalistaActual, canDecimales)
                    End If
                    ' A temporary control used only to format the current price for the message.
                    Dim NuevoPrecio As New TxtMoneda.TxtMoneda
                    NuevoPrecio.Text = Me.precioventalistaActual
                    NuevoPrecio.TextoSQL(NuevoPrecio.Text)

                    ' The order's price is kept; the difference is only reported.
                    If cantRecuperada <> Me.precioventalistaActual Then
                        MsgBox("El Producto " & dtPedidoDetalle.Rows(posicion)("CODIGOBARRA") & " " & _
                                  dtPedidoDetalle.Rows(posicion)("DESPRODUCTO") & vbCrLf & _
                                  "tiene una variacion en el precio de venta, actualmente es: " & NuevoPrecio.Text & vbCrLf & _
                                  "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")
                    End If

                    ' Lines with IVA > 0 put the amount in TxtMoneda6, others in TxtMoneda5, and
                    ' the other field gets 0; e.g. 3 × 12.50 = 37.50.
                    If dtPedidoDetalle.Rows(posicion)("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantPedido * cantRecuperada)
                    Else
                        TxtMoneda5.TextoSQL(cantPedido * cantRecuperada)
                        TxtMoneda6.Text = 0
                    End If
                    TextBox10.Tag = dtPedidoDetalle.Rows(posicion)("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("COSTOPROMEDIO")))
                    TxtMoneda19.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("IVA")))
                    ' DESC goes into two fields.
                    TxtMoneda29.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("DESC")))
                    TxtMoneda21.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("DESC")))
                    TxtMoneda20.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(dtPedidoDetalle.Rows(posicion)("PORCENCOMI")))
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    ' MakeDataSet receives the order's line number.
                    MakeDataSet(dtPedidoDetalle.Rows(posicion)("LINEANUMERO"))
                End If
                ' Cleared after every row, skipped ones included, so the next row starts empty.
                limpiarDetalle()

            Next

        Finally
            ' Finally runs even if a row throws, and the exception still propagates afterwards. An
            ' empty detVentas means no line was kept: the whole order is dropped, the grid unbound
            ' and the form reset to a new document.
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
                Me.dgDetalle.DataSource = detVentas
                ' Selects the last row.
                dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets precioventalistaActual for a product and price list in five passes, from the most to
    ''' the least specific match, stopping at the first match; if nothing matches the result is 0.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim posicion As Integer
        Dim prioridad As Integer
        Dim CodListaPrecio = CODIGO_LISTA

        ' Price rows for the product in the current company and branch.
        Dim ds As DataSet = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        detPrecio = ds.Tables("Table")
        Dim PrecioLista As Decimal, Cotiza1Lista As Decimal, Cotiza2Lista As Decimal
        Dim precioBase As Decimal
        Dim codMoneda As Long
        Dim codLista As Decimal


        PrecioLista = 0

        For prioridad = 1 To 5

            For posicion = 0 To detPrecio.Rows.Count - 1

                ' Precision and quote loading run for every row of every pass, before the match
                ' test.
                codMoneda = detPrecio.Rows(posicion)("codmoneda")
                DecimalPrecio(codMoneda) 'Obtengo la cantidad de decimales de la moneda para mostrar
                CotizacionMonedaPrecio(codMoneda) 'Obtengo la cotizacion de la moneda y cargo sus valores
                txtPrecio.Text = detPrecio.Rows(posicion)("precioventa")
                ' precioBase is read back from txtPrecio, so it carries the precision just set.
                precioBase = txtPrecio.Text
                codLista = detPrecio.Rows(posicion)("codlista")

                Select Case prioridad
                    Case 1
                        ' Pass 1 also requires the price priority code in TextBox14.Tag.
                        If detPrecio.Rows(posicion)("codlista") = CodListaPrecio And detPrecio.Rows(posicion)("codmoneda") = TextBox6.Tag And detPrecio.Rows(posicion)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(posicion)("precioventa")
                            PrecioLista = txtPrecio.Text
                            ' Setting prioridad to 5 and leaving the rows ends the outer loop
                            ' with this PrecioLista.
                            prioridad = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(posicion)("CODLISTA") = CodListaPrecio And detPrecio.Rows(posicion)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(posicion)("precioventa")
                            PrecioLista = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If
                    Case 3
                        ' Passes 3 and 4 take a row in another currency (TextBox15.Tag,
                        ' TextBox16.Tag) and convert it as precioBase × TxtMoneda24 / TxtMoneda1.
                        ' Example: 10 × 500 / 1000 = 5, then Ajuste to canDecimales.
                        If detPrecio.Rows(posicion)("CODLISTA") = CodListaPrecio And detPrecio.Rows(posicion)("codmoneda") = TextBox15.Tag Then

                            Cotiza1Lista = TxtMoneda1.Text
                            Cotiza2Lista = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precioBase * Cotiza2Lista / Cotiza1Lista), canDecimales)
                            PrecioLista = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(posicion)("CODLISTA") = CodListaPrecio And detPrecio.Rows(posicion)("codmoneda") = TextBox16.Tag Then
                            Cotiza1Lista = TxtMoneda1.Text
                            Cotiza2Lista = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precioBase * Cotiza2Lista / Cotiza1Lista), canDecimales)
                            PrecioLista = txtPrecio.Text
                            prioridad = 5
                            Exit For
                        End If
                    Case 5
                        ' There is no currency check and no Exit For, so with several matching
                        ' rows the last one wins.
                        If detPrecio.Rows(posicion)("CODLISTA") = CodListaPrecio Then

                            Cotiza1Lista = TxtMoneda1.Text
                            Cotiza2Lista = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((precioBase * Cotiza2Lista / Cotiza1Lista), canDecimales)
                            PrecioLista = txtPrecio.Text
                            prioridad = 5
                        End If
                End Select


            Next
        Next
        ' Stays 0 when no row matched.
        precioventalistaActual = PrecioLista
    End Sub

    ''' <summary>
    ''' Makes five header fields read-only; DesBloquearDatosDePedido undoes this.
    ''' </summary>
    Private Sub BloquearDatosDePedido()
        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox18.ReadOnly = True
    End Sub

    Private Sub DesBloquearDatosDePedido()
        txtNumSucursal.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox18.ReadOnly = False
        ' Unlocking also re-enables the product code, description and quantity, which
        ' BloquearDatosDePedido does not touch.
        TextBox9.ReadOnly = False
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns 0 when the product has no stock row for the branch, and the request once a sale
    ''' above stock is confirmed. Otherwise it returns the stock on hand; the caller compares.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        ' dr is a form-level reader; each return path closes it first so it can be reused.
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        Dim products As Decimal
        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            dr.Read()
            products = dr("cantidad")

            ' Controlar o no la venta sin stock
            If StockNegativo = 0 Then
                ' Sale without stock is not allowed: zero or negative stock blocks the line. A
                ' request above stock returns the stock, e.g. stock 5, request 8 gives 5.
                If products <= 0 Then
                    dr.Close()
                    Return 0
                End If

                If cantidad > products Then
                    dr.Close()
                    Return products
                End If

            Else
                If cantidad > products Then
                    ' The confirmation sets sino; "NO" or empty counts as refusal and gives 0,
                    ' anything else gives the full request, e.g. stock 5, request 8 gives 8.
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
            ' A request within stock returns the stock on hand, which the caller compares with the
            ' request.
            Return products
        End If

    End Function

    ''' <summary>
    ''' Opens the quick client dialog prefilled with codigo. On OK the new client's number and name
    ''' go to the form; otherwise the client is cleared with Tag 0.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")

        Mensaje("Ingrese datos del Nuevo Cliente")
        Dim ClienteRapido As New ClienteRapido
        ClienteRapido.codSucursal = txtNumSucursal.Tag
        ClienteRapido.win = WinPopup1
        ClienteRapido.TextBox1.Text = codigo
        ClienteRapido.TextBox5.Text = codigo
        If ClienteRapido.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = ClienteRapido.TextBox1.Text
            Label19.Text = ClienteRapido.TextBox3.Text + " " + ClienteRapido.TextBox2.Text
        Else
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label19.Text = ""
        End If
        ClienteRapido.Dispose()
        Me.Enabled = True
        ' Validation runs on both outcomes, with whatever is now in TextBox2.
        TextBox2_Validated(Nothing, Nothing)
        TextBox9.Focus()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dtMora As New DataTable
        dtMora = Nothing

        ' The arrears grid becomes a table only when the grid exists and has rows; otherwise
        ' dtMora stays Nothing.
        If dgdetallemora IsNot Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                dtMora = CargarDataTableDesdeDataGridView(dgdetallemora)
            End If
        End If


        ' With no sale lines and no arrears rows, focus moves to TxtMoneda32 and nothing else
        ' happens.
        If detVentas.Rows.Count = 0 And dtMora Is Nothing Then
            TxtMoneda32.Focus()
            Exit Sub
        End If

        If detVentas.Rows.Count = 0 And dtMora Is Nothing Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If

        ' RadioButton5 picks FormaCobro; otherwise the cash grid is shown.
        If RadioButton5.Checked Then
            FormaCobro()
        Else
            MostrarDataGridCaja()
        End If


    End Sub
End Class
End Namespace
