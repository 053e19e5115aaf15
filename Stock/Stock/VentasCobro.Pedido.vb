' Turns a saved order into the lines of a sale on this form. A search lists active orders of the
' company that no sale yet refers to. For the chosen one, CargarDatosPedido copies the header into
' the form and sets the fields listaprecio, TextBox6.Tag and TextBox11. CargarDetallePedido then
' uses those to check each line against branch stock and the current list price before it goes
' into detVentas. It must therefore run second. SugerirPrecioActual and ValidarCantidad share
' state with the rest of the form through detPrecio, dr and precioventalistaActual rather than
' only through return values.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Math
Imports Stock.Tablas
Imports Funcion.sentFuncion

Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

#Region "Metodos y Funciones"
#Region "Pedido"

    Private Sub CargarPedido()

        ' The key is reset first so that a key left over from an earlier search is not taken as a
        ' new choice; a zero after Buscar_Tabla means nothing was picked.
        MdBuscador.Campo_clave_tablas = 0
        MdBuscador.Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO", "Buscar Pedido", "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = ", "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "", "", "", "500")
        ' With no order chosen, the form goes back to an empty, editable sale.
        If MdBuscador.Campo_clave_tablas = 0 Then
            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()
            Exit Sub
        End If
        ' Header fields are locked before loading so the loaded client, currency, branch, seller
        ' and address stay as the order has them.
        BloquearDatosDePedido()
        CargarDatosPedido(MdBuscador.Campo_clave_tablas)
        CargarDetallePedido(MdBuscador.Campo_clave_tablas)
        cmdGrabar.Focus()

    End Sub
    ''' <summary>
    ''' Copies the first header row into labels, text boxes and their Tag values, which keep the
    ''' record keys. If the order has no header row, the form is left as it was.
    ''' </summary>
    Private Sub CargarDatosPedido(codPedido As Long)

        Dim miTable As New DataTable("PEDIDOS")
        miTable = sentVentas.RecorrerDescripcionPedido(codPedido)
        If miTable.Rows.Count = 0 Then Exit Sub
        lblPedido.Text = "PEDIDO " + miTable.Rows(0).Item("NUMTIPOCOMPRO") + " - Nº " + miTable.Rows(0).Item("NUMPEDIDO")
        lblPedido.Tag = miTable.Rows(0).Item("CODPEDIDO")
        ' DEL VENDEDOR 
        TextBox7.Tag = miTable.Rows(0).Item("CODVENDEDOR")
        TextBox7.Text = miTable.Rows(0).Item("NUMVENDEDOR")
        Label29.Text = miTable.Rows(0).Item("DESVENDEDOR")
        ' DEL CLIENTE 
        TextBox2.Tag = miTable.Rows(0).Item("CODCLIENTE")
        TextBox2.Text = miTable.Rows(0).Item("NUMCLIENTE")
        Label19.Text = miTable.Rows(0).Item("NOMBRECLIENTE")
        ' The price list is taken from the client's record, not from the order;
        ' CargarDetallePedido later prices lines against this list.
        listaprecio = Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, Principal.EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)
        'DE LA CONDICION
        TextBox24.Tag = miTable.Rows(0).Item("CODCONDICION")
        TextBox24.Text = miTable.Rows(0).Item("NUMCONDICION")
        Label43.Text = miTable.Rows(0).Item("DESCONDICION")
        ' DE LA DIRECCION 
        TextBox18.Text = miTable.Rows(0).Item("DIRENVIO")
        ' DE LA MONEDA E IMPORTE CORRESPONDIENTE
        TextBox6.Tag = miTable.Rows(0).Item("CODMONEDA")
        TextBox6.Text = miTable.Rows(0).Item("NUMMONEDA")
        Label21.Text = miTable.Rows(0).Item("DESMONEDA")
        ' Decimal settings are applied before the rates and totals are written, so those values
        ' are formatted with the currency's precision.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.Text = miTable.Rows(0).Item("COTIZACION1")
        TxtMoneda2.Text = miTable.Rows(0).Item("COTIZACION2")
        ' DE LA LISTA DE PRECIO 
        TextBox21.Tag = miTable.Rows(0).Item("CODLISTA")
        TextBox21.Text = miTable.Rows(0).Item("NUMLISTA")
        Label39.Text = miTable.Rows(0).Item("DESLISTA")
        'DE LOS TOTALES
        TxtMoneda7.Text = miTable.Rows(0).Item("TOTALEXENTA")
        TxtMoneda8.Text = miTable.Rows(0).Item("TOTALGRAVADA")
        TxtMoneda10.Text = miTable.Rows(0).Item("TOTALDESCUENTO")
        TxtMoneda11.Text = miTable.Rows(0).Item("TOTALIVA")
        ' TIPOPEDIDO is kept in TextBox11; CargarDetallePedido reads it to decide whether IVA is
        ' added to the current list price.
        TextBox11.Text = miTable.Rows(0).Item("TIPOPEDIDO")


        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount is read back from its text and passed through TextoSQL, so the control holds
        ' the value in its own format once the bindings are cleared.
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub
    ''' <summary>
    ''' Builds detVentas from the order's lines, one form pass per line: fill the entry fields, then
    ''' call MakeDataSet, then limpiarDetalle. Lines with no stock are skipped, and lines with too
    ''' little stock are cut to what is available. There is no Catch, so an error leaves the loop
    ''' but still reaches the Finally, which either binds the grid or resets the whole form.
    ''' </summary>
    Private Sub CargarDetallePedido(codPedido As Long)

        Dim detPedido As DataTable, I As Integer, PrecioVenta As Decimal, StockActual As Decimal, CantidadPedido As Decimal, precioventalista As Decimal

        Try

            detPedido = sentVentas.RecorrerDetallePedido(codPedido)
            limpiarDetalle()
            detVentas.Rows.Clear()

            For I = 0 To detPedido.Rows.Count - 1
                ' ValidarCantidad returns 0 to drop the line, or a value below the ordered
                ' quantity to cap it. Any other value keeps the full ordered quantity.
                StockActual = ValidarCantidad(detPedido.Rows(I).Item("CODPRODUCTO"), Val(txtNumSucursal.Tag), detPedido.Rows(I).Item("CANTIDADPEDIDO"))

                If StockActual = 0 Then

                    MsgBox("El Producto " & detPedido.Rows(I).Item("CODIGOBARRA") & " " & detPedido.Rows(I).Item("DESPRODUCTO") & vbCrLf & _
                        "no tiene stock para cubrir este pedido." & vbCrLf & _
                        "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")

                Else
                    CantidadPedido = detPedido.Rows(I).Item("CANTIDADPEDIDO")
                    ' For example, 5 in stock against 8 ordered gives a line quantity of 5. The
                    ' value goes through TxtMoneda3 so it picks up that control's rounding.
                    If StockActual < CantidadPedido Then
                        MsgBox("El Producto " & detPedido.Rows(I).Item("CODIGOBARRA") & " " & detPedido.Rows(I).Item("DESPRODUCTO") & vbCrLf & _
                            "no tiene stock suficiente para cubrir este pedido." & vbCrLf & _
                            "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        TxtMoneda3.TextoSQL(StockActual)
                        CantidadPedido = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(detPedido.Rows(I).Item("CANTIDADPEDIDO")))
                        CantidadPedido = CType(TxtMoneda3.Text, Decimal)
                    End If

                    TextBox9.Text = detPedido.Rows(I).Item("CODIGOBARRA")
                    TextBox9.Tag = detPedido.Rows(I).Item("codproducto")
                    TextBox10.Text = detPedido.Rows(I).Item("DESPRODUCTO")
                    ' TxtMoneda19 holds PORCENTAJEIVA only until it is overwritten with the IVA
                    ' column further down, so the IVA-inclusive price below uses this first value.
                    TxtMoneda19.Text = detPedido.Rows(I).Item("PORCENTAJEIVA")


                    TxtMoneda4.TextoSQL(CType(detPedido.Rows(I).Item("PRECIOVENTABRUTO"), Decimal))
                    PrecioVenta = TxtMoneda4.Text
                    ' Sets precioventalistaActual to the product's current price in listaprecio;
                    ' it is 0 if no price row matches.
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)

                    ' Example: a list price of 100 with 21% gives 100 + 100 × 21 / 100 = 121,
                    ' before Ajuste and rounding to canDecimales. Principal.CALCIVA chooses
                    ' whether the rate comes from TxtMoneda19 or TxtMoneda22.
                    If TextBox11.Text = 1 Then 'Si es contado se calcula el nuevo precio de venta que incluye IVA 
                        precioventalista = precioventalistaActual + ((precioventalistaActual * If(Principal.CALCIVA = 0, CDec(TxtMoneda19.Text), CDec(TxtMoneda22.Text))) / 100)
                        precioventalista = Ajuste(precioventalista, 2)
                        precioventalista = Round(precioventalista, canDecimales)
                        precioventalistaActual = precioventalista
                    End If

                    Dim precioactual As New TxtMoneda.TxtMoneda

                    precioactual.Text = precioventalistaActual
                    precioactual.TextoSQL(precioactual.Text)
                    ' A price difference only produces a message; the line keeps the order's price
                    ' in PrecioVenta.
                    If PrecioVenta <> precioventalistaActual Then MsgBox("El Producto " & detPedido.Rows(I).Item("CODIGOBARRA") & " " & detPedido.Rows(I).Item("DESPRODUCTO") & vbCrLf & _
                        "tiene una variacion en el precio de venta, actualmente es: " & precioactual.Text & vbCrLf & _
                        "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")

                    ' The line amount, quantity × order price, goes to TxtMoneda6 when the row's
                    ' IVA is above zero and to TxtMoneda5 otherwise; the other control is set to
                    ' 0. For example, 3 × 10 gives 30.
                    If detPedido.Rows(I).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(CantidadPedido * PrecioVenta)
                    Else
                        TxtMoneda5.TextoSQL(CantidadPedido * PrecioVenta)
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detPedido.Rows(I).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(CDec(detPedido.Rows(I).Item("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(detPedido.Rows(I).Item("COSTOPROMEDIO")))

                    TxtMoneda19.TextoSQL(CDec(detPedido.Rows(I).Item("IVA")))
                    TxtMoneda29.TextoSQL(CDec(detPedido.Rows(I).Item("DESC")))

                    TxtMoneda21.TextoSQL(CDec(detPedido.Rows(I).Item("DESC")))
                    TxtMoneda20.TextoSQL(CDec(detPedido.Rows(I).Item("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(detPedido.Rows(I).Item("PORCENCOMI")))

                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    ' MakeDataSet is called only after every entry field for the line is filled,
                    ' and with the order's own line number. Skipped lines never reach it.
                    MakeDataSet(detPedido.Rows(I).Item("LINEANUMERO"))

                End If

                ' Clearing runs for every line, kept or skipped, so no values carry over into the
                ' next one.
                limpiarDetalle()

            Next

        Finally
            ' If every line was dropped, nothing can be invoiced: the grid is unbound and the
            ' header is unlocked and cleared.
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
                ' The last added line becomes the current grid row.
                dgDetalle.CurrentRowIndex = detVentas.Rows.Count - 1
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Finds the product's price in list CODIGO_LISTA by making up to five passes over its price
    ''' rows, each with a looser rule. The rules, in order, are: the same list with the sale
    ''' currency (TextBox6.Tag) and the priority in TextBox14.Tag; the same list and sale currency;
    ''' the same list in the TextBox15.Tag currency; the same list in the TextBox16.Tag currency;
    ''' then the same list in any currency. The result is stored in precioventalistaActual.
    ''' </summary>
    Sub SugerirPrecioActual(codigo As Long, CODIGO_LISTA As Long)

        Dim Precio_decimal As Decimal
        Dim a As Integer
        Dim valor_bucle As Integer
        Dim Cotizacion1 As Decimal, Cotizacion2 As Decimal, precioventa As Decimal
        Dim CALIS As Decimal
        Dim CODLISTA As Long
        Dim ds As DataSet
        Dim codmoneda As Long


        CODLISTA = CODIGO_LISTA
        ds = sentVentas.Producto_Precio(codigo, Principal.EmpCodigo, Principal.SucCodigo)
        ' detPrecio is a field, so the price rows stay there after this method returns.
        detPrecio = ds.Tables("Table")

        Precio_decimal = 0
        valor_bucle = 1

        Do
            For a = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(a).Item("codmoneda")
                ' Decimals and rate are set up for each row's own currency before the row is
                ' tested, since passes 3 to 5 convert with TxtMoneda1 and TxtMoneda24.
                DecimalPrecio(codmoneda)
                CotizacionMonedaPrecio(codmoneda)

                txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                precioventa = txtPrecio.Text
                CALIS = detPrecio.Rows(a).Item("codlista")

                Select Case valor_bucle
                    Case 1
                        If detPrecio.Rows(a).Item("codlista") = CODLISTA And detPrecio.Rows(a).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(a).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                            Precio_decimal = txtPrecio.Text
                            ' A match sets valor_bucle to 5. The increment after the For loop
                            ' makes it 6, which ends the Do loop, so an earlier pass always wins
                            ' over a later one.
                            valor_bucle = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(a).Item("CODLISTA") = CODLISTA And detPrecio.Rows(a).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(a).Item("precioventa")
                            Precio_decimal = txtPrecio.Text
                            valor_bucle = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(a).Item("CODLISTA") = CODLISTA And detPrecio.Rows(a).Item("codmoneda") = TextBox15.Tag Then
                            Cotizacion1 = TxtMoneda1.Text     'cotizacion de producto
                            Cotizacion2 = TxtMoneda24.Text     'Cotizacion de la de op.
                            ' The converted price is precioventa × TxtMoneda24 / TxtMoneda1. For
                            ' example, 10 × 40 / 8 = 50, then adjusted to canDecimales.
                            txtPrecio.Text = Ajuste((precioventa * Cotizacion2) / Cotizacion1, canDecimales)
                            Precio_decimal = txtPrecio.Text
                            valor_bucle = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(a).Item("CODLISTA") = CODLISTA And detPrecio.Rows(a).Item("codmoneda") = TextBox16.Tag Then
                            Cotizacion1 = TxtMoneda1.Text     'cotizacion de producto
                            Cotizacion2 = TxtMoneda24.Text     'Cotizacion de la de op.
                            txtPrecio.Text = Ajuste((precioventa * Cotizacion2) / Cotizacion1, canDecimales)
                            Precio_decimal = txtPrecio.Text
                            valor_bucle = 5
                            Exit For
                        End If
                    Case 5
                        ' Pass 5 has no Exit For, so if several rows of the list match, the last
                        ' one read sets the price.
                        If detPrecio.Rows(a).Item("CODLISTA") = CODLISTA Then
                            Cotizacion1 = TxtMoneda1.Text     'cotizacion de producto
                            Cotizacion2 = TxtMoneda24.Text     'Cotizacion de la de op.
                            txtPrecio.Text = Ajuste((precioventa * Cotizacion2) / Cotizacion1, canDecimales)
                            Precio_decimal = txtPrecio.Text
                            valor_bucle = 5
                        End If
                End Select

            Next

            valor_bucle = valor_bucle + 1
        Loop While valor_bucle < 6

        ' If no pass matched, Precio_decimal is still 0, and so is precioventalistaActual.
        precioventalistaActual = Precio_decimal

    End Sub
    ''' <summary>
    ''' Locks the header fields that come from the order; the product entry fields are not touched.
    ''' </summary>
    Private Sub BloquearDatosDePedido()

        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox2.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox18.ReadOnly = True

    End Sub
    ''' <summary>
    ''' Besides unlocking the header fields, this also makes the product code, description and
    ''' quantity fields usable again.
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
#End Region
    Private Sub TxtMoneda3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMoneda3.TextChanged
    End Sub
#Region "Validaciones"
    ''' <summary>
    ''' Returns 0 when the product must be left out, and the ordered quantity when the user confirms
    ''' selling without stock. Otherwise it returns the stock on hand, which the caller compares with
    ''' the ordered quantity. A branch with no stock row gives 0.
    ''' </summary>
    Private Function ValidarCantidad(codProducto As Long, codSucursal As Long, cantidad As Decimal) As Decimal

        ' dr is a form-level reader, and every return path below closes it before leaving.
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            Dim stockActual As Decimal
            dr.Read()
            stockActual = dr.Item("cantidad")

            ' With StockNegativo at 0, an order for 8 with 5 in stock returns 5. With 0 or less in
            ' stock it returns 0, and with 8 or more in stock it returns the stock itself.
            If StockNegativo = 0 Then ' Se controla que no pueda vender mas de lo que hay en Stock , es decir no ponga stock en negativo 
                If stockActual <= 0 Then
                    dr.Close()
                    Return 0
                ElseIf cantidad > stockActual Then
                    dr.Close()
                    Return stockActual
                End If
            Else
                ' When negative stock is allowed, a shortfall is put to the user; an answer of
                ' "NO" or no answer drops the line.
                If cantidad > stockActual Then

                    confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then
                        dr.Close()
                        Return 0
                    End If
                    dr.Close()
                    ' Returning the ordered quantity makes the caller see enough stock, so the
                    ' line keeps its full quantity.
                    Return cantidad

                End If
            End If

            dr.Close()
            Return stockActual
        End If

    End Function
    ''' <summary>
    ''' Opens the quick client dialog with the typed code already filled into two of its fields. On
    ''' OK the new client's number and name are copied in; otherwise the client fields are cleared,
    ''' including the Tag. TextBox2_Validated then runs in both cases to update the form from
    ''' whatever client is now shown.
    ''' </summary>
    Private Sub ClienteNuevo(Optional codigo As String = "")
        Mensaje("Ingrese datos del Nuevo Cliente")
        Dim formCliente As New ClienteRapido With {.codSucursal = txtNumSucursal.Tag, .win = Me.WinPopup1}
        formCliente.TextBox1.Text = codigo
        formCliente.TextBox5.Text = codigo
        If formCliente.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = formCliente.TextBox1.Text
            Label19.Text = formCliente.TextBox2.Text
        Else
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label19.Text = ""
        End If
        formCliente.Dispose()
        ' The form is enabled again whichever way the dialog closed, before focus is moved onto
        ' it.
        Me.Enabled = True
        TextBox2_Validated(Nothing, Nothing)
        TextBox9.Focus()
    End Sub
#End Region
    ''' <summary>
    ''' The collection grid opens only when the sale has detail lines; an empty sale just sends
    ''' focus to the product code.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
        Else
            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
                Exit Sub
            End If
            MostrarDataGridCaja()
        End If
    End Sub
#End Region
End Class
End Namespace
