' Works out the currency, exchange rates, VAT and price priority for a sales form, and computes
' its totals from the detail rows. The default-currency loaders set TextBox6 and codmoneda first,
' then run DecimalCotizacion, DecimalMoneda and MonedaCotizacion, which read what was just set.
' Several lookups copy a value into a control through a temporary binding and then remove the
' binding, so the control keeps the text without staying tied to the data set. MakeTotales and
' creaTablaDescuento read the detVentas table and shared form fields such as canDecimales,
' TablaIva and TablaDescuento.
Imports TxtMoneda

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    Private Sub MonedaPredeterminadaDetalle()
        '========================================================
        Try
            Dim data As New DataSet
            ' Asks for the currency row ordered by PRIORIDAD and reads its number, description and
            ' code from the "Table" table of the returned data set.
            data = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", data, "Table." & "DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", data, "Table." & "NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", data, "Table." & "CODMONEDA"))
            ' codmoneda comes from the bound Tag, so the binding has to push its value before this
            ' conversion; an empty or non-numeric Tag throws here and the Catch below resets the
            ' currency fields.
            codmoneda = CLng(TextBox6.Tag)
            ' The order matters: DecimalMoneda looks up decimals by TextBox6.Text, and
            ' MonedaCotizacion looks up rates by TextBox6.Tag and the date in TextBox5.
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            ' Any failure leaves the currency as code 0 with empty number and description, and no
            ' rate lookup runs.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub
    Private Sub MonedaPredeterminadaMayorista()
        '========================================================
        Try
            ' Uses the fixed currency number "DL" and not the priority default, then resolves its
            ' code and description with two separate lookups.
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
    Private Sub MonedaCotizacion()
        '========================================================
        Try
            Dim data As New DataSet

            ' Gets the buy and sell rates of both rate pairs for the current currency at the date
            ' in TextBox5.
            data = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()


            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' Each radio button carries one rate in its Tag, so the user's choice of button can
            ' later supply a rate without a new query.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", data, "Table.Cotizacion2Compra"))

            ' The sell rate of each pair is the starting choice, and its value is copied into the
            ' matching rate box.
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            ' TextoSQL is called with the box's own text after every assignment in this file, just
            ' before the value is used.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", data, "Table." & "MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", data, "Table." & "MONEDA2"))

        Catch
        Finally
            ' This check also runs after an exception, so a failed query and a missing rate for
            ' the date both end in the same warning.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox5.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        '========================================================
        Dim data As New DataSet
        ' Looks up the rates of the given currency (not the form's currency) and keeps only the
        ' first sell rate, in TxtMoneda24.
        data = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", data, "Table." & "Cotizacion1Venta"))
        ' Clearing right after adding leaves the bound value in the text while detaching the
        ' control from the data set.
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    Public Sub CotizacionMonedaProducto()
        '===================================================================
        Dim data As New DataSet
        ' Same lookup as CotizacionMonedaPrecio, but for the currency code held in TextBox10.Tag,
        ' with the result in TxtMoneda15.
        data = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", data, "Table." & "Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    Public Sub DecimalMoneda()
        '======================================================================================================
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        ' A currency whose DECIMALES value is 0 shows amounts with no decimals; any other value
        ' gives CANDECIMALESIMPORTE decimals.
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        ' canDecimales is also the rounding precision used by MakeTotales, so changing the
        ' currency changes how totals are rounded.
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
        ' These four boxes keep two decimals whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
    Public Sub DecimalCotizacion()
        '======================================================================================================
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub
    Public Sub DecimalCotizacionProducto()
        '======================================================================================================
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            ' Without decimals for the currency, these three boxes still keep two decimals, unlike
            ' DecimalPrecio, which drops to 0.
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub
    Public Sub DecimalPrecio(ByVal moneda As Long)
        '======================================================================================================
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub IvaPredeterminado()
        '========================================================
        Try
            Dim data As New DataSet
            Dim Recorrer As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            ' The default VAT is the IVA row ordered by PRIORIDAD; only its code is taken, and it
            ' is then used to read the rate and coefficient.
            data = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", data, "Table." & "CODIVA"))

            ' Val turns an empty or non-numeric code into 0 instead of throwing.
            Recorrer = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", Recorrer, "Table." & "PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", Recorrer, "Table." & "COHEFICIENTE"))
            ' The bindings are dropped right after they fill the boxes, so the rate and
            ' coefficient stay as plain text.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            ' An empty rate box after the lookup means no default VAT was found.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        '========================================================
        Try
            Dim data As New DataSet
            TextBox14.DataBindings.Clear()
            ' Gets the price-priority order; only its code is kept, in TextBox14.Tag.
            data = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)

            TextBox14.DataBindings.Add(New Binding("tag", data, "Table." & "CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Runs even after an error; an unset Tag compares equal to 0 in VB, so a failed lookup
            ' also gives this warning.
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        '========================================================
        ' Borrar un detalle
        '========================================================
        If e.KeyCode = Keys.Delete Then
            ' Confirming only shows a message; no row is removed from detVentas here.
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If


        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        '========================================================
        ' Detectar que fila se hizo click en el Detalle
        '========================================================
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Try
                Dim dg As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                ' Linea takes the value in column 0 of the clicked row, which CargarLinea then
                ' uses to load the line for editing.
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()

                If TextBox9.Enabled = False Then
                    ' When TextBox9 is locked, its validation handler is run directly so the
                    ' loaded line goes through the same steps as typed input.
                    TextBox9_Validated(Me, Nothing)
                End If
            Catch
            Finally
                ' Focus moves even if the hit test or the load failed, because the empty Catch
                ' swallows the error.
                If TextBox9.Enabled = False Then
                    TxtMoneda29.Focus()
                Else
                    TextBox9.Focus()
                End If
            End Try
        End If
    End Sub
    Private Sub MakeTotales()
        '========================================================
        ' Hace los Totales
        '========================================================
        Dim Exenta, Exento, Gravada, Iva As Decimal
        ' The two discount totals are form fields, split between lines that carry VAT (gravada)
        ' and lines that do not (exenta).
        descuentogra = 0
        descuentoexe = 0
        Dim Total, TotalIva, Cantidad, IvaTotal, TotalDescuento As Decimal
        TotalDescuento = 0
        Dim i, j As Integer
        Dim TotalItem As Decimal
        Dim ImpIva5 As String
        Dim imL, imGT As String
        ' TablaIva is fetched again on each call, so the per-rate taxed amounts below add to the
        ' values of a new table, not to earlier totals.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")

        For i = 1 To detVentas.Rows.Count
            TotalItem = detVentas.Rows(i - 1).Item("Exenta")
            Exenta += TotalItem
            TotalItem = detVentas.Rows(i - 1).Item("Gravada")
            Gravada += TotalItem
            TotalItem = detVentas.Rows(i - 1).Item("Iva")
            Iva += TotalItem

            ' Lines with a 100 percent line discount are left out of every discount total, but
            ' their Exenta, Gravada, Iva and quantity are still added.
            If detVentas.Rows(i - 1).Item("Iva") > 0 And Not detVentas.Rows(i - 1).Item("Descuentolinea") = 100 Then
                descuentogra += detVentas.Rows(i - 1).Item("Descuento")
            End If

            If detVentas.Rows(i - 1).Item("Iva") = 0 And Not detVentas.Rows(i - 1).Item("Descuentolinea") = 100 Then
                descuentoexe += detVentas.Rows(i - 1).Item("Descuento")
            End If

            If Not detVentas.Rows(i - 1).Item("descuentolinea") = 100 Then
                TotalItem = detVentas.Rows(i - 1).Item("Descuento")
                TotalDescuento += TotalItem
            End If

            TotalItem = detVentas.Rows(i - 1).Item("cantidad")
            Cantidad += TotalItem

            For j = 1 To TablaIva.Rows.Count
                ' Adds the line's taxed amount to the TablaIva row whose rate matches the line's
                ' rate; a line whose rate is in no row adds nothing there.
                If detVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(j - 1).Item("PORCENTAJEIVA") Then
                    TotalItem = TablaIva.Rows(j - 1).Item("IMPORTE")
                    TablaIva.Rows(j - 1).Item("IMPORTE") = TotalItem + detVentas.Rows(i - 1).Item("Gravada")
                End If
            Next
            TotalItem = 0
        Next

        TxtMoneda7.Text = Exenta
        TxtMoneda8.Text = Gravada
        TxtMoneda26.Text = Cantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        IvaTotal = 0

        TotalDescuento = Math.Round(TotalDescuento, canDecimales)
        TxtMoneda10.Text = TotalDescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TotalItem = 0

        ' Gross amount before discounts: exempt plus taxed plus the rounded discount total.
        TotalItem = Exenta + Gravada + TotalDescuento
        TxtMoneda9.Text = TotalItem
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        IvaTotal = 0

        For j = 1 To TablaIva.Rows.Count
            If TablaIva.Rows(j - 1).Item("PORCENTAJEIVA") > 0 Then
                Dim Uno As Decimal
                Uno = TablaIva.Rows(j - 1).Item("COHEFICIENTE")
                Dim Dos As Decimal
                Dos = TablaIva.Rows(j - 1).Item("PORCENTAJEIVA")
                Dim Imp As Decimal
                Imp = TablaIva.Rows(j - 1).Item("IMPORTE")
                If Imp > 0 Then
                    ' When TextBox11 is 1 the taxed amounts include VAT, so the net is taken out
                    ' first: 121 at coefficient 1.21 gives 100, and 21 percent of it gives 21.
                    ' When it is 0, 100 at 21 percent gives 21 directly.
                    If CDbl(TextBox11.Text) = 1 Then
                        Imp = Imp / Uno
                    End If

                    ' Each rate is rounded on its own before adding, so the VAT total can differ
                    ' from rounding the sum once.
                    IvaTotal += Math.Round((Imp * Dos / 100), canDecimales)
                End If
            End If
        Next
        ' The VAT added per row in the loop above is replaced by the value worked out per rate.
        Iva = IvaTotal

        ' The VAT box shows the amount only when prices exclude VAT (TextBox11 = 0); otherwise it
        ' shows 0 and the grand total adds no VAT.
        If CDbl(TextBox11.Text) = 0 Then
            Iva = Math.Round(Iva, canDecimales)
            TxtMoneda11.Text = Iva
            TotalIva = Iva
        Else
            Iva = Math.Round(Iva, canDecimales)
            TxtMoneda11.Text = 0
            TotalIva = 0
        End If
        TxtMoneda11.Text = TotalIva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        imL = CStr(Iva)
        ' The Tag versions use a period as decimal mark with no group separators: "1.234,56"
        ' becomes "1234.56".
        imL = imL.Replace(".", "")
        imL = imL.Replace(",", ".")
        TxtMoneda11.Tag = imL


        ' Taxed net: taxed amount minus VAT plus the discount total, rounded and stored in the Tag
        ' format of TxtMoneda11.
        Total = CDec(TxtMoneda8.Text) - Iva + TotalDescuento
        ImpIva5 = CStr(Total)
        ImpIva5 = Math.Round(CDec(ImpIva5), canDecimales)
        ImpIva5 = ImpIva5.Replace(".", "")
        ImpIva5 = ImpIva5.Replace(",", ".")
        TxtMoneda8.Tag = ImpIva5

        Exento = TxtMoneda7.Text
        imGT = CStr(Exento)
        imGT = Math.Round(CDec(imGT), canDecimales)
        imGT = imGT.Replace(".", "")
        imGT = imGT.Replace(",", ".")
        TxtMoneda7.Tag = imGT

        ' The grand total adds TotalIva, which is 0 when prices already include VAT.
        TotalItem = Exenta + Gravada + TotalIva
        TxtMoneda12.Text = TotalItem
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub
    Private Sub creaTablaDescuento()
        '==============================================================================================
        Dim j As Integer
        ' The table is rebuilt from empty on each call, with one row per distinct PorDesc value
        ' among the detail lines.
        TablaDescuento = New DataTable("TablaDescuento")
        Dim column1 As New DataColumn("Lin", GetType(System.Int64))
        Dim column2 As New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))
        Dim column3 As New DataColumn("Importe", GetType(System.String))
        TablaDescuento.Columns.Add(column1)
        TablaDescuento.Columns.Add(column2)
        TablaDescuento.Columns.Add(column3)

        Dim ExisteDesc As Boolean = False
        Dim i As Integer
        For i = 1 To detVentas.Rows.Count
            ExisteDesc = False

            If TablaDescuento.Rows.Count > 0 Then
                For j = 1 To TablaDescuento.Rows.Count
                    ' PorDesc is compared with the string column PORCENTAJEDESCUENTO, so matching
                    ' follows VB's rules for comparing a value with a string.
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(j - 1).Item("PORCENTAJEDESCUENTO") Then
                        ExisteDesc = True
                    End If
                Next
            End If

            If Not ExisteDesc Then
                Dim RowLinea As DataRow
                ' Lin numbers rows from 1 in the order the discount percentages first appear;
                ' Importe starts at 0 and is not filled in here.
                Dim Correl As Int32 = TablaDescuento.Rows.Count + 1
                RowLinea = TablaDescuento.NewRow
                RowLinea("Lin") = Correl
                TablaDescuento.Rows.Add(RowLinea)
                TablaDescuento.Rows(Correl - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(Correl - 1).Item("IMPORTE") = 0
            End If
        Next
    End Sub
End Class
End Namespace
