' Builds the totals of the sales quote form from the detail lines in detPresupuestoVentas and
' writes them into the form's currency boxes. MakeTotalesbk first reloads the IVA table, then
' calls creaTablaDescuento to rebuild TablaDescuento from the same detail lines. A single pass
' over the lines then sums exempt, taxed, tax, discount and quantity values and accumulates
' amounts per tax rate and per discount row. Afterwards the discount total is recomputed from
' TablaDescuento, and TextBox11 and TxtMoneda17 decide how the tax and net amounts are derived.
' The grand total goes to TxtMoneda12.
Option Compare Text

Imports Funcion
Imports System.Data.SqlClient
Imports System.Math
Imports System.String
Imports SentVentas.Ventas


Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

#Region "totales"
    Private Sub MakeTotalesbk()
        Dim sumExenta As Decimal
        Dim sumgravada As Decimal
        Dim SumImporte As Decimal
        Dim subtotal As Decimal
        Dim sumdesc As Decimal
        Dim SumImporteDesc As Decimal
        Dim SumImporteGrav As Decimal
        Dim sumImportePrecio As Decimal
        Dim texto As String
        Dim textointerno As String
        Dim i As Integer
        Dim x As Integer
        Dim varDecimal As Decimal
        Dim filtro As String
        Dim criterio As String
        ' The IVA table is fetched again on every call, so the per-rate IMPORTE sums below add
        ' onto freshly loaded rows rather than onto a previous run's totals.
        dsIva2 = SentVentas.DsIva(PRINCIPAL.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        dsDescuento = SentVentas.DsDescuento(PRINCIPAL.EmpCodigo)
        TxtMoneda3.TxtMonedaDecimales = 2
        ' TablaDescuento must be rebuilt before the detail loop, because that loop adds into each
        ' row's IMPORTE, which starts at 0 here.
        Call creaTablaDescuento()
        For i = 1 To detPresupuestoVentas.Rows.Count
            varDecimal = detPresupuestoVentas.Rows(i - 1).Item("Exenta")
            sumExenta += varDecimal
            varDecimal = detPresupuestoVentas.Rows(i - 1).Item("Gravada")
            ' Only the taxed amount is rounded per line to canDecimales; exempt, tax, discount and
            ' quantity are summed unrounded.
            sumgravada += Round(varDecimal, canDecimales)
            varDecimal = detPresupuestoVentas.Rows(i - 1).Item("Iva")
            SumImporte += varDecimal
            varDecimal = detPresupuestoVentas.Rows(i - 1).Item("Descuento")
            sumdesc += varDecimal
            varDecimal = detPresupuestoVentas.Rows(i - 1).Item("cantidad")
            ' This sums the quantity column, not a price, and the result is what TxtMoneda26
            ' shows.
            sumImportePrecio += varDecimal

            varDecimal = 0
            For x = 1 To TablaIva.Rows.Count
                ' Each line's taxed amount goes into every IVA row whose PORCENTAJEIVA equals the
                ' line's Poriva.
                If detPresupuestoVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(x - 1).Item("PORCENTAJEIVA") Then
                    varDecimal = TablaIva.Rows(x - 1).Item("IMPORTE")
                    TablaIva.Rows(x - 1).Item("IMPORTE") = varDecimal + detPresupuestoVentas.Rows(i - 1).Item("Gravada")
                End If
            Next
            varDecimal = 0
            For x = 1 To TablaDescuento.Rows.Count
                If detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(x - 1).Item("PORCENTAJEDESCUENTO") Then
                    varDecimal = TablaDescuento.Rows(x - 1).Item("IMPORTE")
                    ' Discount rows collect taxed plus exempt amount of each line whose PorDesc
                    ' matches.
                    TablaDescuento.Rows(x - 1).Item("IMPORTE") = varDecimal + detPresupuestoVentas.Rows(i - 1).Item("Gravada") + detPresupuestoVentas.Rows(i - 1).Item("Exenta")
                End If
            Next
        Next
        varDecimal = sumExenta + sumgravada
        TxtMoneda9.Text = varDecimal
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = sumExenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = sumgravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = sumImportePrecio
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        Dim subtotalDesc As Decimal
        Dim txtTotalDesc As Decimal
        Dim subtotalIva As Decimal
        Dim Desc As Decimal
        Dim preciobruto As Decimal
        Dim GravBruto As Decimal
        Dim importeneto As Decimal
        subtotalDesc = 0
        For i = 1 To TablaDescuento.Rows.Count
            ' Rows with a 0 percentage add nothing. For example, Precio 100 × Cantidad 3 = 300
            ' with Grav 270 adds 30 to the discount total.
            If TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                Desc = TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO")
                txtTotalDesc = (TablaDescuento.Rows(i - 1).Item("Precio") * TablaDescuento.Rows(i - 1).Item("Cantidad"))
                txtTotalDesc = sentFuncion.Ajuste(txtTotalDesc, canDecimales)
                GravBruto = TablaDescuento.Rows(i - 1).Item("Grav")
                If (txtTotalDesc > 0) Then
                    subtotalDesc = CDec(subtotalDesc + (txtTotalDesc - GravBruto))
                End If

            End If
        Next
        ' The Descuento sum from the detail loop is overwritten, so only the
        ' TablaDescuento-derived figure is shown and used in the grand total.
        sumdesc = subtotalDesc
        sumdesc = Round(sumdesc, canDecimales)
        TxtMoneda10.Text = sumdesc
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        ' TextBox11.Text is converted to a number for this comparison, so non-numeric text throws.
        ' A value of 0 means tax is added on top of the taxed amount, so ImporteNeto carries the
        ' summed tax into the grand total.
        If TextBox11.Text = 0 Then
            SumImporte = sentFuncion.Ajuste(SumImporte, canDecimales)
            TxtMoneda11.Text = SumImporte
            ' Identifiers are case-insensitive, so ImporteNeto is the local importeneto declared
            ' above.
            ImporteNeto = SumImporte
        Else
            TxtMoneda11.Text = sentFuncion.Ajuste(SumImporte, canDecimales)
            ImporteNeto = 0
        End If
        SumImporte = sentFuncion.Ajuste(SumImporte, canDecimales)

        ' This recomputes tax as the part of a 10% tax-inclusive amount: with taxed 1100 and
        ' discount 0, 1100 − 1100/1.1 = 100.
        SumImporte = sentFuncion.Ajuste(CDec(sumgravada - sumdesc - (sumgravada - sumdesc) / 1.1), canDecimales)

        Dim texto1 As String
        texto1 = CStr(SumImporte)
        ' This turns the comma-decimal text into dot-decimal form for the Tag, e.g. "1234,5"
        ' becomes "1234.5".
        texto1 = texto1.Replace(".", "")
        texto1 = texto1.Replace(",", ".")
        TxtMoneda11.Tag = texto1
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        If TextBox11.Text = 1 Then

            subtotal = sumgravada - SumImporte
            ' When TxtMoneda17 is 0, tax is taken from the taxed total alone, ignoring discount:
            ' 1100 / 1.1 × 10 / 100 = 100, so the subtotal is 1000.
            If TxtMoneda17.Text = 0 Then
                SumImporte = Round((sumgravada / 1.1 * 10 / 100), canDecimales)
                subtotal = sumgravada - SumImporte
                Dim texto2 As String
                texto2 = CStr(SumImporte)
                texto2 = texto2.Replace(".", "")
                texto2 = texto2.Replace(",", ".")
                TxtMoneda11.Tag = texto2
            End If
        Else
            subtotal = sumgravada
        End If
        subtotal = sentFuncion.Ajuste(subtotal, canDecimales)

        Dim texto12 As String
        texto12 = CStr(subtotal)
        texto12 = texto12.Replace(".", "")
        texto12 = texto12.Replace(",", ".")
        'Tag = Importe Neto
        TxtMoneda8.Tag = texto12


        ' Example in mode 0: exempt 50 + taxed 1000 + tax 100 − discount 30 = 1120. In mode 1 the
        ' tax term is 0.
        varDecimal = sumExenta + sumgravada + ImporteNeto
        varDecimal = varDecimal - sumdesc
        TxtMoneda12.Text = varDecimal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub
    ''' <summary>
    ''' Replaces TablaDescuento with a new table and fills it from the detail lines, with gross
    ''' amount, gross price and quantity per row. MakeTotalesbk reads Precio × Cantidad − Grav from
    ''' it as the discount.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim dt1Column1, dt1Column2, dt1Column3, dt1Column5, dt1Column6, dt1Column7 As DataColumn
        dt1Column1 = New DataColumn("Lin", GetType(System.Int64))
        ' Every column except Lin is String, so later arithmetic on them relies on implicit
        ' conversion. IMPORTE reaches the "Importe" column because DataTable column lookup ignores
        ' case.
        dt1Column2 = New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))
        dt1Column3 = New DataColumn("Importe", GetType(System.String))
        dt1Column5 = New DataColumn("Grav", GetType(System.String))
        dt1Column6 = New DataColumn("Precio", GetType(System.String))
        dt1Column7 = New DataColumn("Cantidad", GetType(System.String))
        TablaDescuento.Columns.Add(dt1Column1)
        TablaDescuento.Columns.Add(dt1Column2)
        TablaDescuento.Columns.Add(dt1Column3)
        TablaDescuento.Columns.Add(dt1Column5)
        TablaDescuento.Columns.Add(dt1Column6)
        TablaDescuento.Columns.Add(dt1Column7)

        Dim xPorcentaje As Boolean
        xPorcentaje = False
        Dim i As Integer
        Dim x As Integer

        For i = 1 To detPresupuestoVentas.Rows.Count
            If TablaDescuento.Rows.Count > 0 Then
                For x = 1 To TablaDescuento.Rows.Count
                    If detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(x - 1).Item("PORCENTAJEDESCUENTO") Then
                        xPorcentaje = False
                    End If
                Next
            End If
            ' xPorcentaje is only ever assigned False, so every detail line appends its own row,
            ' in detail order.
            If Not xPorcentaje Then
                Dim lin As Integer
                Dim drr1 As DataRow

                lin = TablaDescuento.Rows.Count + 1
                drr1 = TablaDescuento.NewRow()
                drr1.Item("Lin") = lin
                TablaDescuento.Rows.Add(drr1)
                TablaDescuento.Rows(lin - 1).Item("PORCENTAJEDESCUENTO") = detPresupuestoVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(lin - 1).Item("IMPORTE") = 0
                TablaDescuento.Rows(lin - 1).Item("Grav") = detPresupuestoVentas.Rows(i - 1).Item("GravadaBruta")
                TablaDescuento.Rows(lin - 1).Item("Precio") = detPresupuestoVentas.Rows(i - 1).Item("precioventabruto")
                TablaDescuento.Rows(lin - 1).Item("Cantidad") = detPresupuestoVentas.Rows(i - 1).Item("Cantidad")
            End If
        Next

    End Sub
#End Region

End Class
End Namespace
