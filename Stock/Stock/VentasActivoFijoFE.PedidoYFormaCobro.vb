' The form loads a stored order into the invoice detail, checking each line's stock with
' ValidarCantidad and comparing its price with the current list price that SugerirPrecioActual
' leaves in precioventalistaActual. It then opens the payment-method dialog, handing it the shared
' tables built by the MakeTable methods, which must exist before MostrarDataGridCaja runs. The
' same tables come back from the dialog when the sale can still be saved. The form also prints the
' electronic invoice report and, once the stored status reads APROBADO, passes the sale's cdc
' value to DocumentoAprobado.
Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each order line is staged through the form's own detail entry controls and then handed to
    ''' MakeDataSet with its line number. The Finally block decides what happens next from detVentas
    ''' alone, so it also runs when a row throws midway.
    ''' </summary>
    Private Sub CargarDetallePedido(ByVal codPedido As Long)


        Dim valido As Decimal
        Dim Cantidad As Decimal
        Dim precio As Decimal


        Try
            Dim DtCargarDetPed As DataTable
            DtCargarDetPed = sentVentas.RecorrerDetallePedido(codPedido)

            ' Both the entry controls and detVentas are cleared first, so loading an order
            ' replaces any earlier detail instead of appending to it.
            limpiarDetalle()
            detVentas.Rows.Clear()
            Dim i As Integer


            For i = 0 To DtCargarDetPed.Rows.Count - 1
                ' Stock is checked in the branch held in txtNumSucursal.Tag. Val turns an empty
                ' tag into branch 0.
                valido = ValidarCantidad(DtCargarDetPed.Rows(i).Item("CODPRODUCTO"), Val((txtNumSucursal.Tag)), DtCargarDetPed.Rows(i).Item("CANTIDADPEDIDO"))

                ' A result of 0 means no stock, or a declined sale without stock, so the line is
                ' left out of the invoice.
                If valido = 0 Then
                    MsgBox("El Producto " & DtCargarDetPed.Rows(i).Item("CODIGOBARRA") & " " & DtCargarDetPed.Rows(i).Item("DESPRODUCTO") & vbCrLf & "no tiene stock para cubrir este pedido." & vbCrLf & "El Producto no se incluirá en la factura.", MsgBoxStyle.Information, "Verificación de Stock")
                Else

                    Cantidad = DtCargarDetPed.Rows(i).Item("CANTIDADPEDIDO")

                    ' ValidarCantidad returns stock on hand, or the ordered quantity when selling
                    ' without stock is confirmed. The line is
                    ' capped to that stock only when it is below the ordered quantity.
                    If valido < Cantidad Then
                        ' For example, ordered 10 with 4 on hand gives valido 4, and the line is
                        ' added with quantity 4.
                        MsgBox("El Producto " & DtCargarDetPed.Rows(i).Item("CODIGOBARRA") & " " & DtCargarDetPed.Rows(i).Item("DESPRODUCTO") & vbCrLf & "no tiene stock suficiente para cubrir este pedido." & vbCrLf & "El Producto se incluirá igual en la factura, pero solo con la cantidad disponible.", MsgBoxStyle.Information, "Verificación de Stock")
                        TxtMoneda3.TextoSQL(valido)
                        ' Cantidad is read back from the control's Text, so it carries whatever
                        ' formatting TextoSQL applies to the quantity.
                        Cantidad = TxtMoneda3.Text
                    Else
                        TxtMoneda3.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("CANTIDADPEDIDO")))
                        Cantidad = TxtMoneda3.Text
                    End If


                    TextBox9.Text = DtCargarDetPed.Rows(i).Item("CODIGOBARRA")
                    TextBox9.Tag = DtCargarDetPed.Rows(i).Item("codproducto")
                    TextBox10.Text = DtCargarDetPed.Rows(i).Item("DESPRODUCTO")

                    TxtMoneda19.Text = DtCargarDetPed.Rows(i).Item("PORCENTAJEIVA")
                    TxtMoneda4.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("PRECIOVENTABRUTO")))

                    ' precio is the order's own gross price. It is the price used for the line
                    ' amount below.
                    precio = CDec(TxtMoneda4.Text)

                    ' This call overwrites precioventalistaActual with the list price found for
                    ' this product and listaprecio. The result is 0 when no price row matches.
                    SugerirPrecioActual(TextBox9.Tag, listaprecio)

                    If TextBox11.Text = 1 Then


                        Dim ppp As Decimal = precioventalistaActual


                        Dim porceniva As Decimal
                        If CALCIVA = 0 Then
                            porceniva = TxtMoneda19.Text
                        Else
                            porceniva = TxtMoneda22.Text
                        End If


                        Dim predecontiva As Decimal = ppp + ((ppp * porceniva) / 100)
                        predecontiva = sentFuncion.Ajuste(predecontiva, 2)
                        predecontiva = Math.Round(predecontiva, canDecimales)

                        precioventalistaActual = predecontiva


                    End If

                    ' This throwaway TxtMoneda instance exists only to format the list price for
                    ' the message below.
                    Dim precioDeLista As New TxtMoneda.TxtMoneda
                    precioDeLista.Text = precioventalistaActual
                    precioDeLista.TextoSQL(precioDeLista.Text)

                    'DIFERENCIA DE PRECIOS DE PEDIDO Y LISTA DE PRECIO ''''''''''
                    If precio <> precioventalistaActual Then

                        ' A price difference is only reported. The line keeps the order price.
                        MsgBox("El Producto " & DtCargarDetPed.Rows(i).Item("CODIGOBARRA") & " " & DtCargarDetPed.Rows(i).Item("DESPRODUCTO") & vbCrLf & "tiene una variacion en el precio de venta, actualmente es: " & precioDeLista.Text & vbCrLf & "El Producto se incluirá igual en la factura con el precio del pedido.", MsgBoxStyle.Information, "Verificación de Stock")

                    End If

                    ' Taxed lines put the amount in TxtMoneda6 and zero TxtMoneda5, while untaxed
                    ' lines do the reverse. For example, 4 units at 25 with IVA > 0 gives 100 in
                    ' TxtMoneda6.
                    If DtCargarDetPed.Rows(i).Item("IVA") > 0 Then

                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Cantidad * precio)

                    Else

                        TxtMoneda5.TextoSQL(Cantidad * precio)
                        TxtMoneda6.Text = 0

                    End If
                    TextBox10.Tag = DtCargarDetPed.Rows(i).Item("CODMONEDA")

                    TxtMoneda18.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("COSTOULTIMO")))
                    TxtMoneda28.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("COSTOPROMEDIO")))


                    ' TxtMoneda19 held PORCENTAJEIVA for the VAT step above and is overwritten
                    ' here with the IVA column before the row is stored.
                    TxtMoneda19.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("IVA")))
                    TxtMoneda29.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("DESC")))
                    TxtMoneda21.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("DESC")))
                    TxtMoneda20.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("COHEFICIENTE")))
                    TxtMoneda30.TextoSQL(CDec(DtCargarDetPed.Rows(i).Item("PORCENCOMI")))
                    ' The product's currency decimals and rate are set before MakeDataSet, which
                    ' is called last for each row.
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    MakeDataSet(DtCargarDetPed.Rows(i).Item("LINEANUMERO"))

                End If

                ' The entry controls are cleared after every row, skipped ones included, so no
                ' values leak into the next iteration.
                limpiarDetalle()
            Next
        Finally

            ' An order with no row left resets the whole form and unlocks the order fields so a
            ' new sale can start. Otherwise the grid is bound and the last row is selected.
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
    ''' The price is searched in up to five passes from strict to loose: list, currency TextBox6.Tag
    ''' and priority TextBox14.Tag; then list and TextBox6.Tag; then list with currency
    ''' TextBox15.Tag or TextBox16.Tag, converted by rate; finally any currency of the list. A hit
    ''' sets c to 5, so the increment ends the loop.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)

        Dim i As Integer
        Dim c As Integer
        Dim codlista As Long
        Dim CODMONEDA As Long
        Dim PRECIO As Decimal
        Dim cotiz1 As Decimal
        Dim cotiz2 As Decimal
        Dim ds As DataSet
        codlista = CODIGO_LISTA

        ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        ' detPrecio is a form field and is replaced on every call.
        detPrecio = ds.Tables("Table")

        Dim resultado As Decimal
        CODMONEDA = 0
        PRECIO = 0
        resultado = 0

        c = 1

        Do

            For i = 0 To detPrecio.Rows.Count() - 1
                CODMONEDA = detPrecio.Rows(i).Item("codmoneda")
                ' The decimals and rate routines run for each row's currency before its price is
                ' read through txtPrecio.
                DecimalPrecio(CODMONEDA)
                CotizacionMonedaPrecio(CODMONEDA)
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                PRECIO = CDec(txtPrecio.Text)
                Dim prioridad As Decimal = detPrecio.Rows(i).Item("codlista")

                Select Case c

                    Case 1

                        If detPrecio.Rows(i).Item("codlista") = codlista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            resultado = txtPrecio.Text
                            c = 5
                            Exit For
                        End If
                    Case 2

                        If detPrecio.Rows(i).Item("CODLISTA") = codlista And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            resultado = txtPrecio.Text
                            c = 5
                            Exit For
                        End If


                    Case 3

                        If detPrecio.Rows(i).Item("CODLISTA") = codlista And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            cotiz1 = CDec(TxtMoneda1.Text)
                            cotiz2 = CDec(TxtMoneda24.Text)
                            ' The conversion is PRECIO * TxtMoneda24 / TxtMoneda1, so price 10
                            ' with rates 1 and 7000 gives 70000 before Ajuste. TxtMoneda1 must not
                            ' be 0, because Decimal division by zero throws.
                            txtPrecio.Text = sentFuncion.Ajuste(((PRECIO * cotiz2) / cotiz1), canDecimales)
                            resultado = txtPrecio.Text
                            c = 5
                            Exit For
                        End If

                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = codlista And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            cotiz1 = CDec(TxtMoneda1.Text)
                            cotiz2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste(((PRECIO * cotiz2) / cotiz1), canDecimales)
                            resultado = txtPrecio.Text
                            c = 5
                            Exit For
                        End If

                    ' This pass has no Exit For, so the last row of the list in the table wins.
                    Case 5

                        If detPrecio.Rows(i).Item("CODLISTA") = codlista Then
                            cotiz1 = CDec(TxtMoneda1.Text)
                            cotiz2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = sentFuncion.Ajuste(((PRECIO * cotiz2) / cotiz1), canDecimales)
                            resultado = txtPrecio.Text
                            c = 5
                        End If

                End Select
            Next

            c = c + 1
        Loop Until c > 5

        ' The result goes to a shared field rather than a return value. CargarDetallePedido reads
        ' it right after the call.
        precioventalistaActual = resultado

    End Sub

    ''' <summary>
    ''' This locks the order header fields while an order is loaded.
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
    ''' lock routine does not touch.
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
    ''' Returns 0 when there is no stock record, when stock is 0 or less and negative stock is not
    ''' allowed, or when the user declines to sell without stock. When the user confirms selling
    ''' without stock it returns the ordered quantity. Otherwise it returns the stock on hand.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        Dim CantConsul As Decimal


        ' dr is a shared reader field, and every return path closes it before leaving.
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        If Not dr.HasRows Then

            dr.Close()
            CantConsul = 0
        Else
            dr.Read()
            CantConsul = dr.Item("cantidad")
            ' When StockNegativo is 0, selling beyond stock is not allowed and no confirmation is
            ' asked.
            If StockNegativo = 0 Then

                If CantConsul <= 0 Then

                    dr.Close()
                    Return 0

                ElseIf cantidad > CantConsul Then
                    ' For example, ordered 10 with 4 on hand returns 4.
                    dr.Close()
                    Return CantConsul
                End If


            Else

                ' When negative stock is allowed, an order above stock, including stock at or
                ' below 0, asks for confirmation through confirmarVentaMercaderiaSinStock. That
                ' routine sets sino.
                If cantidad > CantConsul Then
                    confirmarVentaMercaderiaSinStock()

                    If sino = "NO" Or sino = "" Then
                        dr.Close()
                        Return 0
                    End If
                    dr.Close()
                    Return cantidad
                End If

            End If

            ' Here stock covers the order in either mode, and stock is returned rather than the
            ' ordered quantity. For example, ordered 3 with 50 on hand returns 50, which the
            ' caller treats as enough and uses 3.
            dr.Close()
            Return CantConsul


        End If

        ' This is reached only when the product has no stock record for the branch.
        Return CantConsul
    End Function

    ''' <summary>
    ''' The quick-client dialog opens with codigo in two of its boxes. On OK, the new code and the
    ''' name, built as TextBox3 and then TextBox2, fill the client fields. On cancel, the client is
    ''' cleared.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")
        Mensaje("Ingrese datos del Nuevo Cliente")
        Dim cl As New ClienteRapido
        cl.codSucursal = txtNumSucursal.Tag
        cl.win = WinPopup1
        cl.TextBox1.Text = codigo
        cl.TextBox5.Text = codigo

        If cl.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = cl.TextBox1.Text
            Label19.Text = cl.TextBox3.Text + " " + cl.TextBox2.Text
        Else
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label19.Text = ""

        End If
        cl.Dispose()
        Enabled = True
        ' Validation is run directly, so the client lookup sees the new or cleared value in either
        ' case.
        TextBox2_Validated(Nothing, Nothing)
        TextBox9.Focus()
    End Sub

#Region "Transaccion Caja"


    ''' <summary>
    ''' With no detail rows, focus goes back to product entry. Otherwise the payment dialog opens.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
        Else
            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " + TextBox4.Text + " no contiene lineas de Detalle ")
            Else
                MostrarDataGridCaja()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing opens while the total in TxtMoneda12 is empty or 0. In that case, focus returns to
    ''' product entry.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            If TxtMoneda12.Text = "" Then
                TextBox9.Focus()
                Exit Sub
            End If

            If CDec(TxtMoneda12.Text) = 0 Then
                TextBox9.Focus()
                Exit Sub
            End If

            totalventa = TxtMoneda12.TxtMonedaBase

            Dim d As VentasFormaCobro
            d = New VentasFormaCobro
            d.Label40.Text = NumeroCaja
            d.Label41.Text = DesCobrador
            d.canDecimales = canDecimales
            d.CodigoVenta = Val(TextBox1.Text)
            d.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
            d.importeTotal = CDec(TxtMoneda12.Text)
            d.NumMoneda = Me.TextBox6.Text.Trim

            d.Label75.Text = Me.TxtMoneda12.Text

            d.Fecha1.Text = Me.TextBox5.Text.Trim
            d.DesProveedor = Label19.Text.Trim
            d.CodProveedor = Val(TextBox2.Tag)
            d.TextBox1.Text = NumeroCaja
            d.TextBox1.Tag = NumCaja
            Dim a
            a = Me.dtFormaCobro.Rows.Count
            ' The same table objects are handed to the dialog, and detFormaCobro and
            ' detFormaCobroDatos share one table.
            d.detFormaCobro = dtFormaCobro
            d.detFormaCobroDatos = dtFormaCobro
            d.detChequeDatos = dtCheque
            d.detNotaCreditoDatos = dtNotaCredito
            d.detTarjetaDatos = Me.dtTarjeta
            ' When cmdGrabar is enabled, the dialog opens with modificar 1, and on OK its tables,
            ' change (Label73) and collected total (Label74) are copied back. Otherwise it opens
            ' with modificar 0, and nothing is read back.
            If cmdGrabar.Enabled = True Then
                d.modificar = 1
                If d.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    dtFormaCobro = d.detFormaCobro
                    Dim b
                    b = dtFormaCobro.Rows.Count

                    dtCheque = d.dtCheque
                    dtTarjeta = d.dtTarjeta
                    dtNotaCredito = d.dtNotaCredito
                    vuelto = d.Label73.Text.Trim
                    ' A non-numeric Label74 makes CDec throw. The Catch block below then shows the
                    ' full exception text.
                    totalcobrado = CDec(d.Label74.Text.Trim)
                    totalcobrado2 = d.Label74.Text.Trim
                End If
                d.Dispose()
                cmdGrabar.Focus()
            Else
                d.modificar = 0
                d.ShowDialog()
                d.Dispose()
                cmdNuevo.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try


    End Sub

#End Region

#Region "Creacion de Data Tables"

    ''' <summary>
    ''' The table is keyed on Linea, so two rows with the same Linea are rejected. Linea is added
    ''' before PrimaryKey is set because a key column must already belong to the table. Rates and
    ''' amount are kept as strings.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()
        Dim column(1) As DataColumn
        Dim myDataColumn, myDataColumn1, myDataColumn2, _
            myDataColumn3, myDataColumn4, myDataColumn5, _
            myDataColumn6, myDataColumn7 As DataColumn

        myDataColumn = New DataColumn("Linea", GetType(Integer))
        myDataColumn1 = New DataColumn("CodForCobro", GetType(Integer))
        myDataColumn2 = New DataColumn("FormaCobro", GetType(String))
        myDataColumn3 = New DataColumn("CodMoneda", GetType(Integer))
        myDataColumn4 = New DataColumn("Moneda", GetType(String))
        myDataColumn5 = New DataColumn("Cotizacion1", GetType(String))
        myDataColumn6 = New DataColumn("Cotizacion2", GetType(String))
        myDataColumn7 = New DataColumn("Importe", GetType(String))


        dtFormaCobro.Columns.Add(myDataColumn)

        column(0) = myDataColumn
        dtFormaCobro.PrimaryKey = column

        dtFormaCobro.Columns.Add(myDataColumn1)
        dtFormaCobro.Columns.Add(myDataColumn2)
        dtFormaCobro.Columns.Add(myDataColumn3)
        dtFormaCobro.Columns.Add(myDataColumn4)
        dtFormaCobro.Columns.Add(myDataColumn5)
        dtFormaCobro.Columns.Add(myDataColumn6)
        dtFormaCobro.Columns.Add(myDataColumn7)


    End Sub
    ''' <summary>
    ''' The cheque table is keyed on Linea like the other payment tables, with bank, number, state,
    ''' drawer and due date stored beside it.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim column(1) As DataColumn
        Dim myDataColumn, myDataColumn1, myDataColumn2, _
            myDataColumn3, myDataColumn4, _
            myDataColumn5, myDataColumn6 As DataColumn

        myDataColumn = New DataColumn("Linea", GetType(Integer))
        myDataColumn1 = New DataColumn("CodBanco", GetType(Integer))
        myDataColumn2 = New DataColumn("Banco", GetType(String))
        myDataColumn3 = New DataColumn("Numero", GetType(String))
        myDataColumn4 = New DataColumn("CodEstado", GetType(Integer))
        myDataColumn5 = New DataColumn("Librador", GetType(String))
        myDataColumn6 = New DataColumn("Vencimiento", GetType(String))


        dtCheque.Columns.Add(myDataColumn)
        column(0) = myDataColumn
        dtCheque.PrimaryKey = column
        dtCheque.Columns.Add(myDataColumn1)
        dtCheque.Columns.Add(myDataColumn2)
        dtCheque.Columns.Add(myDataColumn3)
        dtCheque.Columns.Add(myDataColumn4)
        dtCheque.Columns.Add(myDataColumn5)
        dtCheque.Columns.Add(myDataColumn6)

    End Sub

    ''' <summary>
    ''' The card table is keyed on Linea. Only CodTarjeta is numeric, and the other fields are
    ''' strings.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim column(1) As DataColumn
        Dim myDataColumn, myDataColumn1, myDataColumn2, _
            myDataColumn3, myDataColumn4 As DataColumn

        myDataColumn = New DataColumn("Linea", GetType(Integer))
        myDataColumn1 = New DataColumn("CodTarjeta", GetType(Integer))
        myDataColumn2 = New DataColumn("NumTarjeta", GetType(String))
        myDataColumn3 = New DataColumn("TipoTarjeta", GetType(String))
        myDataColumn4 = New DataColumn("Numero", GetType(String))

        dtTarjeta.Columns.Add(myDataColumn)
        column(0) = myDataColumn
        dtTarjeta.PrimaryKey = column
        dtTarjeta.Columns.Add(myDataColumn1)
        dtTarjeta.Columns.Add(myDataColumn2)
        dtTarjeta.Columns.Add(myDataColumn3)
        dtTarjeta.Columns.Add(myDataColumn4)

    End Sub

#End Region

    Private Sub txtNumSucursal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub txtSucursalCob_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSucursalCob.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub


#Region "Nota de Credito"
    ''' <summary>
    ''' The credit-note table holds only a Linea key and a note number.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim column(1) As DataColumn
        Dim myDataColumn, myDataColumn1 As DataColumn

        myDataColumn = New DataColumn("Linea", GetType(Integer))
        myDataColumn1 = New DataColumn("Numero", GetType(String))


        dtNotaCredito.Columns.Add(myDataColumn)
        column(0) = myDataColumn
        dtNotaCredito.PrimaryKey = column

        dtNotaCredito.Columns.Add(myDataColumn1)

    End Sub

#End Region

#Region "IMPRIMIR"
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Branch validation runs before printing. TextBox1.Text is converted to Integer on the
        ' call, so non-numeric text throws.
        txtSucursalCob_Validated(Nothing, Nothing)
        Imprimir(TextBox1.Text, nomImpresora)
    End Sub


    ''' <summary>
    ''' The report is filled from ImpfacturaautoimpresorDE for the current company, branch and sale,
    ''' then printed as one copy to the given printer. Finally disposes the report even when
    ''' printing fails.
    ''' </summary>
    Public Sub Imprimir(ByVal codVenta As Integer, ByVal nomimpresora As String)

        Dim r As New Reportes.ImpFacturaElectronica
        Try
        Dim path As String
        path = funcion.AppPath(False)
        Dim carga As New SentInformes.Informes
        r.SetDataSource(carga.ImpfacturaautoimpresorDE(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codVenta, 0))

        r.PrintOptions.PrinterName = nomimpresora.Trim
        r.PrintToPrinter(1, False, 0, 1)
        Finally
            r.Dispose()
        End Try
    End Sub

#End Region

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        Dim estado As String = funcion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & CLng(Val(TextBox1.Text)) & " -------", TextBox1.Text, EmpCodigo)

        ' The comparison ignores case, and any other status only shows a message.
        If estado.ToUpper() = "APROBADO" Then
            Mensaje("Se esta enviando el correo...")
            ' The button stays disabled while the document is sent, and Finally re-enables it even
            ' if DocumentoAprobado throws.
            btnEnviar.Enabled = False
            Try
            Dim CDCString As String = funcion.Descripcion_Tabla("cdc", "ventasde", "codventa = " & CLng(Val(TextBox1.Text)) & " -------", TextBox1.Text, EmpCodigo)
            Dim m As FacturacionElectronica.VentaDE
            m = New FacturacionElectronica.VentaDE(CShort(EmpCodigo))
            m.DocumentoAprobado(CDCString)
            Finally
                btnEnviar.Enabled = True
            End Try
        Else
            Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
        End If

    End Sub

End Class
End Namespace
