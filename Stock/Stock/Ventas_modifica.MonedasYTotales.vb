' Loads a sale form's currency, exchange quotes, decimal settings, default IVA and price priority,
' and recomputes the sale totals from the detVentas detail table. MonedaPredeterminadaMayorista
' sets the currency in TextBox6. The Decimal* methods then set how many decimals each amount box
' shows, and MonedaCotizacion pulls that date's quotes into TxtMoneda1 and TxtMoneda2. Several
' lookups copy a dataset value into a control by adding a binding and then clearing it. This
' relies on the binding pushing the first row's value when it is added, and leaves the control
' unbound afterwards. canDecimales, set by DecimalMoneda, is also the rounding precision in
' MakeTotales, so the decimals should be set before totals are computed.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            ' Tag receives the currency's internal code, looked up by the number typed in
            ' TextBox6, while Label21 gets its description.
            TextBox6.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            ' If the lookup returned nothing convertible, the conversion throws and the Catch
            ' below blanks all three currency fields.
            codmoneda = CType(TextBox6.Tag, Long)
            DecimalCotizacion()
            DecimalMoneda()
            ' Runs after codmoneda and TextBox6.Tag are set, because it reads the quotes by
            ' TextBox6.Tag and the date in Fecha1.
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

#Region "Monedas"
    Private Sub MonedaCotizacion()
        Try
            DecimalMoneda()
            DecimalCotizacion()
            Dim dsMonedaCotizacion As New DataSet
            ' Quotes are read for the currency code in TextBox6.Tag at the date in Fecha1, so both
            ' must be set before this call.
            dsMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), Fecha1.FechaCadena)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()
            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()

            ' The four quote columns are held in the radio buttons' Tags, so switching between buy
            ' and sell can reuse them without querying again.
            Me.rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsMonedaCotizacion, "Table.Cotizacion2Compra"))

            ' Each sell button is checked before its Tag is copied into the matching quote box and
            ' formatted with TextoSQL. The last checked button, rbCotizacion2Venta, is the one
            ' left selected.
            Me.rbCotizacion1Venta.Checked = True
            Me.TxtMoneda1.Text = CStr(Me.rbCotizacion1Venta.Tag)
            TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.rbCotizacion2Venta.Checked = True
            Me.TxtMoneda2.Text = CStr(Me.rbCotizacion2Venta.Tag)
            TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.TextBox15.DataBindings.Add(New Binding("Tag", dsMonedaCotizacion, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", dsMonedaCotizacion, "Table.MONEDA2"))

        Catch
        Finally
            ' Errors in the Try block are swallowed, so an empty quote box is the only sign of a
            ' missing quote or a failed lookup, and the user is told to load one.
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the sell quote of the given currency at Fecha1's date into TxtMoneda24 once: adding
    ''' the binding pushes the value and clearing it leaves the text. There is no Try, so lookup
    ''' errors reach the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsMonedaCotizacion As New DataSet
        dsMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", dsMonedaCotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)
    End Sub
    Public Sub CotizacionMonedaProducto()
        Dim dsMonedaCotizacion As New DataSet
        ' Uses the product currency code held in TextBox10.Tag, and follows the same
        ' bind-then-clear copy as CotizacionMonedaPrecio.
        dsMonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, CLng(Me.TextBox10.Tag), Fecha1.FechaCadena)

        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", dsMonedaCotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)
    End Sub

#Region "DECIMALES"

    Public Sub DecimalMoneda()
        ' The DECIMALES flag is found by the currency number in TextBox6.Text, not by its code.
        ' Zero means whole amounts; any other value gives CANDECIMALESIMPORTE decimals.
        decimales = CInt(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo))
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
        ' Every amount box below shares canDecimales, and MakeTotales rounds with the same value,
        ' so the displayed totals and the stored row values agree.
        Me.TxtMoneda4.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda5.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda13.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda14.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda25.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda27.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda32.TxtMonedaDecimales = canDecimales

    End Sub


    Public Sub DecimalCotizacion()
        ' Quote boxes follow the company-wide DecimalPrincipal setting rather than the sale
        ' currency, so they may show decimals while amounts do not.
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda30.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda29.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
            Me.TxtMoneda30.TxtMonedaDecimales = 0
            Me.TxtMoneda29.TxtMonedaDecimales = 0
        End If

    End Sub


    Public Sub DecimalCotizacionProducto()
        ' Unlike DecimalMoneda, the currency is looked up by CODMONEDA using the product's
        ' currency code in TextBox10.Tag.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Me.TextBox10.Tag), EmpCodigo) = True Then
            Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda31.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 0
            Me.TxtMoneda18.TxtMonedaDecimales = 0
            Me.TxtMoneda31.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' Same rule as DecimalCotizacionProducto, applied to the price box and its quote for the
        ' currency code passed in.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo) = True Then
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = 0
            Me.txtPrecio.TxtMonedaDecimales = 0
        End If
    End Sub

#End Region

#End Region

    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim ds2 As New DataSet
            TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            ' The default IVA row is selected by the PRIORIDAD column, and its code is bound into
            ' TextBox12 so that Val can read it on the next line.
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            Me.TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ' Val turns an empty or non-numeric code into 0, so with no default IVA the rate
            ' lookup runs with code 0.
            ds2 = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            Me.TxtMoneda22.DataBindings.Add(New Binding("Text", ds2, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New Binding("Text", ds2, "Table.COHEFICIENTE"))
            ' Clearing right after binding keeps the percentage and coefficient as plain text that
            ' can be edited or reformatted without writing back to ds2.
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
            Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Catch e As SqlException
            MsgBox(e.ToString)
        Finally
            'si el iva no existe en el sistema lo mando a cargar
            If TxtMoneda22.Text = "" Then
                Mensajes("No existe un IVA predeterminado, por favor ingrese uno")

            End If
        End Try

    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dt As New DataTable
            Me.TextBox14.DataBindings.Clear()
            dt = (sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)).Tables(0)
            ' This binding is kept, so TextBox14.Tag stays tied to the first row of the priority
            ' table.
            Me.TextBox14.DataBindings.Add(New Binding("Tag", dt, "CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Any Tag that compares equal to zero triggers the warning, including when the lookup
            ' failed before binding.
            If Me.TextBox14.Tag = 0 Then
                Mensajes("No existe orden en Precio Prioridad, por favor verifique")

            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' Delete asks for confirmation before acting on the selected detail line.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensajes("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' A right click only records the clicked line number in Linea and selects the row. Clicks
        ' outside a row make the lookup throw, which is ignored.
        If e.Button = MouseButtons.Right Then
            Try
                Dim dataGridMenu As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = dataGridMenu.HitTest(e.X, e.Y)
                Linea = CInt(Me.dgDetalle.Item(hti.Row, 0))
                Me.dgDetalle.Select(hti.Row)
            Catch ex As Exception
            End Try
        Else
            ' When cmdGrabar is disabled the line is not loaded for editing, and focus moves to
            ' cmdModificar.
            If Me.cmdGrabar.Enabled = False Then
                cmdModificar.Focus()
            Else
                Try
                    Dim dataGridMenu As DataGrid = CType(sender, DataGrid)

                    Dim hti As DataGrid.HitTestInfo = dataGridMenu.HitTest(e.X, e.Y)
                    Linea = CInt(Me.dgDetalle.Item(hti.Row, 0))
                    Me.dgDetalle.Select(hti.Row)
                    ' Linea is set before CargarLinea runs, and focus returns to TextBox9 even if
                    ' loading fails.
                    CargarLinea()
                Catch
                Finally
                    Me.TextBox9.Focus()
                End Try
            End If
        End If
    End Sub

    Private Sub MakeTotales()
        ' Con_IVA is a local fixed at 1, which selects the IVA-inclusive branches below.
        Dim Con_IVA As Integer = 1
        Dim tc As Decimal = 0
        Dim Totiva As Decimal = tc
        Dim subt As Decimal = tc
        Dim ivaT As Decimal = tc
        Dim Totdesc As Decimal = tc
        Dim cant As Decimal = tc
        descuentogra = 0
        descuentoexe = 0
        Dim a, numheb As Integer
        Dim exenta As Decimal = tc
        numheb = detVentas.Rows.Count
        ' Rows are read by index a - 1. An empty detVentas leaves every sum at zero. Each row's
        ' discount is added to descuentogra if it carries IVA, and to descuentoexe otherwise.
        For a = 1 To numheb
            exenta = detVentas.Rows(a - 1).Item("Exenta")
            tc = tc + exenta
            exenta = detVentas.Rows(a - 1).Item("Gravada")
            subt = subt + exenta
            exenta = detVentas.Rows(a - 1).Item("Iva")
            Totiva = Totiva + exenta
            If detVentas.Rows(a - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(a - 1).Item("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(a - 1).Item("Descuento")
            End If
            exenta = detVentas.Rows(a - 1).Item("Descuento")
            Totdesc = Totdesc + exenta
            exenta = detVentas.Rows(a - 1).Item("cantidad")
            cant = cant + exenta
            exenta = 0
        Next a
        ' With CALCDESC = 1 the total discount is recomputed as a percentage of the gross,
        ' replacing the summed row discounts. For example, exempt 100 plus taxed 200 at 10 in
        ' TxtMoneda17 gives 30. descuentogra and descuentoexe keep the sums from the loop above.
        If CALCDESC = 1 Then
            Totdesc = (tc + subt) * CDec(Me.TxtMoneda17.Text) / 100
            Totdesc = (Math.Round(Totdesc, canDecimales))

            ' Row values are rewritten only while saving is enabled.
            If Me.cmdGrabar.Enabled = True Then
                For a = 0 To detVentas.Rows.Count - 1
                    ' Each row's discount is recomputed the same way, so the rows match the total.
                    detVentas.Rows(a).Item("Descuento") = Math.Round((CDec(detVentas.Rows(a).Item("Exenta")) + CDec(detVentas.Rows(a).Item("Gravada"))) * CDec(Me.TxtMoneda17.Text) / 100, canDecimales)
                    Dim precioNeto As Decimal
                    precioNeto = 0
                    If detVentas.Rows(a).Item("PorIva") = "0" Then

                        ' For example, a gross price of 121 at 10 percent becomes 121 - 12.1 =
                        ' 108.9. With PorIva 21, the next step divides by 1.21 to give the pre-IVA
                        ' price of 90.
                        precioNeto = CDec(detVentas.Rows(a).Item("PrecioVentaBruto")) - (Math.Round(CDec(detVentas.Rows(a).Item("PrecioVentaBruto")) * CDec(Me.TxtMoneda17.Text) / 100, canDecimales))
                    Else
                        precioNeto = CDec(detVentas.Rows(a).Item("PrecioVentaBruto")) - (Math.Round(CDec(detVentas.Rows(a).Item("PrecioVentaBruto")) * CDec(Me.TxtMoneda17.Text) / 100, canDecimales))
                        If Con_IVA = 1 Then 'con iva
                            precioNeto = Math.Round(precioNeto / (1 + (CDec(detVentas.Rows(a).Item("PorIva")) / 100)), canDecimales)
                        End If
                    End If

                    detVentas.Rows(a).Item("PrecioVentaNeto") = precioNeto
                Next
            End If
        End If

        Me.TxtMoneda10.Text = Totdesc
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        'SubTotalIva
        exenta = tc + subt
        Me.TxtMoneda9.Text = exenta
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda7.Text = tc
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.Text = subt
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda26.Text = cant
        Me.TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)

        ' Rounding with canDecimales keeps the IVA total at the currency's precision before it is
        ' shown.
        Totiva = Math.Round(Totiva, canDecimales)

        If Con_IVA = 0 Then

            Totiva = Math.Round(Totiva, canDecimales)
            Me.TxtMoneda11.Text = Totiva
            ivaT = Totiva
        Else
            Me.TxtMoneda11.Text = 0
            ivaT = Totiva
        End If
        Me.TxtMoneda11.Text = ivaT
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Dim Tiva As String = CStr(Totiva)
        ' The culture string is turned into a dot-decimal value for SQL. For example, "1.234,50"
        ' becomes "1234.50".
        Tiva = Tiva.Replace(".", "")
        Tiva = Tiva.Replace(",", ".")
        Me.TxtMoneda11.Tag = Tiva

        Dim s As Decimal
        If Con_IVA = 1 Then
            ' The taxed subtotal includes IVA, so the net taxed amount is subt minus the IVA
            ' total. For example, 121 - 21 = 100, which is stored in TxtMoneda8.Tag.
            s = subt - Totiva
        Else
            s = subt
        End If
        s = Math.Round(s, canDecimales)

        Dim t As String = CStr(s)
        t = t.Replace(".", "")
        t = t.Replace(",", ".")
        Me.TxtMoneda8.Tag = t

        ' The grand total is exempt plus taxed minus discount; for example, 100 + 200 - 30 = 270.
        exenta = (tc + subt) - Totdesc
        Me.TxtMoneda12.Text = exenta
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        ' CalcularVuelto runs last, after TxtMoneda12 holds the new total.
        CalcularVuelto()

    End Sub

End Class

End Namespace
