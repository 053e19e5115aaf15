' Sets how many decimals the form's currency boxes show, loads the default VAT rate and the
' price-priority code through short-lived data bindings, loads a clicked detail line for editing,
' and recomputes the footer totals from the detVentas detail table. MakeTotales sums each line's
' exempt, taxed, discount and quantity values and groups taxed amounts by VAT percentage in
' TablaIva. It then writes the totals into TxtMoneda7 to 12 and 26, with dot-decimal copies in
' several Tag properties. Rounding in MakeTotales uses canDecimales, which DecimalMoneda sets.
Imports Funcion
Imports vbWindowsUI.vbWindowsUI

Imports SentVentas
Imports SentEmpresa
Imports SentIva
Imports SentConfiguracion

'' Contiene el procedimiento para decimales, normales y precios
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    Public Sub DecimalMoneda()

        ' DECIMALES for the currency whose NUMMONEDA is in TextBox6 decides precision: a value of
        ' 0 means whole units, and any other value switches to CANDECIMALESIMPORTE.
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
        ' These four boxes stay at 2 decimals whatever the sale currency is.
        TxtMonedaTemp2.TxtMonedaDecimales = 2

        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2


    End Sub

    Public Sub DecimalCotizacion()

        ' The exchange-rate boxes TxtMoneda1 and TxtMoneda2 follow the company's
        ' principal-currency setting rather than the sale currency.
        If sentFuncion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub

    Public Sub DecimalCotizacionProducto()

        ' The DECIMALES value is used directly as a Boolean, so any nonzero value counts as true;
        ' in that case TxtMoneda18 gets 5 decimals, otherwise all three boxes fall back to 2.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If

    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)

        ' Same lookup as above, by the given currency code; here the false case gives 0 decimals
        ' instead of 2.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If

    End Sub

    Private Sub IvaPredeterminado()
        Try

            Dim ds, dsRecorrer As New DataSet

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            ' Binding TextBox12.Text to Table.CODIVA copies the default VAT code into the box so
            ' that Val can read it on the next line.
            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            dsRecorrer = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsRecorrer, "Table.PORCENTAJEIVA")) ' Poriva 
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsRecorrer, "Table.COHEFICIENTE")) ' Poriva
            ' The bindings are dropped right after filling, so both boxes keep the loaded rate and
            ' coefficient as plain text, no longer tied to dsRecorrer.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlClient.SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Finally runs on success and on failure, so an empty percentage box always raises the
            ' warning.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet
            TextBox14.DataBindings.Clear()
            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' The priority code is bound to Tag, not Text, so it is stored without being
            ' displayed.
            TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD")) ' Codprioridad 
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown

        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim grilla As System.Windows.Forms.DataGrid
        Dim hti As System.Windows.Forms.DataGrid.HitTestInfo
        Dim args As System.EventArgs = Nothing

        ' When saving is disabled there is no editable sale, so a click only moves focus to the
        ' New button.
        If Not Me.cmdGrabar.Enabled Then
            Me.cmdNuevo.Focus()
        Else
            Try
                grilla = CType(sender, System.Windows.Forms.DataGrid)
                hti = grilla.HitTest(e.X, e.Y)
                ' The hit test turns the click position into a row index, and column 0 of that row
                ' is taken as the line number.
                Me.Linea = CInt(dgDetalle(hti.Row, 0))
                dgDetalle.Select(hti.Row)
                CargarLinea()
                If Not TextBox9.Enabled Then
                    ' A disabled TextBox9 never gets focus, so its Validated handler would not
                    ' fire by itself; it is called here with empty args.
                    TextBox9_Validated(Me, args)
                End If
            Catch ex As Exception
            Finally
                ' A click outside any row makes the indexing throw; the empty Catch ignores it,
                ' and focus still moves here.
                If Not TextBox9.Enabled Then
                    TxtMoneda29.Focus()
                Else
                    TxtMoneda32.Focus()
                End If
            End Try
        End If
    End Sub


    Private Sub MakeTotales()

        ' These form-level discount accumulators are reset on each call because the loop below
        ' adds to them.
        descuentogra = 0
        descuentoexe = 0
        Dim exe As Decimal = Nothing          ' Importe Total Exento de Iva
        Dim imp As Decimal                    ' Importe Neto Iva
        Dim ivap As Decimal = Nothing         ' Porcentaje de IVa Aplicado
        Dim ivatot As Decimal = Nothing       ' Total de Iva
        Dim ivaimp As Decimal                 ' Monto de IVa Aplicado
        Dim ivapor As Decimal                 ' Porcentaje de IVa Aplicado
        Dim ivacoe As Decimal                 ' Coheficiente de Iva
        Dim total As Decimal                  ' Total Costo
        Dim des As Decimal = Nothing          ' Total de Descuento en el Iva para el pie
        Dim gra As Decimal = Nothing
        Dim porivadev As Decimal
        Dim i As Integer
        Dim j As Integer
        Dim desc As Decimal = Nothing
        Dim AuxLinea As Decimal

        ' Costo Temporal para el Calculo del Neto despues del Descuento del Iva
        Dim ivatemp As Decimal

        ' Variable de Cantidad Detalle
        Dim Cant As Decimal = Nothing

        ' TablaIva is reloaded on every call, so its IMPORTE sums start again from what DsIva
        ' returns.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")

        Dim CantLeng As Integer = detVentas.Rows.Count()

        Dim CantLengIva As Integer
        For i = 1 To CantLeng
            AuxLinea = detVentas.Rows(i - 1)("Exenta")
            exe += AuxLinea
            AuxLinea = detVentas.Rows(i - 1)("Gravada")
            gra += AuxLinea
            AuxLinea = detVentas.Rows(i - 1)("Iva")
            ivatot = ivatot + AuxLinea
            ' Discounts split into a taxed pool (Iva > 0) and an exempt pool (Iva = 0); lines with
            ' Descuentolinea 100 are left out of both and out of desc.
            If (detVentas.Rows(i - 1)("Iva") > 0 And detVentas.Rows(i - 1)("Descuentolinea") <> 100) Then
                descuentogra = descuentogra + detVentas.Rows(i - 1)("Descuento")
            End If
            If (detVentas.Rows(i - 1)("Iva") = 0 And detVentas.Rows(i - 1)("Descuentolinea") <> 100) Then
                descuentoexe = descuentoexe + detVentas.Rows(i - 1)("Descuento")
            End If
            If (detVentas.Rows(i - 1)("descuentolinea") <> 100) Then
                AuxLinea = detVentas.Rows(i - 1)("Descuento")
                desc = desc + AuxLinea
            End If

            AuxLinea = detVentas.Rows(i - 1)("cantidad")
            Cant = Cant + AuxLinea

            ' Agrupamiento de los iva en la nueva tabla
            CantLengIva = TablaIva.Rows.Count()
            j = 1
            Do While j <= CantLengIva

                ' A line's Gravada is added to each TablaIva row with the same percentage; lines
                ' at 21 with Gravada 100 and 50 leave 150 on the 21 row.
                If detVentas.Rows(i - 1)("Poriva") = TablaIva.Rows(j - 1)("PORCENTAJEIVA") Then
                    AuxLinea = TablaIva.Rows(j - 1)("IMPORTE")
                    TablaIva.Rows(j - 1)("IMPORTE") = AuxLinea + detVentas.Rows(i - 1)("Gravada")
                End If
                j += 1
            Loop


            AuxLinea = 0

        Next

        TxtMoneda7.Text = exe
        TxtMoneda8.Text = gra
        TxtMoneda26.Text = Cant
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ivatemp = 0
        desc = Math.Round(desc, canDecimales)
        TxtMoneda10.Text = desc
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        ' Calculo del Total
        AuxLinea = 0
        ' The total in TxtMoneda9 is exempt plus taxed plus discount.
        AuxLinea = exe + gra + desc
        TxtMoneda9.Text = AuxLinea
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        ' Funcion de Calculo espiciico para Iva de la siguiente manera recorre el 
        ' detalle de Productos y va sumando por cada codigo de Iva el Importe de la
        ' linea correspondiente en la tabla que contiene exactamente las diferentes 
        ' posibilidades de Iva del detalle


        CantLeng = TablaIva.Rows.Count()
        ivatemp = 0
        For j = 1 To CantLeng
            ' Only positive rates produce VAT. When TextBox11 is 1, IMPORTE is treated as
            ' tax-included and divided by the coefficient first: 121 / 1.21 = 100, and 21% of that
            ' is 21. Each rate's VAT is rounded to canDecimales before it is summed.
            If TablaIva.Rows(j - 1)("PORCENTAJEIVA") > 0 Then
                ivacoe = TablaIva.Rows(j - 1)("COHEFICIENTE")
                ivapor = TablaIva.Rows(j - 1)("PORCENTAJEIVA")
                imp = TablaIva.Rows(j - 1)("IMPORTE")

                If imp > 0 Then
                    If TextBox11.Text = 1 Then
                        imp = imp / ivacoe
                    End If
                    ivatemp = ivatemp + Math.Round(imp * ivapor / 100, canDecimales)
                End If
            End If


        Next
        ' The per-line Iva sum built in the first loop is discarded here and replaced by the
        ' grouped calculation.
        ivatot = ivatemp

        ' With TextBox11 at 0 the VAT is shown and added to the grand total; otherwise TxtMoneda11
        ' and ivaimp are 0, but the rounded VAT still goes to TxtMoneda11.Tag.
        If TextBox11.Text = 0 Then
            ivatot = Math.Round(ivatot, canDecimales)
            TxtMoneda11.Text = ivatot
            ivaimp = ivatot
        Else
            ivatot = Math.Round(ivatot, canDecimales)
            TxtMoneda11.Text = 0
            ivaimp = 0
        End If

        TxtMoneda11.Text = ivaimp
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Dim temporal As String
        ' The string uses the current culture. Removing the dots and then turning commas into dots
        ' makes "1.234,56" into "1234.56".
        temporal = ivatot
        temporal = temporal.Replace(".", "")
        temporal = temporal.Replace(",", ".")
        TxtMoneda11.Tag = temporal
        ' Net taxed amount = taxed total − VAT + discount; with 121 taxed, 21 VAT and no discount
        ' it stores 100 in TxtMoneda8.Tag.
        total = CDec(TxtMoneda8.Text) - ivatot + desc
        Dim temptotal As String
        temptotal = total
        temptotal = Math.Round(CDec(temptotal), canDecimales)
        temptotal = temptotal.Replace(".", "")
        temptotal = temptotal.Replace(",", ".")
        TxtMoneda8.Tag = temptotal

        Dim temptotal2 As String
        temptotal2 = CDec(TxtMoneda7.Text)
        temptotal2 = Math.Round(CDec(temptotal2), canDecimales)
        temptotal2 = temptotal2.Replace(".", "")
        temptotal2 = temptotal2.Replace(",", ".")
        TxtMoneda7.Tag = temptotal2

        ' The grand total includes VAT only when ivaimp was set above, that is, when TextBox11 is
        ' 0.
        AuxLinea = exe + gra + ivaimp
        TxtMoneda12.Text = AuxLinea
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

    End Sub

    ''' <summary>
    ''' Rebuilds TablaDescuento from scratch, with one row per distinct PorDesc value in detVentas
    ''' and Importe set to 0; an empty detail leaves it with columns only.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim linItem As New DataColumn("Lin", GetType(Long))
        Dim codItem As New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim impItem As New DataColumn("Importe", GetType(String))

        TablaDescuento.Columns.Add(linItem)
        TablaDescuento.Columns.Add(codItem)
        TablaDescuento.Columns.Add(impItem)

        Dim noqry As Boolean = False
        Dim i, j As Integer

        For i = 1 To detVentas.Rows.Count()
            noqry = False

            If TablaDescuento.Rows.Count > 0 Then
                For j = 1 To TablaDescuento.Rows.Count()
                    ' PorDesc is compared against a String column, so equal values are found
                    ' through VB's loose comparison.
                    If detVentas.Rows(i - 1)("PorDesc") = TablaDescuento.Rows(j - 1)("PORCENTAJEDESCUENTO") Then
                        noqry = True
                    End If
                Next
            End If

            If noqry = False Then
                ' Lin numbers rows in order of first appearance, so PorDesc values 10, 10, 5 give
                ' rows (1, "10") and (2, "5").
                Dim nuevaLinea As Integer = TablaDescuento.Rows.Count + 1
                Dim fila As DataRow = TablaDescuento.NewRow()
                fila("Lin") = nuevaLinea
                TablaDescuento.Rows.Add(fila)
                TablaDescuento.Rows(nuevaLinea - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1)("PorDesc")
                TablaDescuento.Rows(nuevaLinea - 1)("IMPORTE") = 0
            End If


        Next

    End Sub

End Class
End Namespace
