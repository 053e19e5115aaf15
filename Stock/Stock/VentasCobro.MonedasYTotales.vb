' Sets up the sale's currency, exchange rates, decimal places, default VAT and price priority on
' the sales form, and computes its totals from the detail rows in detVentas. Currency setup fills
' TextBox6 first, because DecimalMoneda reads its Text and MonedaCotizacion reads its Tag; the
' rates come from the date in TextBox5. MakeTotales fills the shared TablaIva with each row's
' taxed amount per VAT rate, then works out VAT rate by rate and writes exempt, taxed, discount,
' VAT and grand totals to the amount boxes. The grid click handler loads a detail line, and
' CodigoBalanza splits a scale barcode into a product code and a value.
Imports System.Math
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports LaMarvin.Windows.Forms
Imports LaMarvin.Windows.Forms.ColorPicker
Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes the default currency from the MONEDA table and binds its number, code and description
    ''' to TextBox6 and Label21. On any exception, TextBox6 and Label21 are reset to zero or empty
    ''' text, and codmoneda keeps its previous value.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim dsMoneda As New DataSet

            ' The bindings read the current row of the returned "Table", so the first row returned
            ' is the one used.
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            ' Read after the Tag binding is added, because adding the binding pushes CODMONEDA
            ' into the Tag at once.
            codmoneda = TextBox6.Tag

            ' These run only after TextBox6 is filled: DecimalMoneda looks up by its Text, and
            ' MonedaCotizacion by its Tag.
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
    ''' Same setup as MonedaPredeterminadaDetalle, but with the fixed currency number "DL". Its code
    ''' and description are fetched with two separate lookups by NUMMONEDA.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            codmoneda = TextBox6.Tag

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
    ''' Loads the rates of the currency in TextBox6.Tag for the date in TextBox5. It binds the four
    ''' buy and sell rates to the radio buttons' Tags and copies the two selling rates into
    ''' TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet

            dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)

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
            rbCotizacion1Venta.Checked = True
            ' The rate is copied from the Tag rather than bound, so TxtMoneda1 keeps its value
            ' after the bindings are cleared on the next call.
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            'Segunda Cotizacion
            rbCotizacion2Venta.Checked = True

            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)


            ' These Tags stay bound to dsCotizacion until the next call clears them.
            TextBox15.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA2"))


        Catch ex As Exception

        Finally
            ' Runs after an exception too, so a failed load and a date without rates both give the
            ' same warning.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If

        End Try
    End Sub
    ''' <summary>
    ''' The same bind-then-clear pattern is used here: adding the binding pushes Cotizacion1Venta
    ''' into Text once, and clearing it leaves that value as plain text that later edits do not
    ''' write back to the DataSet.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCotizacion As New DataSet

        dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub
    ''' <summary>
    ''' Same as CotizacionMonedaPrecio, but the currency code comes from TextBox10.Tag and the
    ''' result goes to TxtMoneda15.
    ''' </summary>
    Sub CotizacionMonedaProducto()
        Dim dsCotizacion As New DataSet

        dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)


    End Sub
    ''' <summary>
    ''' Looks up DECIMALES by currency number (TextBox6.Text). A zero result gives 0 places; any
    ''' other value gives CANDECIMALESIMPORTE.
    ''' </summary>
    Sub DecimalMoneda()


        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)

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
        ' These four boxes always use 2 places, whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2

    End Sub
    ''' <summary>
    ''' The two rate boxes follow a company-wide setting, not the selected currency.
    ''' </summary>
    Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If


    End Sub
    ''' <summary>
    ''' Looks up by currency code (TextBox10.Tag), and the DECIMALES result is used as a Boolean, so
    ''' any nonzero value takes the first branch. When false, the boxes get 2 places, not 0 as in
    ''' DecimalPrecio.
    ''' </summary>
    Sub DecimalCotizacionProducto()

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            ' TxtMoneda18 gets a fixed 5 places instead of CANDECIMALESIMPORTE.
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If

    End Sub
    Sub DecimalPrecio(ByVal moneda As Long)

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then

            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If

    End Sub
    ''' <summary>
    ''' Binds the default VAT code into TextBox12, then uses it to fetch that rate's percentage and
    ''' coefficient into TxtMoneda22 and TxtMoneda23. Only SqlException is caught here; any other
    ''' exception leaves the method after the Finally warning runs.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim dsIva As New DataSet
            Dim dsIvaPred As New DataSet
            Dim codiva2 As Long

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            dsIva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", dsIva, "Table.CODIVA"))
            ' Val turns empty or non-numeric text into 0, so a missing default becomes a lookup of
            ' code 0.
            dsIvaPred = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsIvaPred, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsIvaPred, "Table.COHEFICIENTE"))

            ' Clearing the bindings keeps the values already pushed into Text but stops them from
            ' writing back to dsIvaPred.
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
    ''' Binds the first CODPRIORIDAD from the price-priority query into TextBox14.Tag, and warns
    ''' when that Tag still compares equal to 0.
    ''' </summary>
    Private Sub OrdenPrioridad()

        Try
            Dim dsPrioridad As New DataSet

            TextBox14.DataBindings.Clear()
            dsPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)

            TextBox14.DataBindings.Add(New Binding("tag", dsPrioridad, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If

        End Try
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

        ' Only the Delete key is handled; every other key passes through untouched.
        If e.KeyCode = Keys.Delete Then

            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Mensaje("Borrando")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clicks are ignored while cmdGrabar is disabled; focus just moves to cmdNuevo. Otherwise the
    ''' clicked row's column 0 goes into Linea and CargarLinea loads that line.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Se instancia el objeto HitTestInfo a partir de las coordenadas del cursor al hacer click
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            ' HitTestInfo.Row is -1 when the click is not on a row, so the indexing below throws.
            ' The empty Catch swallows that, and the Finally still moves focus.
            Dim HTI As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' Se muestra información sobre la fila y la columna pinchada
            Linea = dgDetalle(HTI.Row, 0)
            dgDetalle.Select(HTI.Row)

            CargarLinea()
            If TextBox9.Enabled = False Then
                ' args is never assigned, so the handler receives Nothing as its EventArgs.
                Dim args As EventArgs
                ' Runs the validation directly, because a disabled TextBox9 never raises Validated
                ' on its own.
                TextBox9_Validated(Me, args)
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
    ''' Adds up detVentas in one pass: exempt, taxed, row VAT, quantity and discount, and also the
    ''' taxed amount per VAT rate in TablaIva. A second pass over TablaIva works out VAT per rate,
    ''' and the results are rounded to canDecimales and written to the total boxes and their Tags.
    ''' </summary>
    Private Sub MakeTotales()
        Dim importeexenta As Decimal
        Dim importeiva As Decimal
        Dim iva, ivatemp As Decimal
        Dim importegravada, importe As Decimal
        Dim neto As Decimal

        Dim x As Integer
        Dim descuentotemp, porcentajeiva, cohef As Decimal
        Dim HayError As Boolean
        Dim ivadesc As Decimal
        descuentogra = 0.0
        descuentoexe = 0.0

        Dim descuento, costomonedaprecio As Decimal
        Dim d, d2, Imp2, Imp1 As Decimal


        neto = 0.0
        descuento = 0.0
        importegravada = 0.0
        importeexenta = 0.0
        importeiva = 0.0
        iva = 0.0
        d = 0.0
        d2 = 0.0
        Imp1 = 0.0
        Imp2 = 0.0
        Dim cant, cant2 As Decimal
        ' TablaIva is reloaded before each calculation, so the IMPORTE sums start from what DsIva
        ' returns and not from an earlier call.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")


        For x = 1 To detVentas.Rows.Count

            importe = CDec(detVentas.Rows(x - 1).Item("Exenta"))
            importeexenta = importeexenta + importe

            importe = CDec(detVentas.Rows(x - 1).Item("Gravada"))
            importegravada = importegravada + importe

            ivatemp = CDec(detVentas.Rows(x - 1).Item("Iva"))
            iva = iva + ivatemp

            ' A row whose Descuentolinea is 100 is left out of every discount total. The rest go
            ' to descuentogra when Iva > 0 and to descuentoexe when Iva = 0.
            If detVentas.Rows(x - 1).Item("Iva") > 0 And detVentas.Rows(x - 1).Item("Descuentolinea") <> 100 Then
                descuentogra = CDec(descuentogra + detVentas.Rows(x - 1).Item("Descuento"))
            Else
                If detVentas.Rows(x - 1).Item("Iva") = 0 And detVentas.Rows(x - 1).Item("Descuentolinea") <> 100 Then
                    descuentoexe = CDec(descuentoexe + detVentas.Rows(x - 1).Item("Descuento"))
                End If

            End If
            If detVentas.Rows(x - 1).Item("descuentolinea") <> 100 Then
                ivadesc = CDec(detVentas.Rows(x - 1).Item("Descuento"))
                descuento = CDec(descuento + ivadesc)

            End If

            cant = CDec(detVentas.Rows(x - 1).Item("cantidad"))
            cant2 = CDec(cant2 + cant)
            'Calculo de Importe de Iva
            Dim inica As Decimal
            For p As Integer = 1 To TablaIva.Rows.Count

                ' A row whose Poriva matches no PORCENTAJEIVA still counts in the taxed total but
                ' adds to no rate's IMPORTE, so it gets no VAT below.
                If detVentas.Rows(x - 1).Item("Poriva") = TablaIva.Rows(p - 1).Item("PORCENTAJEIVA") Then

                    inica = CDec(TablaIva.Rows(p - 1).Item("IMPORTE"))
                    TablaIva.Rows(p - 1).Item("IMPORTE") = inica + detVentas.Rows(x - 1).Item("Gravada")

                End If
            Next
            inica = 0

        Next


        TxtMoneda7.Text = importeexenta
        TxtMoneda8.Text = importegravada

        TxtMoneda26.Text = cant2
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        Dim impiva, porcen As Decimal
        impiva = 0
        iva = 0
        Dim iva2 As Decimal = 0
        ' Decimal.Round uses banker's rounding: with 2 places, 10.565 becomes 10.56 and 10.575
        ' becomes 10.58.
        descuento = Decimal.Round(descuento, canDecimales)

        TxtMoneda10.Text = descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        Dim a As Double = 0
        Dim A2 As Decimal = 0
        Dim A3 As Decimal = 0
        Dim A4 As Decimal = 0
        Dim A9 As Decimal = 0


        Dim I4 As Decimal = 0

        impiva = 0

        ' The discount total is added to exempt plus taxed. For example, exempt 50, taxed 200 and
        ' discount 0 give 250.
        A9 = importeexenta + importegravada + descuento
        TxtMoneda9.Text = A9
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        'Calculo de Iva
        impiva = 0
        For b As Integer = 1 To TablaIva.Rows.Count
            If TablaIva.Rows(b - 1).Item("PORCENTAJEIVA") > 0 Then
                A2 = CDec(TablaIva.Rows(b - 1).Item("COHEFICIENTE"))
                A3 = CDec(TablaIva.Rows(b - 1).Item("PORCENTAJEIVA"))
                A4 = CDec(TablaIva.Rows(b - 1).Item("IMPORTE"))
                If A4 > 0 Then

                    ' When TextBox11 is 1, taxed amounts already include VAT, so the base is found
                    ' first by dividing by the coefficient. For example, 121 / 1.21 = 100, and 100
                    ' × 21 / 100 gives 21.
                    If TextBox11.Text = 1 Then
                        A4 = A4 / A2

                    End If
                    ' Each rate's VAT is rounded on its own before it is added, so the total can
                    ' differ from rounding the overall sum once.
                    impiva = impiva + Decimal.Round(CDec(A4 * A3 / 100), canDecimales)
                End If

            End If

        Next

        iva2 = impiva

        ' With VAT added on top (0), ivatemp carries the VAT into the grand total. With VAT
        ' included (1), ivatemp is 0, so the grand total does not add it a second time.
        If TextBox11.Text = 0 Then
            iva2 = Decimal.Round(iva2, canDecimales)

            TxtMoneda11.Text = iva2
            ivatemp = iva2
        Else
            iva2 = Decimal.Round(iva2, canDecimales)

            TxtMoneda11.Text = 0
            ivatemp = 0
        End If

        ' The text set in either branch is replaced below, so TxtMoneda11 shows the rounded VAT in
        ' both modes; the branches differ only in ivatemp.
        Dim ivatemp2 As String = CStr(iva2)
        ' Turns the culture-formatted number into a dot-decimal string. Under a comma-decimal
        ' culture, "21,50" becomes "21.50".
        ivatemp2 = ivatemp2.Replace(".", "")
        ivatemp2 = ivatemp2.Replace(",", ".")
        TxtMoneda11.Tag = ivatemp2

        TxtMoneda11.Text = ivatemp2

        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        ' Net taxed amount is taxed minus VAT plus the discount total. For example, 121 - 21 + 0 =
        ' 100. It is stored in the Tag in dot-decimal form.
        Dim tempo As Decimal = CDec(TxtMoneda8.Text) - iva2 + descuento
        Dim tempo2 As String = CStr(tempo)
        tempo2 = CStr(Decimal.Round(CDec(tempo2), canDecimales))
        tempo2 = tempo2.Replace(".", "")
        tempo2 = tempo2.Replace(",", ".")
        TxtMoneda8.Tag = tempo2


        Dim temp As Decimal = CDec(TxtMoneda7.Text)

        Dim temp2 As String = CStr(temp)
        temp2 = CStr(Decimal.Round(CDec(temp2), canDecimales))

        temp2 = temp2.Replace(".", "")
        temp2 = temp2.Replace(",", ".")
        TxtMoneda7.Tag = temp2

        ' For example, exempt 50, taxed 100 and VAT 21 in mode 0 give 171; in mode 1 the same rows
        ' give 150.
        costomonedaprecio = importeexenta + importegravada + ivatemp

        TxtMoneda12.Text = costomonedaprecio
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)


        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)


    End Sub

    ''' <summary>
    ''' Builds TablaDescuento with one row per distinct PorDesc in detVentas, numbered by Lin from
    ''' 1, each with Importe 0. For example, detail percentages 10, 5, 10 give two rows: Lin 1 "10"
    ''' and Lin 2 "5".
    ''' </summary>
    Private Sub creaTablaDescuento()
        Dim i, fila As Integer
        Dim validoD As Boolean
        Dim DesCol, Descol2 As DataColumn
        Dim FilDesc As DataRow

        TablaDescuento = New DataTable("TablaDescuento")
        ' Creamos los campos
        DesCol = New DataColumn("Lin", GetType(Long))
        Descol2 = New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim Descol3 As New DataColumn("Importe", GetType(String))
        ' Añadimos los campos a la tabla
        TablaDescuento.Columns.Add(DesCol)
        TablaDescuento.Columns.Add(Descol2)
        TablaDescuento.Columns.Add(Descol3)
        Dim Valido As Boolean = False

        ' generamos Tabla de Descuentos

        For i = 1 To detVentas.Rows.Count
            validoD = False
            fila = 0

            If TablaDescuento.Rows.Count > 0 Then
                For iD As Integer = 1 To TablaDescuento.Rows.Count

                    ' PORCENTAJEDESCUENTO is a String column, so this is a late-bound comparison
                    ' between the row's PorDesc and that string.
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(iD - 1).Item("PORCENTAJEDESCUENTO") Then
                        validoD = True
                    End If

                Next
            End If

            If validoD = False Then
                ' fila is worked out before the Add, so it equals the new row's index plus one and
                ' can be used right after to fill that row.
                fila = TablaDescuento.Rows.Count + 1
                FilDesc = TablaDescuento.NewRow
                FilDesc.Item("Lin") = fila
                TablaDescuento.Rows.Add(FilDesc)

                TablaDescuento.Rows(fila - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(fila - 1).Item("IMPORTE") = 0

            End If
        Next

    End Sub
    ''' <summary>
    ''' Reads TextBox9 as a scale barcode. Characters 0–1 are a prefix, 2–6 a product code matched
    ''' against CODIGOORIGINAL, and 7–11 a value. The text must have at least 12 characters, since
    ''' Substring throws otherwise and nothing here catches it.
    ''' </summary>
    Private Sub CodigoBalanza()


        Dim s As String = TextBox9.Text
        Dim s2, original As String
        original = TextBox9.Text
        s2 = TextBox9.Text
        s = s.Substring(2, 5)
        ' The active-product condition is appended to the company argument, so only active
        ' products match the 5-character code.
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", s, EmpCodigo & "AND PRODUCTOACTIVO = 1")
        ' TextBox9.Text is replaced by the product's own barcode, which is why the prefix and
        ' value are read later from s2 and original.
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        Dim producto_activo As Long
        Dim central As String
        Dim parada As String

        producto_activo = funcion.Validar_Tabla("PRODUCTOACTIVO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        If producto_activo = 0 Then
            MsgBox("Este Producto esta Inactivo", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Venta")
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub

        End If

        s2 = s2.Substring(0, 2)
        parada = original.Substring(7, 5)

        ' Prefix "24" puts the 5-digit value into TxtMoneda3 as it is; for example, "00350"
        ' becomes 350.
        If s2 = "24" Then

            TxtMoneda3.Text = Val(parada)

            Exit Sub
        End If

        If s2 = "20" Then

            ' Prefix "20" divides the value by 1000; for example, "01250" becomes 1.25, formatted
            ' by the current culture when stored back as a string.
            central = parada / 1000
            parada = central
            TxtMoneda3.Text = parada
            Exit Sub
        End If

        ' Any other prefix sets TxtMoneda3 to 1.
        TxtMoneda3.Text = 1
    End Sub

End Class
End Namespace
