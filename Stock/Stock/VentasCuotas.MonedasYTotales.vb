' Form code for the installment sale screen that picks the default currency and VAT, loads
' exchange rates into the currency boxes, sets how many decimals each amount box shows, and totals
' the detVentas detail table. The currency routines set TextBox6 (number in Text, code in Tag) and
' codmoneda, then call DecimalCotizacion, DecimalMoneda and MonedaCotizacion in that order; the
' rates are looked up for the date typed in TextBox5. DecimalMoneda leaves canDecimales set, and
' MakeTotales rounds every total with it. MakeTotales adds each line's Gravada to TablaIva by
' rate, then writes the totals to TxtMoneda7 to TxtMoneda12, with dot-decimal strings in some
' Tags.
Namespace Stock
Partial Public Class VentasCuotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the default currency through bindings, then reads TextBox6.Tag straight away, relying
    ''' on the new binding having already pushed the first row's value into the control.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            ' The returned DataSet's first table is named "Table", which is what the "Table.X"
            ' binding paths below refer to.
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' CONSULTA OBTIENE LA DESCRIPCION DE LA MONEDA
            TextBox6.DataBindings.Clear()
            ' Each property can hold only one binding, so the old ones are cleared first;
            ' otherwise a second call would throw when adding.
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag
            ' Decimals for the rate boxes are set before MonedaCotizacion writes the rates into
            ' them.
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch ex As Exception
            ' Any failure leaves the currency blank with code 0; codmoneda keeps whatever it held
            ' before.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same setup as the default-currency routine, but for the fixed currency number "DL", whose
    ''' code and description are looked up by that number.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            ' CONSULTA OBTIENE LA DESCRIPCION DE LA MONEDA
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rates for the currency in TextBox6.Tag on the date in TextBox5 are bound to the Tags of the
    ''' four rate radio buttons, and both sale rates are then copied into TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            ' DATA BINDING DE COTIZACIONES DE LA MONEDA

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()

            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' The Tag bindings keep the buying and selling rates at hand, so other code can switch
            ' between them without a new query.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))

            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))

            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            Me.TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            Me.TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
        Catch ex As Exception

        Finally
            ' Finally runs even after a swallowed exception, so a missing rate for the date, or a
            ' failed query, always ends in this warning.
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " + TextBox5.Text + " , por favor ingrese una")

        End Try
    End Sub

    ''' <summary>
    ''' Binding and then clearing at once copies the first row's Cotizacion1Venta into TxtMoneda24
    ''' as plain text without leaving the box tied to the DataSet. With no Try, query errors reach
    ''' the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim ds As New DataSet
        ' OBTENGO LAS COTIZACIONES DE LA MONEDA ACTUAL
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        ' DATA BINDING DE COTIZACIONES DE LA MONEDA
        Me.TxtMoneda24.DataBindings.Clear()

        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        Me.TxtMoneda24.DataBindings.Clear()

        TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)

    End Sub

    ''' <summary>
    ''' Same bind-then-clear copy as CotizacionMonedaPrecio, but for the product's currency code
    ''' held in TextBox10.Tag, writing into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet

        ' OBTENGO LAS COTIZACIONES DE LA MONEDA DEL PRODUCTO
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        ' DATA BINDING DE COTIZACIONES DE LA MONEDA
        Me.TxtMoneda15.DataBindings.Clear()

        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        Me.TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' The currency is looked up by its number in TextBox6.Text, untrimmed. A DECIMALES of 0 makes
    ''' canDecimales 0, so the amount boxes show whole numbers and MakeTotales rounds to 0 places;
    ''' any other value uses CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        ' conjunto de datos Moneda
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = canDecimales

        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        ' These boxes always show 2 decimals, whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
    ''' <summary>
    ''' The rate boxes follow a company-wide setting from DecimalPrincipal, not the selected
    ''' currency.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then

            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE


        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0

        End If
    End Sub
    ''' <summary>
    ''' Uses the product currency's code from TextBox10.Tag. When DECIMALES is not True, all three
    ''' boxes fall back to 2 decimals; when it is True, TxtMoneda18 shows 5.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub
    ''' <summary>
    ''' Sets decimals for TxtMoneda24, the box CotizacionMonedaPrecio fills, from the currency code
    ''' passed in: CANDECIMALESIMPORTE or 0.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Puts the default VAT code in TextBox12, then copies that VAT's percentage and coefficient
    ''' into TxtMoneda22 and TxtMoneda23 with the bind-then-clear pattern.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim ds2 As New DataSet
            ' carga el iva predeterminado y el porcentaje
            TextBox12.DataBindings.Clear()

            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))

            ' Val returns 0 for an empty or non-numeric code, so a missing default VAT still runs
            ' a lookup with code 0.
            ds2 = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)

            Me.TxtMoneda22.DataBindings.Add(New Binding("Text", ds2, "Table.PORCENTAJEIVA"))

            Me.TxtMoneda23.DataBindings.Add(New Binding("Text", ds2, "Table.COHEFICIENTE"))

            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            If Me.TxtMoneda22.Text = "" Then Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            ' dataset que obtiene la priodisad de los precios cargados en el producto
            Dim ds As New DataSet
            TextBox14.DataBindings.Clear()
            ' The priority code is kept in TextBox14.Tag, and the Finally check reads it from
            ' there.
            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' GUARDA EL CODIGO DE LA PRIORIDAD EN LA VARIABLE PARA USARLO MAS ADELANTE
            TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD"))
            ' si no existe prioridades mensaje de advertencia.
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            ' With no rows bound, Tag stays Nothing, which VB compares as equal to 0, so the
            ' warning also appears when no priority exists.
            If TextBox14.Tag = 0 Then Mensaje("No existe orden en Precio Prioridad, por favor verifique")
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", vbYesNo) = vbYes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' While saving is disabled, clicks on the grid only move focus to cmdNuevo.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Dim dg As DataGrid
        Dim hti As DataGrid.HitTestInfo

        Try
            dg = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)
            ' A click outside a data row gives hit-test row -1, so this read throws; the empty
            ' Catch ignores it and Finally still moves focus.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
            ' A disabled TextBox9 cannot take focus and raise Validated by itself, so its handler
            ' is called directly after loading the line.
            If TextBox9.Enabled = False Then
                TextBox9_Validated(Me, Nothing)
            End If
        Catch

        Finally

            If TextBox9.Enabled = False Then
                TxtMoneda29.Focus()
            Else
                TextBox9.Focus()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes every total from detVentas. TablaIva is reloaded on each call, so the per-rate
    ''' IMPORTE sums start from fresh values, not from the last run.
    ''' </summary>
    Private Sub MakeTotales()
        ' Modifica el total de la tabla Detalle
        Dim fila As Int32
        Dim importeExenta As Decimal
        Dim importeGravada As Decimal
        descuentogra = 0
        descuentoexe = 0
        importeExenta = 0
        importeGravada = 0
        ' dataset que obtine los iva
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim importeIva As Decimal, var As Decimal
        Dim totaliva As Decimal
        Dim ivaFactura As Decimal
        Dim totalexenta As Decimal
        Dim totgravada As Decimal
        Dim desc, totdescuento, totalneto, totalfactura, canArticulo As Decimal
        Dim j As Integer
        Dim j2 As Integer
        Dim valordes As String, valorimp As String, valorfac As String
        For fila = 1 To detVentas.Rows.Count
            var = detVentas.Rows(fila - 1)("Exenta")
            totalexenta = totalexenta + var
            var = detVentas.Rows(fila - 1)("Gravada")
            totgravada = totgravada + var
            var = detVentas.Rows(fila - 1)("Iva")
            totaliva = totaliva + var
            ' Lines with a 100 percent line discount add nothing to any discount total. The others
            ' add to descuentogra if the line has VAT, or to descuentoexe if it has none.
            If detVentas.Rows(fila - 1)("Iva") > 0 And detVentas.Rows(fila - 1)("Descuentolinea") <> 100 Then
                descuentogra = descuentogra + detVentas.Rows(fila - 1)("Descuento")
            End If
            If detVentas.Rows(fila - 1)("Iva") = 0 And detVentas.Rows(fila - 1)("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(fila - 1)("Descuento")
            End If
            If detVentas.Rows(fila - 1)("descuentolinea") <> 100 Then
                var = detVentas.Rows(fila - 1)("Descuento")
                totdescuento = totdescuento + var
            End If


            var = detVentas.Rows(fila - 1)("cantidad")
            canArticulo = canArticulo + var
            j = 0

            j2 = TablaIva.Rows.Count
            While j < j2

                ' Each line's Gravada is added to every TablaIva row whose PORCENTAJEIVA equals
                ' the line's Poriva.
                If detVentas.Rows(fila - 1)("Poriva") = TablaIva.Rows(j)("PORCENTAJEIVA") Then
                    var = TablaIva.Rows(j)("IMPORTE")
                    TablaIva.Rows(j)("IMPORTE") = var + detVentas.Rows(fila - 1)("Gravada")
                End If
                j = j + 1
            End While
            var = 0
        Next fila

        TxtMoneda7.Text = totalexenta
        TxtMoneda8.Text = totgravada
        TxtMoneda26.Text = canArticulo
        'variable de cantidades de articulos
        TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)
        ' totaliza el iva
        totalneto = 0
        totdescuento = Math.Round(totdescuento, canDecimales)
        TxtMoneda10.Text = totdescuento
        TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        var = 0
        ' TxtMoneda9 shows exempt + taxed + discount. The invoice total in TxtMoneda12 is worked
        ' out again further down, with VAT in place of the discount.
        totalfactura = totalexenta + totgravada + totdescuento
        TxtMoneda9.Text = totalfactura
        TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        'toda el iva
        importeIva = 0
        j2 = TablaIva.Rows.Count

        Dim CoheAux As Decimal
        Dim Coheaux2 As Decimal
        Dim Iva As Decimal
        j = 1

        ' VAT is rounded per rate and then summed. Example with IMPORTE 121, COHEFICIENTE 1.21 and
        ' 21 percent: if TextBox11 is 1, 121 / 1.21 = 100 and the VAT is 21; if it is 0, the VAT
        ' is 121 * 21 / 100 = 25.41.
        While j <= j2
            If TablaIva.Rows(j - 1)("PORCENTAJEIVA") > 0 Then
                CoheAux = TablaIva.Rows(j - 1)("COHEFICIENTE")
                Coheaux2 = TablaIva.Rows(j - 1)("PORCENTAJEIVA")
                Iva = TablaIva.Rows(j - 1)("IMPORTE")


                If Iva > 0 Then

                    If TextBox11.Text = 1 Then
                        Iva = Iva / CoheAux
                    End If
                    importeIva = importeIva + Math.Round(((Iva * Coheaux2) / 100), canDecimales)
                End If

            End If

            j = j + 1
        End While

        ' The per-rate result replaces the sum of the lines' own Iva column.
        totaliva = importeIva

        ' If TextBox11 is not 0, the shown and invoiced VAT is 0, but totaliva still feeds the Tag
        ' and the net amount below.
        If TextBox11.Text = 0 Then
            totaliva = Math.Round(totaliva, canDecimales)
            TxtMoneda11.Text = totaliva
            ivaFactura = totaliva
        Else
            totaliva = Math.Round(totaliva, canDecimales)
            TxtMoneda11.Text = 0
            ivaFactura = 0
        End If
        TxtMoneda11.Text = ivaFactura

        TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        ' Turns the culture-formatted number into a dot-decimal string by dropping dots and
        ' turning the comma into a dot, e.g. "1234,56" becomes "1234.56". This assumes a culture
        ' that writes a comma as the decimal separator.
        valorimp = totaliva
        valorimp = valorimp.Replace(".", "")
        valorimp = valorimp.Replace(",", ".")
        TxtMoneda11.Tag = valorimp
        ' Net taxed amount = taxed total - VAT + discount, read back from TxtMoneda8 before its
        ' TextoSQL call. Example: 121 - 21 + 0 = 100, stored in TxtMoneda8.Tag as a dot-decimal
        ' string.
        totalneto = CDec(TxtMoneda8.Text) - totaliva + totdescuento
        valordes = totalneto
        valordes = Math.Round(CDec(valordes), canDecimales)

        valordes = valordes.Replace(".", "")
        valordes = valordes.Replace(",", ".")
        TxtMoneda8.Tag = valordes

        ' The exempt total goes through the same rounding and dot-decimal conversion into
        ' TxtMoneda7.Tag.
        desc = TxtMoneda7.Text
        valorfac = desc
        valorfac = Math.Round(CDec(valorfac), canDecimales)
        valorfac = valorfac.Replace(".", "")
        valorfac = valorfac.Replace(",", ".")
        TxtMoneda7.Tag = valorfac

        ' Invoice total = exempt + taxed + invoiced VAT, so when TextBox11 is not 0 no VAT is
        ' added.
        totalfactura = totalexenta + totgravada + ivaFactura
        TxtMoneda12.Text = totalfactura
        TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)

    End Sub

    ''' <summary>
    ''' Builds a fresh TablaDescuento with one row per distinct PorDesc in detVentas, numbered from
    ''' 1 in order of first appearance, each with Importe 0. Example: percentages 10, 0, 10, 5 give
    ''' rows 10, 0 and 5 with Lin 1, 2 and 3.
    ''' </summary>
    Private Sub creaTablaDescuento()
        ' solo sirve para saber cuantos porcentajes de descuento hay en el detalle, existen
        TablaDescuento = New DataTable("TablaDescuento")
        Dim col2 As New DataColumn("Lin", GetType(System.Int64))
        Dim col3 As New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))
        Dim col4 As New DataColumn("Importe", GetType(System.String))
        TablaDescuento.Columns.Add(col2)
        TablaDescuento.Columns.Add(col3)
        TablaDescuento.Columns.Add(col4)
        ' linea de datos ********************************************
        Dim i, j, i2 As Int32
        Dim Encuentro As Boolean = False
        For i = 1 To detVentas.Rows.Count
            Encuentro = False
            If TablaDescuento.Rows.Count > 0 Then
                For j = 1 To TablaDescuento.Rows.Count
                    ' The scan goes on after a match, but the flag only decides whether to add a
                    ' row, so repeats still add nothing.
                    If detVentas.Rows(i - 1)("PorDesc") = TablaDescuento.Rows(j - 1)("PORCENTAJEDESCUENTO") Then
                        Encuentro = True

                    End If
                Next
            End If
            If Encuentro <> True Then
                Dim Fila As DataRow
                i2 = TablaDescuento.Rows.Count + 1
                Fila = TablaDescuento.NewRow
                Fila("Lin") = i2
                ' The row is added first and then filled by its index, i2 - 1, which is the last
                ' position.
                TablaDescuento.Rows.Add(Fila)
                TablaDescuento.Rows(i2 - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1)("PorDesc")
                TablaDescuento.Rows(i2 - 1)("IMPORTE") = 0
            End If
        Next

    End Sub

End Class
End Namespace
