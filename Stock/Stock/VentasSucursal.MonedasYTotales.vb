' Loads and formats the sale form's currency, exchange rate, VAT and price-priority defaults, and
' recalculates the invoice totals from the detail table. The currency loaders share one fixed
' order: they set TextBox6 and codmoneda, then call DecimalCotizacion, DecimalMoneda and
' MonedaCotizacion. That order gives the rate and amount boxes their decimal places before values
' are written into them. Lookups run through sentFuncion, sentVentas and sentIva and read the
' first row of each result's "Table" through data bindings. MakeTotales and creaTablaDescuento
' walk detVentas row by row, filling the total boxes, their SQL-ready Tags and the shared TablaIva
' and TablaDescuento tables.
Imports Funcion
Imports TxtMoneda
Imports SentVentas
Imports SentIva

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the currency with the best PRIORIDAD for this company and shows its number,
    ''' description and code. Any failure leaves the currency blank with Tag 0.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim PredetDS As New DataSet
            PredetDS = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are cleared first because a second binding on the same property would
            ' throw.
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", PredetDS, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", PredetDS, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", PredetDS, "Table.CODMONEDA"))
            ' codmoneda comes from the Tag just bound, so it must be read after the bindings are
            ' added.
            codmoneda = CLng(TextBox6.Tag)
            ' DecimalCotizacion runs before MonedaCotizacion so TxtMoneda1 and TxtMoneda2 are
            ' formatted with the right number of decimals when the rates are written.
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
    ''' Forces the currency numbered "DL" and looks up its code and description by that number. It
    ''' then runs the same formatting and rate steps as MonedaPredeterminadaDetalle.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            codmoneda = CLng(TextBox6.Tag)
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
    ''' Fetches the rates for the currency in TextBox6.Tag on the date in TextBox5. The first and
    ''' second buy and sell rates are stored in the radio buttons' Tags. The sell rates are copied
    ''' into TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim cotizDs As New DataSet
            cotizDs = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()

            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()

            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' The Tag bindings hold all four rates, so the shown values can later be switched
            ' between buy and sell without a new query.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", cotizDs, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", cotizDs, "Table.Cotizacion1Compra"))

            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", cotizDs, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", cotizDs, "Table.Cotizacion2Compra"))

            ' The sell options are checked before their Tags are copied, so the selection shown
            ' matches the rate in each box.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", cotizDs, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", cotizDs, "Table.MONEDA2"))
        Catch
        Finally
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes the first sell rate of the given currency on the form date into TxtMoneda24. The
    ''' binding is used only to pull the value from the first row. It is removed at once, so the box
    ''' keeps a plain value that later edits do not write back.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same pattern as CotizacionMonedaPrecio, but for the currency code held in TextBox10.Tag,
    ''' writing into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Reads the DECIMALES setting of the currency numbered in TextBox6. If it is zero, the amount
    ''' boxes get no decimals; otherwise they get CANDECIMALESIMPORTE. canDecimales is also the
    ''' rounding precision used by MakeTotales.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE ''11/09/2012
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
        ' These boxes keep two decimals whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
    ''' <summary>
    ''' Uses a company-wide setting, not the selected currency, to choose between
    ''' CANDECIMALESIMPORTE and zero decimals for the two rate boxes.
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
    ''' Looks up the DECIMALES setting by currency code from TextBox10.Tag. When it is set,
    ''' TxtMoneda18 gets five decimals; otherwise all three boxes fall back to two.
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
    ''' Same lookup for an explicit currency code, formatting only TxtMoneda24.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Finds the default VAT code by priority and loads its percentage and coefficient into
    ''' TxtMoneda22 and TxtMoneda23. Only SQL errors are caught and shown. Any other exception still
    ''' runs the Finally check and then propagates.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim PredetDS As New DataSet
            Dim IvaDs As New DataSet
            Dim porcentaje As Long

            TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()

            PredetDS = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", PredetDS, "Table.CODIVA"))

            ' Val turns an empty or non-numeric code into 0 instead of throwing.
            IvaDs = sentIva.DsRecorrerDescripcionVenta(Val(Me.TextBox12.Text), EmpCodigo)

            Me.TxtMoneda22.DataBindings.Add(New Binding("Text", IvaDs, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New Binding("Text", IvaDs, "Table.COHEFICIENTE"))

            ' Clearing right after binding keeps the loaded percentage and coefficient as plain
            ' values before TextoSQL formats them.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            If Me.TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Binds the code of the first price-priority row returned for the company into TextBox14.Tag.
    ''' The Finally check warns when no code was loaded.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet

            Me.TextBox14.DataBindings.Clear()

            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)

            Me.TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Delete asks for confirmation, and on Yes only shows a message. No row is removed in this
    ''' handler.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    ''' <summary>
    ''' While cmdGrabar is disabled, clicks on the grid just send focus to cmdNuevo. Otherwise the
    ''' clicked row's first column becomes Linea, and CargarLinea loads that line.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
        Else
            Try
                Dim myGrid As DataGrid = DirectCast(sender, DataGrid)
                ' A click outside any row gives a row index that makes the Item read fail. The
                ' empty Catch ignores that, and the Finally still moves focus.
                Dim myHitTest As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
                Me.Linea = dgDetalle.Item(myHitTest.Row, 0)
                dgDetalle.Select(myHitTest.Row)
                CargarLinea()
                ' When TextBox9 cannot be edited, its Validated logic is run directly so the
                ' loaded line is processed anyway.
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
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every total from detVentas. It adds exempt and taxed amounts, discounts and
    ''' quantities. It fills TablaIva with the taxed base per VAT rate, computes VAT per rate, and
    ''' writes display text plus Tag strings for the exempt, taxed and VAT boxes.
    ''' </summary>
    Private Sub MakeTotales()
        Dim hn As Integer
        Dim ht As Integer
        Dim suma As Decimal
        Dim sumaExe As Decimal
        Dim sumaGra As Decimal
        Dim sumaIva As Decimal
        descuentogra = 0
        descuentoexe = 0
        Dim sumaTot As Decimal = 0
        Dim sumaTotCantidad As Decimal = 0
        ' TablaIva is reloaded on each call, so the per-rate IMPORTE sums start from the query's
        ' values instead of a previous call's sums.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim f As Decimal
        Dim i As Integer
        Dim cotizacion As Decimal
        Dim iva As Decimal
        Dim Total As Decimal
        Dim exeVal As Decimal
        Dim graVal As Decimal
        Dim sumaIvaFor10 As Decimal
        Dim sumaIvaFor5 As Decimal
        hn = detVentas.Rows.Count
        Dim hr As Integer
        Dim d As Integer
        Dim auxiliar As Decimal
        For d = 1 To hn
            auxiliar = detVentas.Rows(d - 1).Item("Exenta")
            suma += auxiliar
            auxiliar = detVentas.Rows(d - 1).Item("Gravada")
            sumaGra += auxiliar
            auxiliar = detVentas.Rows(d - 1).Item("Iva")
            sumaIva += auxiliar
            ' Rows whose Descuentolinea is 100 are left out of every discount sum. The others go
            ' to descuentogra or descuentoexe depending on whether the row carries VAT.
            If detVentas.Rows(d - 1).Item("Iva") > 0 And detVentas.Rows(d - 1).Item("Descuentolinea") <> 100 Then
                descuentogra += detVentas.Rows(d - 1).Item("Descuento")
            End If

            If detVentas.Rows(d - 1).Item("Iva") = 0 And detVentas.Rows(d - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe += detVentas.Rows(d - 1).Item("Descuento")
            End If

            If detVentas.Rows(d - 1).Item("descuentolinea") <> 100 Then
                auxiliar = detVentas.Rows(d - 1).Item("Descuento")
                sumaTot += auxiliar
            End If
            auxiliar = detVentas.Rows(d - 1).Item("cantidad")
            sumaTotCantidad += auxiliar
            hr = TablaIva.Rows.Count
            i = 1
            ' Adds the row's Gravada to every TablaIva row whose PORCENTAJEIVA equals the line's
            ' Poriva. A rate not in TablaIva adds to no bucket.
            While i <= hr
                If detVentas.Rows(d - 1).Item("Poriva") = TablaIva.Rows(i - 1).Item("PORCENTAJEIVA") Then
                    auxiliar = TablaIva.Rows(i - 1).Item("IMPORTE")
                    TablaIva.Rows(i - 1).Item("IMPORTE") = auxiliar + detVentas.Rows(d - 1).Item("Gravada")
                End If
                i += 1
            End While
            auxiliar = 0
        Next d
        TxtMoneda7.Text = suma
        TxtMoneda8.Text = sumaGra
        TxtMoneda26.Text = sumaTotCantidad
        Me.TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        iva = 0
        sumaTot = Math.Round(sumaTot, canDecimales)
        TxtMoneda10.Text = sumaTot
        Me.TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        auxiliar = 0

        ' The subtotal adds the exempt sum, the taxed sum and the summed discount column.
        auxiliar = suma + sumaGra + sumaTot
        TxtMoneda9.Text = auxiliar
        Me.TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        iva = 0
        ht = TablaIva.Rows.Count
        Dim j As Integer
        j = 1
        ' For each rate above zero with a positive base: if TextBox11 is 1, the base is first
        ' divided by COHEFICIENTE. Each rate's VAT is then rounded separately. Example: base 1000
        ' at 10% with TextBox11 at 0 gives 100. A base of 1100 with a coefficient of 11 and
        ' TextBox11 at 1 gives 100 / 100 × 10 = 10.
        While j <= ht
            If TablaIva.Rows(j - 1).Item("PORCENTAJEIVA") > 0 Then
                exeVal = TablaIva.Rows(j - 1).Item("COHEFICIENTE")
                graVal = TablaIva.Rows(j - 1).Item("PORCENTAJEIVA")
                sumaIvaFor10 = TablaIva.Rows(j - 1).Item("IMPORTE")
                If sumaIvaFor10 > 0 Then
                    If TextBox11.Text = 1 Then
                        sumaIvaFor10 = sumaIvaFor10 / exeVal
                    End If
                    iva += Math.Round((sumaIvaFor10 * graVal) / 100, canDecimales)
                End If
            End If
            j += 1
        End While
        Total = iva
        ' The branch outcome that carries forward is sumaIvaFor10, which is added into the grand
        ' total only when TextBox11 is 0. TxtMoneda11.Text is set again from rts below in both
        ' cases.
        If TextBox11.Text = 0 Then
            Total = Math.Round(Total, canDecimales)
            TxtMoneda11.Text = Total
            sumaIvaFor10 = Total

        Else
            Total = Math.Round(Total, canDecimales)
            TxtMoneda11.Text = 0
            sumaIvaFor10 = 0
        End If

        ' Turns the decimal into an SQL-style string for the Tag. With a culture that writes
        ' "1234,5", dots are removed and the comma becomes a dot, giving "1234.5".
        Dim rts As String
        rts = Total
        rts = rts.Replace(".", "")
        rts = rts.Replace(",", ".")
        TxtMoneda11.Tag = rts
        TxtMoneda11.Text = rts
        Me.TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        ' The taxed Tag is the taxed sum minus the computed VAT plus the discounts, rounded to
        ' canDecimales. Example: 1100 − 100 + 0 gives 1000.
        f = (CDec(TxtMoneda8.Text) - Total) + sumaTot
        Dim rts2 As String
        rts2 = f
        rts2 = Math.Round(CDec(rts2), canDecimales)
        rts2 = rts2.Replace(".", "")
        rts2 = rts2.Replace(",", ".")
        TxtMoneda8.Tag = rts2

        cotizacion = TxtMoneda7.Text
        Dim rts3 As String
        rts3 = cotizacion
        rts3 = Math.Round(CDec(rts3), canDecimales)
        rts3 = rts3.Replace(".", "")
        rts3 = rts3.Replace(",", ".")
        TxtMoneda7.Tag = rts3

        ' Grand total is exempt plus taxed plus the VAT counted in the branch above. Example: 0 +
        ' 1000 + 100 = 1100 when TextBox11 is 0.
        auxiliar = suma + sumaGra + sumaIvaFor10
        TxtMoneda12.Text = auxiliar
        Me.TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        Me.TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        Me.TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub
    ''' <summary>
    ''' Rebuilds TablaDescuento from scratch with one row per distinct PorDesc value in detVentas,
    ''' in first-seen order, numbered from 1, each with Importe 0. Example: discounts 5, 10, 5 give
    ''' rows (1, "5", 0) and (2, "10", 0).
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim dc1 = New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim dc2 = New DataColumn("PORCENTAJEDESCUENTO", Type.GetType("System.String"))
        Dim dc3 = New DataColumn("Importe", Type.GetType("System.String"))

        TablaDescuento.Columns.Add(dc1)
        TablaDescuento.Columns.Add(dc2)
        TablaDescuento.Columns.Add(dc3)
        Dim hn As Integer
        Dim ht As Integer
        Dim j As Integer
        Dim i As Integer
        Dim bandera As Boolean = False

        '02/09/2011
        hn = detVentas.Rows.Count
        For j = 1 To hn
            bandera = False
            If TablaDescuento.Rows.Count > 0 Then
                ht = TablaDescuento.Rows.Count
                For i = 1 To ht
                    ' PorDesc is compared with the string column, so a value matches only if it
                    ' equals an existing entry after VB's comparison conversion.
                    If detVentas.Rows(j - 1).Item("PorDesc") = TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") Then
                        bandera = True
                    End If
                Next i
            End If
            If bandera = False Then
                Dim Nrow As DataRow
                Dim ilNivel As Integer
                ' The new row's position is the current count plus one, which keeps Lin equal to
                ' its index plus one.
                ilNivel = TablaDescuento.Rows.Count + 1
                Nrow = TablaDescuento.NewRow
                Nrow("Lin") = ilNivel
                TablaDescuento.Rows.Add(Nrow)
                TablaDescuento.Rows(ilNivel - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(j - 1).Item("PorDesc")

                TablaDescuento.Rows(ilNivel - 1).Item("IMPORTE") = 0
            End If
        Next j
    End Sub
End Class
End Namespace
