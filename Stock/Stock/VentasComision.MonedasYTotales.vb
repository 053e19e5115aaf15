' Fills the currency-rate, VAT, price-priority and decimal settings of the sales form, recomputes
' its totals from the detail rows in detVentas, and handles detail-grid clicks, line-price
' validation and payment-instalment tables. Lookups go through funcion, sentIva and sentVentas,
' which return DataSets whose "Table" first row is pulled into text boxes or Tags through
' temporary data bindings. The shared field canDecimales, set by DecimalMoney, controls rounding
' in MakeTotales and txtmoneda4_Validated, so it should be set before totals are computed.
' MakeTotales writes display text through TextoSQL and dot-decimal strings into the Tags of
' TxtMoneda7, TxtMoneda8 and TxtMoneda11.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasComision
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Loads the quotes of the currency in TextBox6.Tag for the date in TextBox5 and copies the
    ''' sale rate of each of the two quote currencies into TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            ' Existing bindings are cleared first because adding a second binding to the same
            ' property would throw on a repeated call.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))
            ' Checking the radio button and then copying its bound Tag puts the first-row sale
            ' rate of currency 1 into TxtMoneda1; the same is done for currency 2 below.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))
        Catch
            ' Exit Sub inside Catch still runs the Finally block, so a failed lookup also ends
            ' with the missing-quote message when either rate box is empty.
            Exit Sub
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Puts the sale rate of the given currency on the date in TextBox5 into TxtMoneda24.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        ' The binding is added only to pull the first row's Cotizacion1Venta into Text and is
        ' removed at once, so the box keeps that value without following the DataSet afterwards;
        ' TextoSQL then formats it.
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub
    ''' <summary>
    ''' Same pattern as CotizacionMonedaPrecio, using the currency in TextBox10.Tag and writing the
    ''' rate into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()

        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    ''' <summary>
    ''' Looks up the DECIMALES column of the currency whose NUMMONEDA is in TextBox6.Text; zero
    ''' means amounts use no decimals, any other value means CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        ' The result also goes into canDecimales, which MakeTotales and txtmoneda4_Validated use
        ' for Math.Round, so this must run before totals are calculated.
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
        ' These boxes stay at two decimals whatever the currency setting.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2

    End Sub
    ''' <summary>
    ''' The rate boxes use CANDECIMALESIMPORTE decimals when the company's main-currency flag is
    ''' set, otherwise none.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub
    Public Sub DecimalCotizacionProducto()

        ' The lookup result is used as a Boolean, so any nonzero DECIMALES value for the currency
        ' in TextBox10.Tag selects the first branch; unlike DecimalMoneda it matches on CODMONEDA.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            ' The string "5" is converted implicitly to the numeric decimals property.
            TxtMoneda18.TxtMonedaDecimales = "5"
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If

    End Sub
    ''' <summary>
    ''' Sets the decimals of TxtMoneda24 from the given currency code, pairing with
    ''' CotizacionMonedaPrecio for the same currency.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    ''' <summary>
    ''' Finds the default VAT code, then loads its percentage into TxtMoneda22 and its coefficient
    ''' into TxtMoneda23.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim dt As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ' TextBox12 must already hold the bound CODIVA here, since its value is the key for
            ' the rate lookup.
            dt = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dt, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dt, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch Err As SqlException
            MsgBox(Err.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Binds TextBox14.Tag to the first CODPRIORIDAD returned for the price-priority order.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet
            TextBox14.DataBindings.Clear()
            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
            Exit Sub
        Finally
            ' In Visual Basic a Tag of Nothing compares equal to 0, so a failed or empty lookup
            ' also shows the message.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Delete asks for confirmation; a Yes answer shows a message only.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            Dim pregunta As MsgBoxResult = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If pregunta = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clicking a detail row while editing loads that line into the entry fields.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A disabled save button means the form is not editing, so the click only moves focus to
        ' the new-document button.
        If (Me.cmdGrabar.Enabled = False) Then
            cmdNuevo.Focus()
            Return
        End If
        Try
            Dim Grid As DataGrid = CType(sender, DataGrid)
            Dim HTI As DataGrid.HitTestInfo = Grid.HitTest(e.X, e.Y)
            ' Linea takes the first-column value of the clicked row, which CargarLinea then loads.
            Linea = dgDetalle(HTI.Row, 0)
            dgDetalle.Select(HTI.Row)
            CargarLinea()
            TextBox9_Validated(Me, Nothing)
        Catch
            ' Any exception, such as one from a click that hits no row, ends the handler silently.
            Exit Sub
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the invoice totals from detVentas, distributing gravada amounts by VAT rate into
    ''' a fresh copy of the VAT table.
    ''' </summary>
    Private Sub MakeTotales()
        ' descuentogra and descuentoexe are form fields, reset here and rebuilt per row: discounts
        ' of taxed lines (Iva > 0) and exempt lines (Iva = 0) respectively.
        descuentogra = 0
        descuentoexe = 0
        Dim Exta, Grava, iva, Impor, Tota, cantidades, Dblnumero As Decimal
        Impor = 0
        Grava = 0
        Tota = 0
        ' TablaIva is reloaded on each call, so IMPORTE accumulations from earlier calls are
        ' discarded.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim Filas, fil2 As Integer
        Dim registroIVA, TotalIva, Coheficiente, Poriva As Decimal
        Dim Dblote As Decimal
        Filas = detVentas.Rows.Count
        Dim total2, cantotal As Decimal
        ' The upper bound is read once when the loop starts, so reusing Filas as the counter still
        ' covers every row; with no rows the loop body never runs.
        For Filas = 1 To Filas
            Dblnumero = Nothing
            registroIVA = 0
            Dblnumero = detVentas.Rows(Filas - 1)("Exenta")
            Exta = Exta + Dblnumero
            Dblnumero = detVentas.Rows(Filas - 1)("Gravada")
            Grava = Grava + Dblnumero
            Dblnumero = Nothing
            Dblnumero = detVentas.Rows(Filas - 1)("Iva")
            iva = iva + Dblnumero
            ' Rows with Descuentolinea of 100 are excluded from every discount sum.
            If (detVentas.Rows(Filas - 1)("Iva") > 0) And (detVentas.Rows(Filas - 1)("Descuentolinea") <> 100) Then
                descuentogra = descuentogra + detVentas.Rows(Filas - 1)("Descuento")
            End If
            If (detVentas.Rows(Filas - 1)("Iva") = 0) And (detVentas.Rows(Filas - 1)("Descuentolinea") <> 100) Then
                descuentoexe = descuentoexe + detVentas.Rows(Filas - 1)("Descuento")
            End If
            If detVentas.Rows(Filas - 1)("descuentolinea") <> 100 Then
                Dblnumero = Nothing
                Dblnumero = detVentas.Rows(Filas - 1)("Descuento")
                total2 = total2 + Dblnumero
            End If
            Dblnumero = Nothing
            Dblnumero = detVentas.Rows(Filas - 1)("cantidad")
            cantotal = cantotal + Dblnumero
            fil2 = TablaIva.Rows.Count
            ' Each row's Gravada is added to the IMPORTE of every VAT-table row whose
            ' PORCENTAJEIVA equals the line's Poriva; a line whose rate is not in the table
            ' contributes to no bucket.
            For fil2 = 1 To fil2
                If detVentas.Rows(Filas - 1)("Poriva") = TablaIva.Rows(fil2 - 1)("PORCENTAJEIVA") Then
                    Dblote = 0
                    Dblote = TablaIva.Rows(fil2 - 1)("IMPORTE")
                    TablaIva.Rows(fil2 - 1)("IMPORTE") = Dblote + detVentas.Rows(Filas - 1)("Gravada")
                End If
            Next
            Dblnumero = Nothing
        Next

        TxtMoneda7.Text = Exta
        TxtMoneda8.Text = Grava
        TxtMoneda26.Text = cantotal
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        TotalIva = 0
        total2 = Math.Round(total2, canDecimales)
        TxtMoneda10.Text = total2
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Dblnumero = Nothing
        ' TxtMoneda9 is exempt plus taxed plus the discount sum, whatever sign the discount column
        ' carries.
        Dblnumero = Exta + Grava + total2
        TxtMoneda9.Text = Dblnumero
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TotalIva = 0
        Filas = TablaIva.Rows.Count
        ' VAT is computed per rate and rounded per rate before summing; with TextBox11 at 1,
        ' amounts include tax, so 121 at a coefficient of 1.21 becomes 100, and 21% gives 21.
        For Filas = 1 To Filas
            If TablaIva.Rows(Filas - 1)("PORCENTAJEIVA") > 0 Then
                Coheficiente = TablaIva.Rows(Filas - 1)("COHEFICIENTE")
                Poriva = TablaIva.Rows(Filas - 1)("PORCENTAJEIVA")
                registroIVA = TablaIva.Rows(Filas - 1)("IMPORTE")
                If registroIVA > 0 Then
                    If TextBox11.Text = 1 Then
                        registroIVA = registroIVA / Coheficiente
                    End If
                    TotalIva = TotalIva + Math.Round((registroIVA * Poriva) / 100, canDecimales)
                End If
            End If
        Next
        iva = TotalIva
        Dim ivua As Decimal
        ' When TextBox11 is 0 the computed VAT is shown; otherwise the VAT box shows 0 because
        ' prices already include it.
        If TextBox11.Text = 0 Then
            iva = Math.Round(iva, canDecimales)
            TxtMoneda11.Text = iva
            ivua = iva
        Else
            iva = Math.Round(iva, canDecimales)
            TxtMoneda11.Text = 0
            ivua = 0
        End If
        TxtMoneda11.Text = ivua
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Dim String10 As String = iva
        ' Converts a comma-decimal string to dot-decimal, for example "1234,56" to "1234.56"; this
        ' assumes the current culture uses a comma as the decimal separator.
        String10 = String10.Replace(".", "")
        String10 = String10.Replace(",", ".")
        TxtMoneda11.Tag = String10
        ' Net taxed amount stored in TxtMoneda8.Tag is gravada minus VAT plus the discount sum,
        ' for example 121 − 21 + 0 = 100.
        Impor = CDec(TxtMoneda8.Text) - iva + total2
        Dim STring8 As String = Impor
        STring8 = Math.Round(CDec(STring8), canDecimales)
        STring8 = STring8.Replace(".", "")
        STring8 = STring8.Replace(",", ".")
        TxtMoneda8.Tag = STring8
        Tota = TxtMoneda7.Text
        Dim string7 As String = Tota
        string7 = Math.Round(CDec(string7), canDecimales)
        string7 = string7.Replace(".", "")
        string7 = string7.Replace(",", ".")
        TxtMoneda7.Tag = string7
        ' The grand total adds ivua, so VAT only increases it when TextBox11 is 0.
        Dblnumero = Exta + Grava + ivua
        TxtMoneda12.Text = Dblnumero
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub
    ''' <summary>
    ''' Builds TablaDescuento with one row per distinct PorDesc value in detVentas, numbered from 1
    ''' in Lin and with Importe set to 0.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim CODCOLOR As New DataColumn("Lin", GetType(Long))
        Dim CODPORCENTAJE As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim NOMCOLOR As New DataColumn("Importe", GetType(String))
        TablaDescuento.Columns.Add(CODCOLOR)
        TablaDescuento.Columns.Add(CODPORCENTAJE)
        TablaDescuento.Columns.Add(NOMCOLOR)
        Dim Filas, filasTablaDes As Integer
        Dim valTablaDes As Boolean = False
        For Filas = 1 To detVentas.Rows.Count
            valTablaDes = False
            ''''para ver que no se repita en la tabla..
            If TablaDescuento.Rows.Count > 0 Then
                For filasTablaDes = 1 To TablaDescuento.Rows.Count
                    If detVentas.Rows(Filas - 1)("PorDesc") = TablaDescuento.Rows(filasTablaDes - 1)("PORCENTAJEDESCUENTO") Then
                        valTablaDes = True
                    End If
                Next
            End If
            If valTablaDes = False Then

                Dim NEW_ROW As DataRow
                ' Lin is the new row's one-based position, so with two rows already present the
                ' new one gets 3 and is then addressed at index 2.
                Dim nfila As Integer = TablaDescuento.Rows.Count + 1
                NEW_ROW = TablaDescuento.NewRow()
                NEW_ROW("Lin") = nfila
                TablaDescuento.Rows.Add(NEW_ROW)
                TablaDescuento.Rows(nfila - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(Filas - 1)("PorDesc")
                TablaDescuento.Rows(nfila - 1)("IMPORTE") = 0
            End If
        Next
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Recomputes the line amount after the price box is left, only while a save or modify-save is
    ''' pending.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
            ' Empty quantity, price or discount boxes are set to 0 so the Decimal conversions
            ' below do not fail.
            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda29.Text.Length = 0 Then
                TxtMoneda29.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then
                TxtMoneda4.Text = 0
            End If
            Dim cantidad As Decimal = TxtMoneda3.Text
            Dim precio1 As Decimal = TxtMoneda4.Text
            Dim descuentoLin As Decimal = TxtMoneda29.Text
            ' With ModificaPrecio 2 a price below the list price is replaced by precioventalista,
            ' and the line amount below is computed from that list price.
            If ModificaPrecio = 2 Then
                If precio1 < precioventalista Then
                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                    TxtMoneda4.TextoSQL(precioventalista)
                    precio1 = precioventalista
                    TxtMoneda4.Focus()
                End If
            End If
            ' TxtMoneda19 at 0 puts the amount in the exempt box TxtMoneda5, otherwise in the
            ' taxed box TxtMoneda6; for 3 units at 10 with 10% off both give 27.
            If TxtMoneda19.Text = 0 Then

                TxtMoneda5.TextoSQL(Math.Round(cantidad * (precio1 - (precio1 * descuentoLin / 100)), canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                ' In the taxed branch the per-unit discount is rounded to canDecimales before
                ' subtracting, so results can differ from the exempt branch by rounding.
                TxtMoneda6.TextoSQL(Math.Round(cantidad * (precio1 - (Math.Round(precio1 * descuentoLin / 100, canDecimales))), canDecimales))
                Dim redondeo As Decimal
                redondeo = Math.Round(cantidad * (precio1 - precio1 * descuentoLin / 100), canDecimales)

            End If
            ' An empty rate in TxtMoneda1 makes pre zero, so the line is cleared as if the product
            ' had no price.
            If TxtMoneda1.Text.Length = 0 Then
                cotizacionMP = 0
            Else
                cotizacionMP = TxtMoneda1.Text
            End If
            Dim pre As Decimal = precio1 * cotizacionMP
            If pre <= 0 Then
                Mensaje("Este producto no tiene precio...Verifique!!!")
                limpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus from the discount box to the VAT box; a zero character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' MakeTotales rebuilds TxtMoneda10 from the detail rows, so a typed value there is replaced by
    ''' the computed discount sum.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets the instalment count and every payment-entry box, then returns focus to the count.
    ''' </summary>
    Private Sub LimpiaFormaPago()

        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()


    End Sub
    ''' <summary>
    ''' Clears only the per-instalment amount, the due-date box and TextBox25, keeping the
    ''' instalment count.
    ''' </summary>
    Private Sub Limpiardetallepago()

        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

    End Sub
    ''' <summary>
    ''' The text of textfocus2 works as a step marker; because the first branch changes it before
    ''' the second test, a value of "linea" runs both steps in one call.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Defines the schema of detCobranza, one row per instalment; the Function returns Nothing, so
    ''' callers use the detCobranza field.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        'creo columnas.
        Dim Codarticulo As New DataColumn("Lin", GetType(Long))
        Dim famArticulo As New DataColumn("Cuota", GetType(Long))
        Dim nomArticulo As New DataColumn("Importe", GetType(String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))
        ''Agrego las columnas al datset. 
        detCobranza.Columns.Add(Codarticulo)
        detCobranza.Columns.Add(famArticulo)
        detCobranza.Columns.Add(nomArticulo)
        detCobranza.Columns.Add(Vencimiento)
    End Function

End Class
End Namespace
