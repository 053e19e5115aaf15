' Fills a sales-quote form's currency, exchange-rate, VAT and price-priority fields from database
' lookups, and recomputes the quote totals from its detail table. MonedaPredeterminadaMayorista
' fixes the currency, resolves its code and description, sets decimal counts, and then loads that
' day's rates through MonedaCotizacion, which reads TextBox6.Tag and the date in TextBox5. Several
' routines bind a control to a returned DataSet and then clear the binding, so the control keeps
' the fetched value as plain text. MakeTotales rebuilds the per-line discount table with
' creaTablaDescuento and then sums the detail rows into the total fields, rounding with the
' canDecimales value that DecimalMoneda sets.
Option Compare Text

Imports System.Data.SqlClient

Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

#Region "Moneda y Cotización "

    ''' <summary>
    ''' Order matters here. Tag must hold the currency code before MonedaCotizacion reads it, and
    ''' the decimal counts are set before the rate fields are filled. A failed lookup or conversion
    ''' resets the currency fields to empty with Tag 0. Errors inside MonedaCotizacion never reach
    ''' this Catch, because that routine swallows its own.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()

        Try
            TextBox6.Text = "DL"

            ' The lookup matches on NUMMONEDA using the text "DL" and returns CODMONEDA. CLng on
            ' the next lines throws if the result is not numeric, which sends control to the
            ' Catch.
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)

            codmoneda = CLng(TextBox6.Tag)

            ' Both calls must come after TextBox6 is filled. DecimalMoneda reads TextBox6.Text,
            ' and both set decimal counts on fields that MonedaCotizacion and MakeTotales fill
            ' afterwards.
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
    ''' Fetches the rate row for the currency in TextBox6.Tag on the date in TextBox5.Text. The four
    ''' rate columns are bound to the radio buttons' Tag, and the two selling rates are copied into
    ''' TxtMoneda1 and TxtMoneda2.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet
            dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), TextBox5.Text)

            ' Existing bindings are cleared first because WinForms rejects a second binding on the
            ' same control property, and this routine can run again for a new currency or date.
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

            ' Tag is read right after binding, so it holds the value from the current row of the
            ' returned table.
            TxtMoneda1.Text = CStr(rbCotizacion1Venta.Tag)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = CStr(rbCotizacion2Venta.Tag)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA2"))
        Catch
        Finally
            ' Finally runs even after a swallowed exception. A failed lookup therefore also
            ' produces the missing-rate warning whenever either rate box is still empty.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " + TextBox5.Text + " , por favor ingrese una")
        End Try

    End Sub
    ''' <summary>
    ''' The value is bound and then immediately unbound, which leaves selling rate 1 for the given
    ''' currency id and quote date as static text in TxtMoneda24. There is no Try, so lookup errors
    ''' propagate to the caller.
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
    ''' Works the same way as CotizacionMonedaPrecio, but uses the product's currency code held in
    ''' TextBox10.Tag and writes to TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim dsCotizacionProducto As New DataSet
        dsCotizacionProducto = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox10.Tag), TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacionProducto, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    ''' <summary>
    ''' The DECIMALES value of the currency whose number is in TextBox6.Text decides the decimal
    ''' count. Zero shows amounts as whole numbers, and any other value uses CANDECIMALESIMPORTE.
    ''' canDecimales is also the rounding precision in MakeTotales. A non-numeric lookup result
    ''' makes CInt throw to the caller.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True))
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If

        TxtMoneda3.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda4.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda5.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda6.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda7.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda8.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda9.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda10.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda11.TxtMonedaDecimales = CStr(canDecimales)
        TxtMoneda12.TxtMonedaDecimales = CStr(canDecimales)
        TxtMonedaTemp.TxtMonedaDecimales = CStr(canDecimales)
        TxtMonedaTemp2.TxtMonedaDecimales = CStr(canDecimales)
        TxtMonedaTemp3.TxtMonedaDecimales = CStr(canDecimales)
        txtPrecio.TxtMonedaDecimales = CStr(canDecimales)
    End Sub
    ''' <summary>
    ''' The decimal count for the two rate fields depends on a company-wide setting, not on the
    ''' selected currency.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = CStr(0)
            TxtMoneda2.TxtMonedaDecimales = CStr(0)
        End If
    End Sub
    ''' <summary>
    ''' Unlike DecimalMoneda, the lookup key is CODMONEDA, taken from TextBox10.Tag. When the
    ''' currency allows decimals, TxtMoneda18 gets a fixed 5 places.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()

        If CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox10.Tag), EmpCodigo, True)) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CStr(5)
        Else
            TxtMoneda15.TxtMonedaDecimales = CStr(0)
            TxtMoneda18.TxtMonedaDecimales = CStr(0)
        End If
    End Sub
    ''' <summary>
    ''' Works the same way for an arbitrary currency code. It pairs with CotizacionMonedaPrecio,
    ''' which fills TxtMoneda24.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)

        If CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo, True)) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = CStr(0)
        End If
    End Sub

#End Region

#Region "Iva"
    ''' <summary>
    ''' Gets the top-PRIORIDAD VAT code into TextBox12, then fetches that code's percentage and
    ''' coefficient. Those two values are bound and unbound so they stay as static text. Only
    ''' SqlException is caught, so other errors propagate after Finally shows the warning.
    ''' </summary>
    Private Sub IvaPredeterminado()

        Try
            Dim dtPredeterminado As New DataSet
            Dim DsIva As New DataSet

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            dtPredeterminado = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dtPredeterminado, "Table.CODIVA"))

            ' Val returns 0 for empty or non-numeric text, so a missing default code still yields
            ' a lookup rather than a conversion error.
            DsIva = sentIva.DsRecorrerDescripcion2(CLng(Val(TextBox12.Text)), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", DsIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", DsIva, "Table.COHEFICIENTE"))

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)

        Finally
            If TxtMoneda22.Text = "" Then Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
        End Try

    End Sub
#End Region

#Region "Orden Prioridad "

    ''' <summary>
    ''' Binds TextBox14.Tag to the first CODPRIORIDAD of the price-priority order. Unlike the other
    ''' routines, the binding is left in place. Any exception is reported, and Finally then warns
    ''' when the resulting Tag equals 0.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim DsOrdenPrioridad As New DataSet

            TextBox14.DataBindings.Clear()

            DsOrdenPrioridad = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)

            TextBox14.DataBindings.Add(New Binding("tag", DsOrdenPrioridad, "Table.CODPRIORIDAD"))


        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then Mensaje("No existe orden en Precio Prioridad, por favor verifique")
        End Try
    End Sub

#End Region

#Region "Detalle "

    ''' <summary>
    ''' The Delete key in the detail grid first asks the user for confirmation.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", vbYesNo) = vbYes Then
                Mensaje("Borrando")

            End If

        End If
    End Sub
    ''' <summary>
    ''' While saving is disabled, a click only moves focus to cmdNuevo. Otherwise the hit-tested
    ''' row's first column becomes Linea, the row is selected and loaded with CargarLinea, and
    ''' TextBox9's validation runs again. A click outside any row gives Row −1, so the Item access
    ''' throws and the empty Catch ignores it.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Try
                Dim dtgeneral As DataGrid = CType(sender, DataGrid)
                Dim objHit As DataGrid.HitTestInfo = dtgeneral.HitTest(e.X, e.Y)

                Linea = CInt(dgDetalle.Item(objHit.Row, 0))
                dgDetalle.Select(objHit.Row)
                CargarLinea()

                TextBox9_Validated(Me, Nothing)


            Catch
            Finally

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reloads the VAT and discount data, rebuilds TablaDescuento, and accumulates per-line totals.
    ''' It then writes the exempt, taxable, quantity, discount, VAT and grand-total fields. TablaIva
    ''' and TablaDescuento are form-level tables mutated here, and IMPORTE in TablaIva accumulates
    ''' onto whatever the freshly loaded dataset holds.
    ''' </summary>
    Private Sub MakeTotales()

        dsIva2 = SentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        dsDescuento = SentVentas.DsDescuento(EmpCodigo)

        ' TxtMoneda3 is forced to 2 decimals here regardless of canDecimales.
        TxtMoneda3.TxtMonedaDecimales = CStr(2)
        creaTablaDescuento()
        Dim Total As Decimal, TotalExenta As Decimal, TotalGravada As Decimal, TotalIva As Decimal, IvaT As Decimal, Ivatemp As Decimal
        Dim i As Integer, j As Integer
        Dim canFilas As Integer, cadena As String, cadena2 As String
        Dim TotalDescuento As Decimal, PorcentajeDescuento As Decimal
        Dim TotalCantidad As Decimal, Cantidad As Decimal
        Dim ImporteGrav As Decimal


        canFilas = detPresupuestoVentas.Rows.Count
        ' The loop is 1-based, so every row access uses i − 1.
        For i = 1 To canFilas

            Ivatemp = CDec(detPresupuestoVentas.Rows(i - 1).Item("Exenta"))

            TotalExenta = TotalExenta + Ivatemp


            Ivatemp = CDec(detPresupuestoVentas.Rows(i - 1).Item("Gravada"))

            TotalGravada = TotalGravada + Ivatemp


            Ivatemp = CDec(detPresupuestoVentas.Rows(i - 1).Item("Iva"))

            TotalIva = TotalIva + Ivatemp

            Ivatemp = CDec(detPresupuestoVentas.Rows(i - 1).Item("Descuento"))

            TotalDescuento = TotalDescuento + Ivatemp
            Ivatemp = CDec(detPresupuestoVentas.Rows(i - 1).Item("cantidad"))

            TotalCantidad = TotalCantidad + Ivatemp
            Ivatemp = 0

            ' Adds the line's taxable amount to each VAT row whose PORCENTAJEIVA equals the line's
            ' Poriva. The comparison is late-bound on Object values.
            For j = 1 To TablaIva.Rows.Count

                If detPresupuestoVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(j - 1).Item("PORCENTAJEIVA") Then
                    Ivatemp = CDec(TablaIva.Rows(j - 1).Item("IMPORTE"))

                    TablaIva.Rows(j - 1).Item("IMPORTE") = Ivatemp + detPresupuestoVentas.Rows(i - 1).Item("Gravada")
                End If
            Next

            Ivatemp = 0
            ' creaTablaDescuento adds one row per detail line in the same order. Discount row j =
            ' i therefore belongs to detail line i and receives that line's taxable plus exempt
            ' amount. For example, Gravada 1000 and Exenta 500 give IMPORTE 1500.
            For j = 1 To TablaDescuento.Rows.Count

                If j = i Then
                    Ivatemp = CDec(TablaDescuento.Rows(j - 1).Item("IMPORTE"))
                    TablaDescuento.Rows(j - 1).Item("IMPORTE") = Ivatemp + detPresupuestoVentas.Rows(i - 1).Item("Gravada") + detPresupuestoVentas.Rows(i - 1).Item("Exenta")
                End If
            Next
        Next

        Ivatemp = TotalExenta + TotalGravada

        TxtMoneda9.Text = CStr(Ivatemp)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = CStr(TotalExenta)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = CStr(TotalGravada)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = CStr(TotalCantidad)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' Sums the discount over rows with a positive percentage. When Tipoventaneta = 0, the
        ' discount is a percentage of IMPORTE. For example, 1500 at 10% adds 150. Otherwise it is
        ' gross price times quantity minus GravadaBruta. For example, 200 × 3 = 600 with Grav 540
        ' adds 60. Percentages are stored as strings and converted at comparison.
        ImporteGrav = 0
        For j = 1 To TablaDescuento.Rows.Count
            If TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                PorcentajeDescuento = CDec(TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO"))
                If Tipoventaneta = 0 Then
                    Total = CDec(TablaDescuento.Rows(j - 1).Item("IMPORTE"))
                    If Total > 0 Then
                        ImporteGrav = ImporteGrav + Math.Round(((Total * PorcentajeDescuento) / 100), canDecimales)
                    End If
                Else
                    Total = CDec(TablaDescuento.Rows(j - 1).Item("Precio") * TablaDescuento.Rows(j - 1).Item("Cantidad"))
                    Total = sentFuncion.Ajuste(Total, canDecimales)
                    Cantidad = CDec(TablaDescuento.Rows(j - 1).Item("Grav"))
                    If Total > 0 Then
                        ImporteGrav = ImporteGrav + (Total - Cantidad)
                    End If
                End If

            End If
        Next

        TotalDescuento = ImporteGrav
        TotalDescuento = Math.Round(TotalDescuento, canDecimales)
        TxtMoneda10.Text = CStr(TotalDescuento)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        ' When TextBox11 is 0, the VAT is carried in ImporteGrav and added to the grand total.
        ' Otherwise it is only displayed.
        If CDbl(TextBox11.Text) = 0 Then
            TotalIva = sentFuncion.Ajuste(TotalIva, canDecimales)
            TxtMoneda11.Text = CStr(TotalIva)
            ImporteGrav = TotalIva
        Else
            TxtMoneda11.Text = CStr(sentFuncion.Ajuste(TotalIva, canDecimales))
            ImporteGrav = 0
        End If

        TotalIva = sentFuncion.Ajuste(TotalIva, canDecimales)
        ' Replaces TotalIva with the VAT contained in (taxable − discount) at a 10% surcharge,
        ' computed as x − x/1.1. For example, 1100 − 1000 = 100.
        TotalIva = sentFuncion.Ajuste(CDec(CDbl(TotalGravada - TotalDescuento) - CDbl(TotalGravada - TotalDescuento) / 1.1), canDecimales)
        ' Converts the comma-decimal string of the culture to dot-decimal form for Tag. For
        ' example, "100,5" becomes "100.5". This relies on the current culture using a comma as
        ' its decimal separator.
        cadena = CStr(TotalIva)
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        TxtMoneda11.Tag = cadena
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        ' In mode 1, net taxable is gross minus VAT. If TxtMoneda17 is 0, VAT is recomputed as
        ' gross/1.1 × 10%, ignoring the discount. For example, 1100/1.1 = 1000, giving VAT 100 and
        ' net 1000.
        If CDbl(TextBox11.Text) = 1 Then
            Total = TotalGravada - TotalIva
            If CDbl(TxtMoneda17.Text) = 0 Then
                TotalIva = CDec(Math.Round(CDbl(TotalGravada) / 1.1 * 10 / 100, canDecimales))
                Total = TotalGravada - TotalIva
                cadena = CStr(TotalIva)
                cadena = cadena.Replace(".", "")
                cadena = cadena.Replace(",", ".")
                TxtMoneda11.Tag = cadena
            End If
        Else
            Total = TotalGravada
        End If

        ' The net taxable amount goes only into TxtMoneda8.Tag in dot-decimal form.
        ' TxtMoneda8.Text keeps the gross taxable set earlier.
        Total = sentFuncion.Ajuste(Total, canDecimales)
        cadena2 = CStr(Total)
        cadena2 = cadena2.Replace(".", "")
        cadena2 = cadena2.Replace(",", ".")
        TxtMoneda8.Tag = cadena2

        ' Grand total is exempt + taxable + VAT (only when TextBox11 is 0) − discount. For
        ' example, 200 + 1100 + 100 − 60 = 1340.
        IvaT = TotalExenta + TotalGravada + ImporteGrav - TotalDescuento
        TxtMoneda12.Text = CStr(IvaT)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

    ''' <summary>
    ''' Rebuilds TablaDescuento from scratch on each call, with one row per detail line numbered
    ''' 1..n in Lin. Every value column is String, so MakeTotales converts back with CDec. IMPORTE
    ''' starts at 0 and is accumulated by MakeTotales.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")

        Dim dcLin As New DataColumn("Lin", GetType(Long))
        Dim dcPORCENTAJEDESCUENTO As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim dcImporte As New DataColumn("Importe", GetType(String))
        Dim dcGrav As New DataColumn("Grav", GetType(String))
        Dim dcPRECIO As New DataColumn("Precio", GetType(String))
        Dim dcCANTIDAD As New DataColumn("Cantidad", GetType(String))

        TablaDescuento.Columns.Add(dcLin)
        TablaDescuento.Columns.Add(dcPORCENTAJEDESCUENTO)
        TablaDescuento.Columns.Add(dcImporte)
        TablaDescuento.Columns.Add(dcGrav)
        TablaDescuento.Columns.Add(dcPRECIO)
        TablaDescuento.Columns.Add(dcCANTIDAD)

        Dim noEnc As Boolean

        noEnc = False
        Dim CanFilas As Integer, i As Integer, j As Integer
        CanFilas = detPresupuestoVentas.Rows.Count
        For i = 1 To CanFilas
            If TablaDescuento.Rows.Count > 0 Then
                Dim canDescuento As Integer
                canDescuento = TablaDescuento.Rows.Count
                For j = 1 To canDescuento
                    If detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") Then
                        noEnc = False

                    End If
                Next
            End If
            If noEnc = False Then
                Dim dtTablaDescuento As DataRow
                Dim numDescuento As Integer
                numDescuento = TablaDescuento.Rows.Count + 1
                dtTablaDescuento = TablaDescuento.NewRow()
                dtTablaDescuento("Lin") = numDescuento
                TablaDescuento.Rows.Add(dtTablaDescuento)
                TablaDescuento.Rows(numDescuento - 1)("PORCENTAJEDESCUENTO") = detPresupuestoVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(numDescuento - 1)("IMPORTE") = 0
                ' Grav, Precio and Cantidad hold the line's gross taxable amount, gross unit price
                ' and quantity, which the non-net discount branch of MakeTotales compares.
                TablaDescuento.Rows(numDescuento - 1)("Grav") = detPresupuestoVentas.Rows(i - 1).Item("GravadaBruta")
                TablaDescuento.Rows(numDescuento - 1)("Precio") = detPresupuestoVentas.Rows(i - 1).Item("precioventabruto")
                TablaDescuento.Rows(numDescuento - 1)("Cantidad") = detPresupuestoVentas.Rows(i - 1).Item("Cantidad")
            End If
        Next
    End Sub

#End Region
End Class
End Namespace
