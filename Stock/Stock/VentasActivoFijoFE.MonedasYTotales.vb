' Fills in the default currency, exchange rates, VAT rate and price priority on a sales form, sets
' how many decimals each amount box shows, and rebuilds the invoice totals from the detail table
' detVentas. The lookups go through sentFuncion, sentIva and sentVentas, which return DataSets
' whose table "Table" is bound to form controls; several methods add a binding and then clear it
' so the box is not left tied to that DataSet. The currency methods set codmoneda and then call
' DecimalCotizacion, DecimalMoneda and MonedaCotizacion in that order, so the rates are read for
' the currency in TextBox6 on the date in TextBox5. MakeTotales sums the detail rows, adds up
' taxed amounts per VAT rate in TablaIva, and writes the totals to the TxtMoneda boxes, with
' dot-decimal strings kept in their Tag. creaTablaDescuento builds a table of the distinct
' discount percentages found in detVentas.
Imports System.Data.SqlClient
Imports SentVentas
Imports SentIva
Imports Funcion
Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Validate"
    ''' <summary>
    ''' Checks the route only while cmdGrabar is enabled. A Tag of 0 from Validar_Tabla is treated
    ''' as "code not found". Otherwise the route description is shown in Label36.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If cmdGrabar.Enabled = True Then

            ' The label is cleared first so a stale description does not stay visible after an
            ' invalid code.
            Label36.Text = ""
            TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
            If TextBox20.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim descripcion As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                Label36.Text = descripcion
            End If
        End If
    End Sub

#End Region
#Region "Funciones"

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim tablita As DataSet = New DataSet()

            ' The empty DataSet created above is replaced by the one this lookup returns. The
            ' binding paths below read from its table "Table".
            tablita = sentFuncion.Predeterminado(
                 "CODMONEDA",
                 "NUMMONEDA",
                 "DESMONEDA",
                 "MONEDA",
                 EmpCodigo,
                 "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", tablita, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", tablita, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", tablita, "Table.CODMONEDA"))

            ' codmoneda is read from the Tag just bound. The order of the next three calls
            ' matters: DecimalCotizacion sets the decimals of TxtMoneda1/2 before MonedaCotizacion
            ' writes rates into them, and DecimalMoneda reads TextBox6.Text as filled by the
            ' binding.
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch ex As Exception
            ' Any failure leaves the form with no currency: Tag 0 and empty text and label.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try

            ' Uses the fixed currency number "DL" instead of a priority lookup. Its code and
            ' description are fetched separately by that number.
            TextBox6.Text = "DL"

            TextBox6.Tag = sentFuncion.Descripcion_Tabla(
                            "CODMONEDA",
                            "MONEDA",
                            "NUMMONEDA",
                            TextBox6.Text.Trim,
                            EmpCodigo)

            Label21.Text = sentFuncion.Descripcion_Tabla(
                            "DESMONEDA",
                            "MONEDA",
                            "NUMMONEDA",
                            TextBox6.Text.Trim,
                            EmpCodigo)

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

    Private Sub MonedaCotizacion()
        Try
            Dim tablita As DataSet = New DataSet()
            ' Gets the rates for the currency code in TextBox6.Tag on the date typed in TextBox5.
            ' An empty result or a failed lookup ends in the Catch, which leaves both rate boxes
            ' empty.
            tablita = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            ' The four rates are stored in the radio buttons' Tags. The selling rate of each of
            ' the two currencies is then copied into TxtMoneda1 and TxtMoneda2.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", tablita, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", tablita, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", tablita, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", tablita, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            ' The currency codes MONEDA1/MONEDA2 are bound only after both rates have been copied.
            ' If any step above throws, these bindings are not made.
            TextBox15.DataBindings.Add(New Binding("Tag", tablita, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", tablita, "Table.MONEDA2"))
        Catch
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally
            ' This runs in Finally, so the message also appears when the lookup threw. Any
            ' exception is swallowed by the Catch, which clears both rates.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox5.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the selling rate of the given currency into TxtMoneda24. The binding is cleared right
    ''' after it is added, so the box keeps only the value it received. There is no Try here, so a
    ''' failed lookup reaches the caller.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim tablita As DataSet = New DataSet
        tablita = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", tablita, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Same pattern as CotizacionMonedaPrecio, but for the product's currency code held in
    ''' TextBox10.Tag, filling TxtMoneda15.
    ''' </summary>
    Sub CotizacionMonedaProducto()
        Dim tablita As DataSet = New DataSet
        tablita = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", tablita, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalMoneda()
        ' Reads the currency's DECIMALES flag by NUMMONEDA from TextBox6.Text, unlike the product
        ' and price variants, which look it up by CODMONEDA. A value of 0 means whole-number
        ' amounts; anything else uses CANDECIMALESIMPORTE.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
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
        ' These four boxes always use 2 decimals, whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
    Public Sub DecimalCotizacion()
        ' The rate boxes follow the company-wide setting from DecimalPrincipal, not the selected
        ' currency.
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            'Decimales sin puntos ...
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES value of the product's currency is used directly as the condition. When it
        ' is false, the boxes get 2 decimals rather than 0, and TxtMoneda18 gets 5 when it is
        ' true.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else

            'Decimales sin puntos ...
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2

        End If
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' Same test as DecimalCotizacionProducto, for the currency passed in; here the false case
        ' gives 0 decimals for TxtMoneda24.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else

            'Decimales sin puntos ...
            TxtMoneda24.TxtMonedaDecimales = 0

        End If
    End Sub
    ''' <summary>
    ''' Loads the default VAT code into TextBox12, then fetches that code's percentage and
    ''' coefficient into TxtMoneda22 and TxtMoneda23. Only SqlException is caught; any other error
    ''' still runs the Finally check and then reaches the caller.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim TablitaIva As DataSet = New Data.DataSet()
            Dim tablitalIva As DataSet = New DataSet()
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TablitaIva = sentFuncion.Predeterminado(
                                           "CODIVA",
                                           "NUMIVA",
                                           "DESIVA",
                                           "IVA",
                                           EmpCodigo,
                                           "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", TablitaIva, "Table.CODIVA"))
            ' Depends on the binding just added having written the code into TextBox12. Val gives
            ' 0 for empty or non-numeric text.
            tablitalIva = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", tablitalIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", tablitalIva, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch e As SqlException
            MsgBox(e.ToString)
        Finally
            ' An empty percentage box, whether from an empty result or a caught error, triggers
            ' the warning.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim tablita As DataSet = New DataSet

            TextBox14.DataBindings.Clear()
            tablita = sentVentas.OrdenPrioridad(
                          "CODPRIORIDAD",
                          "NUMPRIORIDAD",
                          "DESPRIORIDAD",
                          "PRECIOPRIORIDAD",
                          EmpCodigo)
            ' The priority code is kept only in TextBox14.Tag, which the Finally checks.
            TextBox14.DataBindings.Add(New Binding("tag", tablita, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' An unset Tag (Nothing) also compares equal to 0 under Visual Basic's late-bound
            ' comparison, so a failed binding also produces this warning.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
#End Region
#Region "Grilla Detalle"

    Private Sub dgDetalle_KeyDown(ByVal sender As Object,
               ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?",
                         MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clicking the detail grid loads a line for editing, but only while cmdGrabar is enabled;
    ''' otherwise focus goes to cmdNuevo and nothing loads.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object,
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Return
        End If

        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            ' Column 0 of the clicked row holds the line number passed to CargarLinea through
            ' Linea. A click outside any row can make this lookup fail, and the empty Catch
            ' ignores it.
            Linea = dgDetalle.Item(myHitTest.Row, 0)
            dgDetalle.Select(myHitTest.Row)
            CargarLinea()
            If TextBox9.Enabled = False Then
                ' When TextBox9 is disabled, its Validated handler is called directly, with
                ' Nothing as the event args.
                TextBox9_Validated(Me, Nothing)
            End If
        Catch
        Finally
            If Not TextBox9.Enabled Then
                TxtMoneda29.Focus()
            Else
                TextBox9.Focus()
            End If
        End Try
    End Sub
#End Region
#Region "Totales"
    ''' <summary>
    ''' Totals are rebuilt from scratch on each call. TablaIva is reloaded from DsIva every time, so
    ''' the per-rate IMPORTE sums do not carry over from an earlier call.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0
        Dim exenta As Decimal = 0
        Dim Neto10 As Decimal = 0
        Dim Neto As Decimal = 0
        Dim Bruto As Decimal = 0
        Dim Iva10 As Decimal
        Dim Iva As Decimal = 0
        Dim Total As Decimal
        Dim Descuento As Decimal = 0
        Dim cantidad As Decimal = 0
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim qu As Decimal

        Dim i2, i As Integer
        For i = 1 To detVentas.Rows.Count()
            qu = detVentas.Rows.Item(i - 1).Item("Exenta")
            exenta = Decimal.Add(exenta, qu)
            qu = detVentas.Rows.Item(i - 1).Item("Gravada")
            Neto = Decimal.Add(Neto, qu)
            qu = detVentas.Rows.Item(i - 1).Item("Iva")
            Iva = Decimal.Add(Iva, qu)
            ' Rows with Descuentolinea equal to 100 are left out of every discount sum. The rest
            ' go to descuentogra when they carry VAT and to descuentoexe when their VAT is 0.
            If detVentas.Rows(i - 1).Item("Iva") > 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentogra += detVentas.Rows.Item(i - 1).Item("Descuento")
            End If
            If detVentas.Rows(i - 1).Item("Iva") = 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe += detVentas.Rows.Item(i - 1).Item("Descuento")
            End If
            If detVentas.Rows.Item(i - 1).Item("descuentolinea") <> 100 Then
                qu = detVentas.Rows.Item(i - 1).Item("Descuento")
                Descuento = Decimal.Add(Descuento, qu)
            End If

            qu = detVentas.Rows.Item(i - 1).Item("cantidad")
            cantidad = Decimal.Add(cantidad, qu)
            For i2 = 1 To TablaIva.Rows.Count()
                ' Each row's taxed amount is added to every TablaIva row whose PORCENTAJEIVA
                ' equals the line's Poriva. A line whose rate has no match adds to no per-rate
                ' total.
                If detVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(i2 - 1).Item("PORCENTAJEIVA") Then
                    qu = TablaIva.Rows.Item(i2 - 1).Item("IMPORTE")
                    TablaIva.Rows(i2 - 1).Item("IMPORTE") = qu + detVentas.Rows.Item(i - 1).Item("Gravada")
                End If
            Next
            qu = 0
        Next
        TxtMoneda7.Text = exenta
        TxtMoneda8.Text = Neto
        'MODIFICADO PARA EXTRAER TOTAL CANTIDAD
        TxtMoneda26.Text = cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        'MODIFICACION REALIZADA
        Dim TotalIva, i3 As Decimal
        TotalIva = 0
        Descuento = Math.Round(Descuento, canDecimales)
        TxtMoneda10.Text = Descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        qu = 0
        ' Example: exempt 100, taxed 1100, discount 50 and row VAT 100 give 1150 in TxtMoneda9.
        qu = (exenta + Neto + Descuento) - Iva
        TxtMoneda9.Text = qu
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TotalIva = 0

        ' VAT is recomputed per rate from the summed taxed amounts and replaces the sum of the row
        ' Iva values. When TextBox11 is 1, the amount is first divided by the coefficient.
        ' Example: 1100 / 1.1 = 1000, then 10% gives 100. Each rate is rounded on its own before
        ' adding up.
        For i = 1 To TablaIva.Rows.Count()
            If TablaIva.Rows(i - 1).Item("PORCENTAJEIVA") > 0 Then

                Dim coheficiente As Decimal = TablaIva.Rows(i - 1).Item("COHEFICIENTE")
                Dim porcentaje As Decimal = TablaIva.Rows(i - 1).Item("PORCENTAJEIVA")
                Dim iva1 As Decimal = TablaIva.Rows(i - 1).Item("IMPORTE")
                If iva1 > 0 Then
                    If TextBox11.Text = 1 Then
                        iva1 = iva1 / coheficiente

                    End If
                    TotalIva = TotalIva + Math.Round(iva1 * porcentaje / 100, canDecimales)
                End If
            End If
        Next
        Iva = TotalIva

        If TextBox11.Text = 1.0 Then
            Iva = Math.Round(Iva, canDecimales)
            TxtMoneda11.Text = Iva
            Iva10 = Iva
        Else
            ' When TextBox11 is not 1, the VAT box shows 0, but Iva still holds the computed
            ' amount and is subtracted from the total below.
            Iva = Math.Round(Iva, canDecimales)
            TxtMoneda11.Text = 0
            Iva10 = 0
        End If
        TxtMoneda11.Text = Iva10
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Dim strIva As String = Iva
        ' Turns a number formatted with dot thousands and comma decimals into a dot-decimal
        ' string, e.g. "1.234,56" becomes "1234.56". This assumes the current culture formats
        ' numbers that way.
        strIva = strIva.Replace(".", "")
        strIva = strIva.Replace(",", ".")
        TxtMoneda11.Tag = strIva

        ' Built from TxtMoneda8's text, which still holds the raw taxed sum at this point.
        ' Example: 1100 − 100 + 50 = 1050, stored as the Tag string "1050".
        Total = (CDec(TxtMoneda8.Text) - Iva) + Descuento
        Dim convertir As String = Total
        convertir = Math.Round(CDec(convertir), canDecimales)
        convertir = convertir.Replace(".", "")
        convertir = convertir.Replace(",", ".")
        TxtMoneda8.Tag = convertir

        ' The exempt total gets the same rounding and dot-decimal conversion for TxtMoneda7.Tag.
        Dim exentaTexto As Decimal = TxtMoneda7.Text
        Dim convertirExenta As String = exentaTexto
        convertirExenta = Math.Round(CDec(convertirExenta), canDecimales)
        convertirExenta = convertirExenta.Replace(".", "")
        convertirExenta = convertirExenta.Replace(",", ".")
        TxtMoneda7.Tag = convertirExenta


        qu = exenta + Neto
        TxtMoneda12.Text = qu
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' TextoSQL runs on TxtMoneda8 and TxtMoneda7 only after their Tags have been taken from
        ' the unformatted text.
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub


    ''' <summary>
    ''' Rebuilds TablaDescuento on every call, with one row per distinct PorDesc value in detail
    ''' order, Lin numbered from 1 and IMPORTE set to 0. An empty detVentas leaves a table with
    ''' columns and no rows.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Lin As New Data.DataColumn("Lin", GetType(System.Int64))
        Dim PORCENTAJEDESCUENTO As New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.String))
        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(PORCENTAJEDESCUENTO)
        TablaDescuento.Columns.Add(Importe)
        Dim Existe As Boolean = False
        Dim i, i2 As Integer
        For i = 1 To detVentas.Rows.Count
            Existe = False
            If TablaDescuento.Rows.Count > 0 Then
                For i2 = 1 To TablaDescuento.Rows.Count
                    ' PorDesc is compared against the string column PORCENTAJEDESCUENTO using
                    ' Visual Basic's loose comparison. A match on any existing row marks the
                    ' percentage as already listed.
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(i2 - 1).Item("PORCENTAJEDESCUENTO") Then
                        Existe = True
                    End If
                Next
            End If
            If Existe = False Then
                Dim Moneda20 As DataRow
                ' Item2 serves both as the new Lin value and, minus one, as the index of the row
                ' just added.
                Dim Item2 As Integer = TablaDescuento.Rows.Count + 1
                Moneda20 = TablaDescuento.NewRow
                Moneda20.Item("Lin") = Item2
                TablaDescuento.Rows.Add(Moneda20)
                TablaDescuento.Rows(Item2 - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(Item2 - 1).Item("IMPORTE") = 0
            End If
        Next
    End Sub
#End Region
End Class
End Namespace
