' Sets up the sale's currency, exchange rates, decimal places, default VAT and price priority from
' database lookups, and recomputes the sale totals from the detail table detVentas.
' MonedaPredeterminadaMayorista fixes the currency in TextBox6 and stores its key in TextBox6.Tag
' and codmoneda, then calls DecimalCotizacion, DecimalMoneda and MonedaCotizacion; the last two
' read TextBox6 and the date in TextBox5, so both must be set first. Several lookups bind a
' control to a fresh DataSet and clear the binding at once, using it only to copy the first row's
' value. The canDecimales value set by DecimalMoneda drives the rounding in MakeTotales, and
' MakeTotales and creaTablaDescuento both walk detVentas row by row to fill form-level fields and
' tables.
Namespace Stock
Partial Public Class VentasManual
    Inherits System.Windows.Forms.Form

#Region "Moneda Predeterminada Mayorista"
    ''' <summary>
    ''' Puts the code "DL" in TextBox6, then looks up its key (CODMONEDA) and description by
    ''' NUMMONEDA for the current company; the key goes to both TextBox6.Tag and codmoneda.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Stock.Principal.EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Stock.Principal.EmpCodigo)
            ' If the lookup returns text CLng can't convert, control jumps to the Catch, which
            ' clears the currency fields and skips the three setup calls below.
            codmoneda = CLng(TextBox6.Tag)
            ' These calls rely on TextBox6 and codmoneda being set just above.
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
#End Region
#Region "Moneda Cotización"
    ''' <summary>
    ''' Loads the buy and sell rates for the currency key in TextBox6.Tag on the date in TextBox5
    ''' and binds them to the Tag of four radio buttons. Clearing every binding first lets the
    ''' method run again, since WinForms rejects a second binding on the same property.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet
            dsCotizacion = sentFuncion.Moneda_Cotizacion(Stock.Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Compra"))

            ' Sell rates are the defaults: each pair's sell button is checked and its Tag is
            ' copied into the rate box, then TextoSQL reformats it.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA2"))
        Catch
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally
            ' The Finally runs after success and failure alike; because the Catch empties both
            ' boxes, any error also ends in this message, as does a date with no rate row.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
#End Region
#Region "Cotización Moneda Precio"
    ''' <summary>
    ''' Same rate lookup for any currency key, copying only the first sell rate into TxtMoneda24.
    ''' Adding the binding copies the value into Text, and clearing it right after leaves that value
    ''' without keeping the box tied to the DataSet. There is no Try, so database errors reach the
    ''' caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCotizacion As New DataSet
        dsCotizacion = sentFuncion.Moneda_Cotizacion(Stock.Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
#End Region
#Region "Cotizacion monedas Producto"
    ''' <summary>
    ''' Same bind-then-clear copy as CotizacionMonedaPrecio, but for the currency key in
    ''' TextBox10.Tag and into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsCotizacion As New DataSet
        dsCotizacion = sentFuncion.Moneda_Cotizacion(Stock.Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
#End Region
#Region "Decimal de la moneda"
    ''' <summary>
    ''' A DECIMALES value of 0 for the currency in TextBox6 means whole numbers; any other value
    ''' means the company-wide CANDECIMALESIMPORTE. Example: with DECIMALES 0, MakeTotales rounds
    ''' 12.345 to 12.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Stock.Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Stock.Principal.CANDECIMALESIMPORTE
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
        ' These four boxes stay at two decimals whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
#End Region
#Region "Decimal de la cotización"
    ''' <summary>
    ''' A company-level flag from DecimalPrincipal decides whether the two rate boxes show the
    ''' configured decimals or none.
    ''' </summary>
    Public Sub DecimalCotizacion()

        If sentFuncion.DecimalPrincipal(Stock.Principal.EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = Stock.Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Stock.Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
#End Region
#Region "Decimal de la cotización del producto"
    ''' <summary>
    ''' DECIMALES is looked up by the CODMONEDA key in TextBox10.Tag and used as a Boolean: nonzero
    ''' picks the configured count, with TxtMoneda18 fixed at five, and zero falls back to two for
    ''' all three boxes.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Stock.Principal.EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = Stock.Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = Stock.Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub
#End Region
#Region "Decimal precio"
    ''' <summary>
    ''' Same test for any currency key, but here a false result gives zero decimals rather than two.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Stock.Principal.EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = Stock.Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
#End Region
#Region "IVA Predeterminado"
    ''' <summary>
    ''' Binds the default VAT row's CODIVA to TextBox12, then uses that code to fetch its percentage
    ''' and coefficient into TxtMoneda22 and TxtMoneda23. Only SqlException is caught; other
    ''' exceptions propagate after the Finally runs.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim dsIva As New DataSet
            Dim dsIva2 As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            dsIva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Stock.Principal.EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", dsIva, "Table.CODIVA"))
            ' Val turns empty or non-numeric text into 0, so with no default row this lookup runs
            ' with code 0.
            dsIva2 = (sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), Stock.Principal.EmpCodigo))
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsIva2, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsIva2, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)

        Finally
            ' An empty percentage means either no default VAT row was found or the SQL call
            ' failed.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
#End Region
#Region "Orden Precio Prioridad"
    ''' <summary>
    ''' Binds the CODPRIORIDAD of the price-priority query to TextBox14.Tag. The Finally tests that
    ''' Tag against 0 even after an error has been shown.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dsOrden As New DataSet
            TextBox14.DataBindings.Clear()
            dsOrden = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Stock.Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", dsOrden, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
#End Region
#Region "Grilla del Detalle de la Venta"
    ''' <summary>
    ''' Reacts only to the Delete key, asking for a yes/no confirmation before showing the message.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If

        End If
    End Sub

    ''' <summary>
    ''' While cmdGrabar is disabled, a click on the grid only moves focus to cmdNuevo and no line is
    ''' loaded.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dgrid As DataGrid = CType(sender, DataGrid)
            ' HitTest maps the click to a grid row; column 0 of that row holds the line number
            ' that is stored in Linea and then used by CargarLinea.
            Dim pi As DataGrid.HitTestInfo = dgrid.HitTest(e.X, e.Y)
            Linea = CInt(dgDetalle.Item(pi.Row, 0))
            dgDetalle.Select(pi.Row)
            CargarLinea()
            ' A disabled TextBox9 can't take focus, so its Validated event won't fire, and the
            ' handler is called directly to run the same follow-up.
            If TextBox9.Enabled = False Then
                TextBox9_Validated(Me, Nothing)
            End If
        Catch
        Finally
            ' Any failure above, such as a click that misses a data row, is swallowed and focus
            ' still moves: to TxtMoneda29 when TextBox9 is disabled, otherwise to TextBox9.
            If TextBox9.Enabled = False Then
                TxtMoneda29.Focus()
            Else
                TextBox9.Focus()
            End If
        End Try

    End Sub
#End Region
#Region "Crear los totales"
    Private Sub MakeTotales()
        ' These two form-level totals are reset so that each call starts from zero.
        descuentogra = 0
        descuentoexe = 0
        Dim totExenta As Decimal
        Dim totGravada As Decimal
        Dim totIva As Decimal
        Dim totDesc As Decimal
        totDesc = 0
        ' TablaIva is reloaded on every call, so the IMPORTE sums built below start from the
        ' values the query returns rather than those left by an earlier call.
        dsIva2 = sentVentas.DsIva(Stock.Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim total As Decimal
        Dim totClas As Decimal
        Dim cantidad As Integer
        cantidad = detVentas.Rows.Count
        For i As Integer = 1 To cantidad
            totDesc = detVentas.Rows(i - 1).Item("Exenta")
            totExenta = totExenta + totDesc

            totDesc = detVentas.Rows(i - 1).Item("Gravada")
            totGravada = totGravada + totDesc

            totDesc = detVentas.Rows(i - 1).Item("Iva")
            totIva = totIva + totDesc

            ' Rows with Iva above 0 add their discount to descuentogra and rows with Iva 0 add it
            ' to descuentoexe; rows whose Descuentolinea is 100 are left out of both and out of
            ' total.
            If detVentas.Rows(i - 1).Item("Iva") > 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentogra = descuentogra + detVentas.Rows(i - 1).Item("Descuento")
            End If

            If detVentas.Rows(i - 1).Item("Iva") = 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(i - 1).Item("Descuento")
            End If
            If detVentas.Rows(i - 1).Item("descuentolinea") <> 100 Then
                totDesc = detVentas.Rows(i - 1).Item("Descuento")
                total = total + totDesc
            End If

            totDesc = detVentas.Rows(i - 1).Item("cantidad")
            totClas = totClas + totDesc
            Dim totalrows As Integer = TablaIva.Rows.Count
            ' Each row's Gravada is added to every TablaIva row whose PORCENTAJEIVA equals the
            ' row's Poriva. Example: rows 21%:100, 21%:50 and 10.5%:40 give IMPORTE 150 at 21 and
            ' 40 at 10.5; a rate with no match gets nothing.
            For z As Integer = 1 To totalrows
                If detVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(z - 1).Item("PORCENTAJEIVA") Then
                    Dim confteiva As Decimal = TablaIva.Rows(z - 1).Item("IMPORTE")
                    TablaIva.Rows(z - 1).Item("IMPORTE") = confteiva + detVentas.Rows(i - 1).Item("Gravada")
                End If
            Next
            totDesc = 0
        Next
        TxtMoneda7.Text = totExenta
        TxtMoneda8.Text = totGravada
        TxtMoneda26.Text = totClas
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)


        Dim porc2 As Decimal = 0
        Dim cojpor As Decimal
        Dim importe2 As Decimal
        ' At this point total is the sum of the line discounts, rounded to the currency's
        ' decimals.
        total = Math.Round(total, canDecimales)
        TxtMoneda10.Text = total
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        Dim monto As Decimal = 0
        ' TxtMoneda9 is exempt plus taxable plus discounts, before any VAT.
        monto = totExenta + totGravada + total
        TxtMoneda9.Text = monto
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        Dim variacion As Decimal
        porc2 = 0
        Dim totalrows2 As Integer = TablaIva.Rows.Count
        ' VAT is recomputed per rate from the accumulated IMPORTE. When TextBox11 is 1, IMPORTE is
        ' first divided by COHEFICIENTE. Example: IMPORTE 121, COHEFICIENTE 1.21 and 21% gives 100
        ' and then 21.00; with TextBox11 at 0 it gives 25.41. Each rate is rounded separately
        ' before summing.
        For z As Integer = 1 To totalrows2
            If TablaIva.Rows(z - 1).Item("PORCENTAJEIVA") > 0 Then
                cojpor = TablaIva.Rows(z - 1).Item("COHEFICIENTE")
                Dim porc As Decimal = TablaIva.Rows(z - 1).Item("PORCENTAJEIVA")
                importe2 = TablaIva.Rows(z - 1).Item("IMPORTE")
                If importe2 > 0 Then
                    If TextBox11.Text = 1 Then
                        importe2 = importe2 / cojpor
                    End If
                    porc2 = porc2 + (Math.Round((importe2 * porc) / 100, canDecimales))
                End If
            End If
        Next
        ' This replaces the Iva column sum taken in the first loop.
        totIva = porc2
        Dim totaliva3 As Decimal

        ' With TextBox11 at 0 the VAT is shown and later added to the grand total; otherwise 0 is
        ' shown and added, while totIva still keeps the computed VAT for the Tag and net values
        ' below.
        If TextBox11.Text = 0 Then
            totIva = Math.Round(totIva, canDecimales)
            TxtMoneda11.Text = totIva
            totaliva3 = totIva
        Else
            totIva = Math.Round(totIva, canDecimales)
            TxtMoneda11.Text = 0
            totaliva3 = 0
        End If

        TxtMoneda11.Text = totaliva3
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        ' The Tag receives the number as text with "." removed and "," turned into ".", so under a
        ' comma-decimal culture 25,41 becomes "25.41".
        Dim totprecio As String = totIva
        totprecio = totprecio.Replace(".", "")
        totprecio = totprecio.Replace(",", ".")
        TxtMoneda11.Tag = totprecio

        ' The net taxable amount is the displayed taxable total minus VAT plus the discount sum,
        ' rounded and stored as text in the same form. Example: 121 - 21 + 0 gives "100".
        Dim totalclas2 As Decimal = CDec(TxtMoneda8.Text) - totIva + total
        Dim totalclas As String = totalclas2
        totalclas = Math.Round(CDec(totalclas), canDecimales)
        totalclas = totalclas.Replace(".", "")
        totalclas = totalclas.Replace(",", ".")
        TxtMoneda8.Tag = totalclas

        ' The exempt total gets the same rounding and text conversion for TxtMoneda7.Tag.
        Dim exentas2 As Decimal = TxtMoneda7.Text
        Dim exentas As String = exentas2
        exentas = Math.Round(CDec(exentas), canDecimales)
        exentas = exentas.Replace(".", "")
        exentas = exentas.Replace(",", ".")
        TxtMoneda7.Tag = exentas

        ' The grand total adds totaliva3, which is 0 when TextBox11 is 1.
        monto = totExenta + totGravada + totaliva3
        TxtMoneda12.Text = monto
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' These boxes are reformatted only after their raw Text has been read for the Tag values
        ' above.
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub
#End Region
#Region "Crear todos la tabla de descuento"
    ''' <summary>
    ''' Rebuilds TablaDescuento with one row per distinct PorDesc value in detVentas, numbered from
    ''' 1, with Importe 0. Example: PorDesc 10, 0, 10 and 5 gives rows (1,10), (2,0) and (3,5); an
    ''' empty detail gives an empty table.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim col1 As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim col2 As New DataColumn("PORCENTAJEDESCUENTO", Type.GetType("System.String"))
        Dim col3 As New DataColumn("Importe", Type.GetType("System.String"))
        TablaDescuento.Columns.Add(col1)
        TablaDescuento.Columns.Add(col2)
        TablaDescuento.Columns.Add(col3)
        Dim registro As Boolean = False
        Dim cantidad As Integer
        cantidad = detVentas.Rows.Count
        For i As Integer = 1 To cantidad
            registro = False

            ' The scan continues after a match; registro only records that some existing row
            ' already holds this percentage.
            If TablaDescuento.Rows.Count > 0 Then
                Dim cantidad2 As Integer
                cantidad2 = TablaDescuento.Rows.Count
                For x As Integer = 1 To cantidad2
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(x - 1).Item("PORCENTAJEDESCUENTO") Then
                        registro = True
                    Else

                    End If
                Next
            End If
            If registro = False Then
                Dim dr As DataRow
                ' Lin is the 1-based position. The row is added first and then filled by index, so
                ' lineaNueva - 1 points at it.
                Dim lineaNueva As Integer = TablaDescuento.Rows.Count + 1
                dr = TablaDescuento.NewRow()
                dr.Item("Lin") = lineaNueva
                TablaDescuento.Rows.Add(dr)
                TablaDescuento.Rows(lineaNueva - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(lineaNueva - 1).Item("IMPORTE") = 0
            End If
        Next
    End Sub
#End Region
End Class
End Namespace
