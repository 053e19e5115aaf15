' Sets up the currency, exchange-rate, VAT and price-priority defaults for a manual sales form,
' and recomputes its totals from the detail lines. MonedaPredeterminadaMayorista drives the
' currency path: it resolves the currency, sets the decimal counts, then loads the rates for the
' date in TextBox5. Lookups go through sentFuncion, sentIva and sentVentas. Most values reach the
' boxes by adding a data binding and removing it again, which leaves a one-time copy. MakeTotales
' reads detVentas and rounds with canDecimales, so DecimalMoneda must have run first for its
' rounding to match the currency.
Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the fixed currency number DL to its code, kept in TextBox6.Tag and codmoneda, and
    ''' to its description. A failure in these lookups or in the calls below clears all three boxes.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
            codmoneda = TextBox6.Tag
            ' The decimal counts are set before MonedaCotizacion writes TxtMoneda1 and TxtMoneda2,
            ' and MonedaCotizacion needs the Tag set above.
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

    ''' <summary>
    ''' Loads the buy and sell rates for the currency in TextBox6.Tag on the date in TextBox5.Text.
    ''' The four radio buttons keep their Tags bound to the result, and the sell rates are copied
    ''' from them into TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim DsCotizacion As New DataSet
            DsCotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)
            ' Old bindings are dropped first, because adding a second binding to the same property
            ' of a control throws.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsCotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsCotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsCotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsCotizacion, "Table.Cotizacion2Compra"))

            ' Each sell rate is read from its radio button's Tag right after binding and copied as
            ' text. A missing rate leaves the box empty, which the check in Finally reports.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsCotizacion, "Table.MONEDA2"))
        Catch
        Finally
            ' Runs whether or not an exception was swallowed above, so a failed lookup and a date
            ' with no rates give the same message.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first sell rate of the given currency, on the TextBox5 date, into TxtMoneda24.
    ''' Adding the binding pushes the value into Text, and clearing it at once keeps that value
    ''' while detaching the box from the DataSet.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Int64)
        Dim DsCotizacion As New DataSet
        DsCotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Makes the same one-time copy as CotizacionMonedaPrecio, but for the currency held in
    ''' TextBox10.Tag and into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim DsCotizacion As New DataSet
        DsCotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Looks up DECIMALES by the currency number in TextBox6.Text. Zero means amounts without
    ''' decimals; any other value uses the company-wide count. canDecimales also sets the rounding
    ''' in MakeTotales.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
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
        ' From here on the boxes are fixed at two decimals whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2

    End Sub
    ''' <summary>
    ''' The rate boxes follow the company's main-currency setting from DecimalPrincipal, not the
    ''' currency chosen in TextBox6.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' The DECIMALES value found by the currency code in TextBox10.Tag is used as a condition. When
    ''' it holds, TxtMoneda18 gets five decimals and the other two boxes the company count;
    ''' otherwise all three get two.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub
    ''' <summary>
    ''' Works like DecimalCotizacionProducto but for TxtMoneda24, except that a currency without
    ''' decimals gets zero here rather than two.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Int64)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If

    End Sub

    ''' <summary>
    ''' Finds the default VAT by PRIORIDAD and keeps TextBox12 bound to its code. It then copies
    ''' that rate's percentage and coefficient into TxtMoneda22 and TxtMoneda23 as one-time values.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim dsIva As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODIVA"))
            ' Val returns 0 for an empty or non-numeric TextBox12, so a missing default still runs
            ' this lookup, with code 0.
            dsIva = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsIva, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binds TextBox14.Tag to the price-priority code and keeps the binding, so the Tag follows the
    ''' DataSet's current row.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet
            TextBox14.DataBindings.Clear()
            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("tag", ds, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' An unset Tag compares equal to 0 here, so an exception shown above also leads to
            ' this message.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only the Delete key is acted on, and any answer but Yes does nothing.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

        If e.KeyCode = Keys.Delete Then
            Select Case MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    Mensaje("Borrando")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Loads the clicked detail line for editing. While cmdGrabar is disabled, no line is loaded
    ''' and focus goes to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid
            dg = sender
            ' A click outside the rows gives a negative Row, so reading the cell can fail. The
            ' empty Catch swallows that, and the Finally still moves the focus.
            Dim pos As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Linea takes the clicked row's first-column value before CargarLinea runs.
            Linea = dgDetalle(pos.Row, 0)
            dgDetalle.Select(pos.Row)
            CargarLinea()
            ' A disabled TextBox9 cannot take focus and so never raises Validated, which is why
            ' the handler is called directly.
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
    ''' Rebuilds all totals from detVentas. The VAT table is fetched anew on each call, so the
    ''' IMPORTE amounts added below start from what DsIva returns, not from an earlier run.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0
        dsIva2 = sentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")

        Dim exenta, gravada, iva As Decimal
        Dim temporal As Decimal
        exenta = 0
        gravada = 0
        iva = 0
        Dim baseiva As Decimal
        Dim porciva As Decimal
        Dim Totaliva As Decimal
        Dim descuento As Decimal
        Dim i, n As Integer
        temporal = 0
        baseiva = 0
        porciva = 0
        Totaliva = 0
        Dim totaldescuentolinea As Decimal
        totaldescuentolinea = 0
        Dim totalcantidad As Decimal
        totalcantidad = 0
        descuento = 0
        For i = 1 To detVentas.Rows.Count
            temporal = detVentas.Rows(i - 1)("Exenta")
            exenta = exenta + temporal
            temporal = detVentas.Rows(i - 1)("Gravada")
            gravada = gravada + temporal
            temporal = detVentas.Rows(i - 1)("Iva")
            iva = iva + temporal
            ' Rows whose Descuentolinea is 100 are left out of every discount sum. The other rows
            ' are split by whether they carry VAT (Iva above 0) or not.
            If detVentas.Rows(i - 1)("Iva") > 0 And detVentas.Rows(i - 1)("Descuentolinea") <> 100 Then
                descuentogra += detVentas.Rows(i - 1)("Descuento")
            End If
            If detVentas.Rows(i - 1)("Iva") = 0 And detVentas.Rows(i - 1)("Descuentolinea") <> 100 Then
                descuentoexe += detVentas.Rows(i - 1)("Descuento")
            End If
            If detVentas.Rows(i - 1)("descuentolinea") <> 100 Then
                temporal = detVentas.Rows(i - 1)("Descuento")
                descuento = descuento + temporal
            End If
            temporal = detVentas.Rows(i - 1)("cantidad")
            totalcantidad = totalcantidad + temporal
            ' Each row's Gravada is added to the IMPORTE of every VAT rate whose percentage equals
            ' the row's Poriva, which gives the taxable base per rate.
            For n = 1 To TablaIva.Rows.Count
                If detVentas.Rows(i - 1)("Poriva") = TablaIva.Rows(n - 1)("PORCENTAJEIVA") Then
                    temporal = TablaIva.Rows(n - 1)("IMPORTE")
                    TablaIva.Rows(n - 1)("IMPORTE") = temporal + detVentas.Rows(i - 1)("Gravada")
                End If
            Next
            temporal = 0
        Next

        TxtMoneda7.Text = exenta
        TxtMoneda8.Text = gravada
        TxtMoneda26.Text = totalcantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        'Total Descuento en %
        Dim desc As Decimal
        desc = 0
        'descuento = Descuentos Globales

        descuento = Math.Round(descuento, canDecimales)
        ' descuento is rounded to the currency's decimals before display and is reused, already
        ' rounded, in the totals below.
        TxtMoneda10.Text = descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        temporal = 0
        temporal = exenta + gravada + descuento
        TxtMoneda9.Text = temporal
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        'Calculo del iva en la columna IVA Tablas
        iva = 0
        ' VAT is computed and rounded per rate before summing. When TextBox11 is 1, the base is
        ' taken as tax-included and divided by COHEFICIENTE: IMPORTE 121 with coefficient 1.21 at
        ' 21% gives 100, then 21. When it is 0, IMPORTE 100 at 21% gives 21 directly.
        For n = 1 To TablaIva.Rows.Count
            If TablaIva.Rows(n - 1)("PORCENTAJEIVA") > 0 Then
                Dim cohe, pori, TotalIva2 As Decimal
                cohe = TablaIva.Rows(n - 1)("COHEFICIENTE")
                pori = TablaIva.Rows(n - 1)("PORCENTAJEIVA")
                TotalIva2 = TablaIva.Rows(n - 1)("IMPORTE")

                If TotalIva2 > 0 Then
                    If TextBox11.Text = 1 Then
                        TotalIva2 = TotalIva2 / cohe
                    End If

                    iva = iva + Math.Round((((TotalIva2 * pori) / 100)), canDecimales)
                End If
            End If
        Next
        Totaliva = iva
        Dim ivaventa As Decimal
        ' VAT is shown and added to the total only when TextBox11 is 0. With 1 it stays inside the
        ' gravada amount and TxtMoneda11 shows 0, while Totaliva keeps the computed value for the
        ' net figures below.
        If TextBox11.Text = 0 Then
            Totaliva = Math.Round(Totaliva, canDecimales)
            TxtMoneda11.Text = Totaliva
            ivaventa = Totaliva
        Else
            Totaliva = Math.Round(Totaliva, canDecimales)
            TxtMoneda11.Text = 0
            ivaventa = 0
        End If
        TxtMoneda11.Text = ivaventa
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Dim ResTotaliva As String
        ' The Tag holds a dot-decimal string: dots are removed and the comma turned into a dot, so
        ' under a comma-decimal culture 1234,56 becomes 1234.56.
        ResTotaliva = Totaliva
        ResTotaliva = ResTotaliva.Replace(".", "")
        ResTotaliva = ResTotaliva.Replace(",", ".")
        TxtMoneda11.Tag = ResTotaliva
        Dim restotal As Decimal
        ' Gives the net taxable amount: gravada minus the computed VAT plus descuento. For
        ' example, gravada 121, VAT 21 and descuento 0 give 100, stored in TxtMoneda8.Tag with the
        ' same dot-decimal conversion.
        restotal = CDec(TxtMoneda8.Text) - Totaliva + descuento
        Dim ResTotalGravada As String
        ResTotalGravada = restotal
        ResTotalGravada = Math.Round(CDec(ResTotalGravada), canDecimales)
        ResTotalGravada = ResTotalGravada.Replace(".", "")
        ResTotalGravada = ResTotalGravada.Replace(",", ".")
        TxtMoneda8.Tag = ResTotalGravada
        ' The exempt total gets the same rounding and conversion into TxtMoneda7.Tag.
        Dim totalexe As Decimal
        totalexe = TxtMoneda7.Text
        Dim ResTotalExenta As String
        ResTotalExenta = totalexe
        ResTotalExenta = Math.Round(CDec(ResTotalExenta), canDecimales)
        ResTotalExenta = ResTotalExenta.Replace(".", "")
        ResTotalExenta = ResTotalExenta.Replace(",", ".")
        TxtMoneda7.Tag = ResTotalExenta

        temporal = 0
        ' Grand total: with TextBox11 at 0, exenta 10, gravada 100 and VAT 21 give 131. At 1,
        ' ivaventa is 0 and a gravada of 121 already holds the tax, so the total is also 131.
        temporal = exenta + gravada + ivaventa
        TxtMoneda12.Text = temporal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        'Actualiza Total Neto Simple
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds TablaDescuento from scratch with one row per distinct PorDesc value in detVentas,
    ''' in first-seen order, numbered from 1 in Lin, with IMPORTE set to 0. For example, PorDesc
    ''' values 10, 10, 5 give rows (1, 10, 0) and (2, 5, 0), and an empty detVentas gives an empty
    ''' table.
    ''' </summary>
    Private Sub creaTablaDescuento()

        TablaDescuento = New DataTable("TablaDescuento")

        Dim Lin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim porcentaje As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))
        Dim importe As DataColumn = New DataColumn("Importe", GetType(System.String))

        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(porcentaje)
        TablaDescuento.Columns.Add(importe)

        Dim r1 As Boolean

        Dim i, n As Integer

        r1 = False

        For i = 1 To detVentas.Rows.Count
            r1 = False
            If TablaDescuento.Rows.Count > 0 Then
                For n = 1 To TablaDescuento.Rows.Count
                    ' The scan does not stop at a match; r1 simply stays True for the rest of the
                    ' pass.
                    If detVentas.Rows(i - 1)("PorDesc") = TablaDescuento.Rows(n - 1)("PORCENTAJEDESCUENTO") Then
                        r1 = True
                    End If
                Next
            End If
            If r1 = False Then

                Dim fila As DataRow
                Dim h As Integer
                ' h is the 1-based number of the new row, so h - 1 is its index once the row is
                ' added.
                h = TablaDescuento.Rows.Count + 1
                fila = TablaDescuento.NewRow
                fila("Lin") = h
                TablaDescuento.Rows.Add(fila)

                TablaDescuento.Rows(h - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1)("PorDesc")

                ' The column was created as Importe; DataTable column lookup ignores case when
                ' only one column matches.
                TablaDescuento.Rows(h - 1)("IMPORTE") = 0

            End If
        Next
    End Sub

End Class
End Namespace
