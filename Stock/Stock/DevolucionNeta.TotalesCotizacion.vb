' Fills in prices and currency data for a return form. It also keeps the form's totals up to date.
' MonedaPredeterminada or MonedaPredeterminadaMayorista first choose the document currency into
' TextBox6. They then set decimal places and load that currency's exchange rates into
' TxtMoneda1/TxtMoneda2 and the secondary currency codes into TextBox15/TextBox16. SugerirPrecio
' relies on that state, and on tipoCliente and TextBox14.Tag, to pick a product price and convert
' it into the document currency. MakeTotales adds up the detDevolucion rows into the total boxes,
' and the two grid handlers react to the detail grid. Option Compare Text makes string
' comparisons, including the Tag and row-value comparisons below, ignore case.
Option Compare Text

Imports Funcion
Imports BD
Imports TxtMoneda
Imports System.Data.SqlClient

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form


#Region "Precios Vta"

    ''' <summary>
    ''' Returns its result in TxtMoneda4 and also leaves detPrecio holding the product's price rows.
    ''' If no row matches in any phase, precio stays 0. A nonzero coheficiente then scales the
    ''' price: for example, 200 with 1.1 gives 220.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal coheficiente As Decimal)
        Dim i, fase As Integer
        Dim precio, precioProducto, cotizacionVenta, cotizacionCompra, cotizacionMoneda As Decimal
        Dim ds As DataSet
        ds = sentVentas.PreciosProducto(codigo, EmpCodigo).DataSet
        detPrecio = ds.Tables("Table")

        precio = 0
        fase = 1
        ' Tries looser rules in order. Phase 1 needs the client type, the document currency and
        ' the TextBox14 priority. Phase 2 needs the client type and the document currency. Phases
        ' 3 and 4 need the client type with the MONEDA1 or MONEDA2 currency. Phase 5 needs only
        ' the client type.
        While fase <= 5
            Dim monedaPrecio As Long
            For i = 0 To detPrecio.Rows.Count - 1
                monedaPrecio = CType(detPrecio.Rows(i)("codmoneda"), Long)
                ' Runs for every row before it is tested, so TxtMoneda24 always holds the selling
                ' rate of the current row's currency when a conversion phase uses it.
                DecimalPrecio(monedaPrecio)
                CotizacionMonedaPrecio(monedaPrecio)
                txtPrecio.Text = CType(detPrecio.Rows(i)("precioventa"), String)
                ' precioProducto is the raw row price in the row's own currency. Only phases 3 to
                ' 5 use it, to convert.
                precioProducto = CType(txtPrecio.Text, Decimal)
                Select Case fase
                    Case 1
                        If detPrecio.Rows(i)("codtipocliente") = tipoCliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = CType(detPrecio.Rows(i)("precioventa"), String)
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precio = CType(txtPrecio.Text, Decimal)
                            ' Setting fase to 5 ends the While after this pass, because the
                            ' increment below makes it 6. Rows still left in this pass are
                            ' skipped.
                            fase = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i)("codtipocliente") = tipoCliente And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = CType(detPrecio.Rows(i)("precioventa"), String)
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            precio = CType(txtPrecio.Text, Decimal)
                            fase = 5
                            Exit For
                        End If
                    Case 3
                        If detPrecio.Rows(i)("codtipocliente") = tipoCliente And detPrecio.Rows(i)("codmoneda") = TextBox15.Tag Then
                            cotizacionMoneda = CType(TxtMoneda1.Text, Decimal)
                            cotizacionVenta = CType(TxtMoneda24.Text, Decimal)
                            ' Converts through the two selling rates and rounds to the document
                            ' currency's decimals. For example, price 10 at row rate 7000 and
                            ' document rate 1, with 0 decimals, gives 70000. A zero TxtMoneda1
                            ' would raise a division error here.
                            txtPrecio.Text = Math.Round(precioProducto * cotizacionVenta / cotizacionMoneda, candecimales)
                            precio = CType(txtPrecio.Text, Decimal)
                            fase = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i)("codtipocliente") = tipoCliente And detPrecio.Rows(i)("codmoneda") = TextBox16.Tag Then
                            cotizacionMoneda = CType(TxtMoneda1.Text, Decimal)
                            cotizacionVenta = CType(TxtMoneda24.Text, Decimal)
                            txtPrecio.Text = Math.Round(precioProducto * cotizacionVenta / cotizacionMoneda, candecimales)
                            precio = CType(txtPrecio.Text, Decimal)
                            fase = 5
                            Exit For
                        End If
                    Case 5
                        ' There is no Exit For in this phase, so every matching row overwrites
                        ' precio and the last row for the client type wins.
                        If detPrecio.Rows(i)("codtipocliente") = tipoCliente Then
                            cotizacionMoneda = CType(TxtMoneda1.Text, Decimal)
                            cotizacionVenta = CType(TxtMoneda24.Text, Decimal)
                            txtPrecio.Text = Math.Round(precioProducto * cotizacionVenta / cotizacionMoneda, candecimales)
                            precio = CType(txtPrecio.Text, Decimal)
                            fase = 5
                        End If

                End Select
            Next
            fase += 1
        End While
        If coheficiente <> 0 Then
            precio = precio * coheficiente
        End If
        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
    End Sub

#End Region

    Private Sub MonedaPredeterminada()
        Try
            Dim ds As DataSet
            ds = New DataSet
            ' Reads the company's default currency, chosen by the PRIORIDAD column. Binding to
            ' "Table.…" shows the first row of that result.
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", _
             "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' codmoneda comes from the bound Tag. If the lookup gave no usable value, the cast
            ' throws and the Catch clears the currency.
            codmoneda = CType(TextBox6.Tag, Long)

            ' Order matters: DecimalMoneda looks the currency up by TextBox6.Text, and
            ' MonedaCotizacion by TextBox6.Tag, so both must run after the bindings above.
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try
            ' Uses a fixed currency code instead of the default. Both its internal code and its
            ' description are looked up by that code.
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), EmpCodigo, True)
            codmoneda = CType(TextBox6.Tag, Long)

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As DataSet
            ds = New DataSet
            ' Fetches the rates of the document currency for the date in TextBox5. The same date
            ' drives CotizacionMonedaPrecio and CotizacionMonedaProducto.
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, CType(TextBox6.Tag, Long), TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' The four radio Tags hold the buy and sell rates of the two rates. Only the selling
            ' rates are copied into TxtMoneda1 and TxtMoneda2 below.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = CType(rbCotizacion1Venta.Tag, String)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = CType(rbCotizacion2Venta.Tag, String)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            ' MONEDA1 and MONEDA2 become the currencies that SugerirPrecio tries in phases 3 and
            ' 4.
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
        Catch
        Finally
            ' The Finally runs even when the query or bindings failed, because the Catch swallows
            ' errors. An empty rate box is the only sign shown to the user.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As DataSet
        ds = New DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        ' Adding the binding pushes the first row's Cotizacion1Venta into Text. Clearing it right
        ' after keeps that value without leaving the box tied to ds.
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim ds As DataSet
        ds = New DataSet
        ' Same pattern as CotizacionMonedaPrecio, but for the product currency held in
        ' TextBox10.Tag, writing into TxtMoneda15.
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, CType(TextBox10.Tag, Long), TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalMoneda()
        ' A currency flagged with 0 decimals gets whole-number amounts. Any other value uses
        ' CANDECIMALESIMPORTE. candecimales is also the rounding used by SugerirPrecio and by the
        ' VAT adjustment in MakeTotales.
        decimales = CType(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True), Integer)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CType(CANDECIMALESIMPORTE, Integer)
        End If
        TxtMoneda4.TxtMonedaDecimales = candecimales
        TxtMoneda5.TxtMonedaDecimales = candecimales
        TxtMoneda6.TxtMonedaDecimales = candecimales
        TxtMoneda7.TxtMonedaDecimales = candecimales
        TxtMoneda8.TxtMonedaDecimales = candecimales
        TxtMoneda9.TxtMonedaDecimales = candecimales
        TxtMoneda10.TxtMonedaDecimales = candecimales
        TxtMoneda11.TxtMonedaDecimales = candecimales
        TxtMoneda12.TxtMonedaDecimales = candecimales
        TxtMoneda13.TxtMonedaDecimales = candecimales
        TxtMoneda14.TxtMonedaDecimales = candecimales
        TxtMoneda16.TxtMonedaDecimales = candecimales
        TxtMonedaTemp.TxtMonedaDecimales = candecimales
        TxtMonedaTemp2.TxtMonedaDecimales = candecimales
        TxtMonedaTemp3.TxtMonedaDecimales = candecimales
        txtPrecio.TxtMonedaDecimales = candecimales
    End Sub

    Public Sub DecimalCotizacion()
        ' Decimals for the rate boxes follow a company-wide setting, not the chosen currency.
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalCotizacionProducto()
        ' The lookup here is by CODMONEDA, unlike DecimalMoneda. TxtMoneda14 is also set by
        ' DecimalMoneda, so whichever of the two runs last decides its decimals.
        If CType(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CType(TextBox10.Tag, String), EmpCodigo, True), Boolean) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda14.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda14.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' Called per price row from SugerirPrecio, so that the TxtMoneda24 rate is shown with that
        ' row's currency decimals.
        If CType(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CType(moneda, String), EmpCodigo, True), Boolean) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

#Region "Keydown"
    Private Sub dgDetalle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' Only the Delete key is handled, and confirming leads only to a message through Mensaje.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
#End Region

#Region "MouseUp"
    Private Sub dgDetalle_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While cmdGrabar is disabled, clicks on the grid do not load a line and focus moves to
        ' cmdNuevo.
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
        Else
            Try
                ' Se crea la instancia del Datagrid y se deterina en que Cell 
                'ocurre el evento MouseUp
                Dim myDataGrid As DataGrid = CType(sender, DataGrid)
                Dim myHitTest As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
                ' Column 0 of the clicked row becomes Linea, which CargarLinea then loads. A click
                ' outside the rows gives a hit-test row of -1, which throws and is silently
                ' caught.
                Linea = dgDetalle.Item(myHitTest.Row, 0)
                dgDetalle.Select(myHitTest.Row)

                CargarLinea()
            Catch

            Finally
            End Try
        End If
    End Sub
#End Region

#Region "Totales"
    Private Sub MakeTotales()
        Dim i, j As Integer
        Dim exenta, gravadaBruta, gravadabruta2, ivaMayor, ivaMayor2, netaFactura, iva, ivareal, descuento, cantidad, bruto, kilo, descuento2, precio, precioLista As Decimal
        Dim total, calculo, cantidadenvase, costoTotal As Decimal

        ' One pass over the return detail builds all the sums. ivaMayor sums cantidad times
        ' costopromedio: for example, rows (2 at 10) and (3 at 5) give 35, shown in TxtMoneda13.
        For i = 1 To detDevolucion.Rows.Count
            total = CType(detDevolucion.Rows(i - 1)("Exenta"), Decimal)
            exenta = exenta + total
            total = CType(detDevolucion.Rows(i - 1)("GravadaBruta"), Decimal)
            gravadaBruta = gravadaBruta + total
            total = CType(detDevolucion.Rows(i - 1)("Iva"), Decimal)
            iva = iva + total
            total = CType(detDevolucion.Rows(i - 1)("Descuento"), Decimal)
            descuento = descuento + total
            total = CType(detDevolucion.Rows(i - 1)("cantidad"), Decimal)
            cantidad = cantidad + total
            precioLista = CType(detDevolucion.Rows(i - 1)("costopromedio"), Decimal)
            costoTotal = CType(precioLista * total, Decimal)
            ivaMayor = ivaMayor + costoTotal
            total = 0
        Next

        ' An empty surcharge box is set to 0 so that the Val test and later casts have a number.
        If TxtMoneda16.Text = "" Then
            TxtMoneda16.Text = 0
        End If
        ' A nonzero surcharge in TxtMoneda16 is added to the discount. For example, discount 50
        ' plus surcharge 20 gives 70.
        If Val(TxtMoneda16.Text) <> 0 Then 'FACTURACION NETA
            Dim recargoFinanciero As Decimal
            Dim valorIvaGravado As Decimal
            recargoFinanciero = CType(TxtMoneda16.Text, Decimal)
            valorIvaGravado = CType(TxtMoneda12.Text, Decimal)
            TxtMoneda10.Text = descuento + recargoFinanciero
            descuento = descuento + recargoFinanciero
            TxtMoneda16.Text = recargoFinanciero
            TxtMoneda16.TextoSQL(TxtMoneda16.Text)
        End If

        ' Overwrites any value set inside the If, so TxtMoneda10 always ends with the final
        ' discount.
        TxtMoneda10.Text = descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        total = exenta + gravadaBruta
        TxtMoneda9.Text = total
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = exenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        ' The VAT is the rows' Iva summed at their own rates.
        iva = sentFuncion.Ajuste(iva, candecimales)
        bruto = gravadaBruta - iva

        ' Tag keeps the amount net of VAT (gravadaBruta minus iva). The Text is then replaced with
        ' the gross amount two lines down.
        TxtMoneda8.Text = bruto
        TxtMoneda8.Tag = bruto
        TxtMoneda8.TextoSQL(TxtMoneda8.Tag)

        TxtMoneda8.Text = gravadaBruta

        TxtMoneda26.Text = cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' Tag keeps the adjusted VAT, while the Text shown ends as 0 because calculo is 0.
        TxtMoneda11.Text = iva
        TxtMoneda11.Tag = iva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        calculo = 0
        TxtMoneda11.Text = calculo

        ' Since calculo is 0, the total is exenta + gravadaBruta - descuento. For example, 100 +
        ' 1100 - 70 gives 1130, rounded away from zero to TxtMoneda12's decimals.
        total = exenta + gravadaBruta + calculo - descuento
        TxtMoneda12.Text = Math.Round(total, CInt(TxtMoneda12.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda13.Text = ivaMayor
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
    End Sub
#End Region

End Class
End Namespace
