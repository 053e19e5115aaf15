' MakeTotales sums the detail rows of detVentas into exempt, taxable, discount and quantity
' totals, and adds each row's taxable amount to the matching rate in TablaIva. It then recomputes
' VAT rate by rate from TablaIva and writes the results to the TxtMoneda controls. Each control
' gets a display Text, and some also get a dot-decimal Tag string. creaTablaDescuento builds
' TablaDescuento with one row for each distinct PorDesc value found in detVentas. Both methods
' depend on detVentas already holding the current lines, and MakeTotales also reads canDecimales
' and TextBox11.
Imports MetroFramework
Imports SentVentas
Imports cmdBorrar
Imports cmdCargar
Imports cmdNuevo


Namespace Stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    Private Sub MakeTotales()

        descuentogra = 0
        descuentoexe = 0
        Dim tExenta As Decimal
        Dim tGravada As Decimal
        Dim auxpreciototal As Decimal
        Dim bonifi As Decimal
        Dim aux As Decimal

        tExenta = 0
        tGravada = 0
        auxpreciototal = 0
        bonifi = 0
        aux = 0

        dsIva2 = sentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")

        Dim auxTotalIva As Decimal
        Dim cantitativa As Integer

        Dim auxCoeficiente As Decimal
        Dim auxtPorcentajeIva As Decimal
        Dim auxImporte As Decimal

        Dim auxcantidad As Decimal
        Dim auxcal As Decimal
        Dim total As Decimal
        Dim index As Integer
        Dim cantcolumnas As Integer

        Dim txttotaldesc As Decimal
        Dim cantidadproductos As Decimal
        Dim auxExenta As Decimal
        Dim tTotal As String
        Dim texenta1 As String

        txttotaldesc = 0
        auxcantidad = 0
        auxcal = 0
        total = 0

        auxtPorcentajeIva = 0
        auxImporte = 0
        auxTotalIva = 0
        cantidadproductos = 0

        Dim index3 As Integer
        ' If detVentas is empty the loop is skipped, and every total below is shown as zero.
        For index = 1 To detVentas.Rows.Count

            auxpreciototal = CType(detVentas.Rows(index - 1)("Exenta"), Decimal)
            tExenta = tExenta + auxpreciototal

            auxpreciototal = CType(detVentas.Rows(index - 1)("Gravada"), Decimal)
            tGravada = tGravada + auxpreciototal

            auxpreciototal = CType(detVentas.Rows(index - 1)("Iva"), Decimal)
            auxTotalIva = auxTotalIva + auxpreciototal

            ' Rows with Descuentolinea equal to 100 are left out of both discount totals. Iva
            ' greater than zero goes to descuentogra and Iva equal to zero goes to descuentoexe,
            ' so a negative Iva counts in neither.
            If detVentas.Rows(index - 1)("Iva") > 0 And detVentas.Rows(index - 1)("Descuentolinea") <> 100 Then
                descuentogra = descuentogra + detVentas.Rows(index - 1)("Descuento")
            End If

            If detVentas.Rows(index - 1)("Iva") = 0 And detVentas.Rows(index - 1)("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(index - 1)("Descuento")
            End If

            If detVentas.Rows(index - 1)("descuentolinea") <> 100 Then
                auxpreciototal = CType(detVentas.Rows(index - 1)("Descuento"), Decimal)
                txttotaldesc = txttotaldesc + auxpreciototal
            End If


            auxpreciototal = CType(detVentas.Rows(index - 1)("cantidad"), Decimal)
            cantidadproductos = cantidadproductos + auxpreciototal

            cantcolumnas = TablaIva.Rows.Count
            index3 = 1
            While index3 <= cantcolumnas
                ' A row whose Poriva matches no PORCENTAJEIVA adds nothing to TablaIva. If a rate
                ' appears twice in the table, the row's Gravada is added to each copy.
                If detVentas.Rows(index - 1)("Poriva") = TablaIva.Rows(index3 - 1)("PORCENTAJEIVA") Then
                    auxpreciototal = TablaIva.Rows(index3 - 1)("IMPORTE")
                    TablaIva.Rows(index3 - 1)("IMPORTE") = auxpreciototal + detVentas.Rows(index - 1)("Gravada")
                End If
                index3 = index3 + 1
            End While
            auxpreciototal = 0

        Next

        TxtMoneda7.Text = tExenta
        TxtMoneda8.Text = tGravada
        TxtMoneda26.Text = cantidadproductos
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        aux = 0
        txttotaldesc = Math.Round(CDec(txttotaldesc), canDecimales)
        TxtMoneda10.Text = txttotaldesc
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        auxpreciototal = 0
        ' For example, exempt 100, taxable 200 and discount 15 give 315.
        auxpreciototal = (tExenta + tGravada) + txttotaldesc
        TxtMoneda9.Text = auxpreciototal
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        ' actualizar los datos del iva
        aux = 0
        cantitativa = TablaIva.Rows.Count
        index3 = 1
        While index3 <= cantitativa
            If TablaIva.Rows(index3 - 1)("PORCENTAJEIVA") > 0 Then
                auxCoeficiente = TablaIva.Rows(index3 - 1)("COHEFICIENTE")
                auxtPorcentajeIva = TablaIva.Rows(index3 - 1)("PORCENTAJEIVA")
                auxImporte = CDec(TablaIva.Rows(index3 - 1)("IMPORTE"))
                If auxImporte > 0 Then
                    ' When TextBox11 holds 1, the amount is divided by COHEFICIENTE before the
                    ' rate is applied. For example, 121 / 1.21 = 100, and 100 * 21 / 100 = 21.
                    If TextBox11.Text = 1 Then
                        auxImporte = auxImporte / auxCoeficiente
                    End If
                    ' Each rate's VAT is rounded before it is added, so the total can differ from
                    ' rounding the sum once.
                    aux = aux + Math.Round((auxImporte * auxtPorcentajeIva) / 100, canDecimales)
                End If
            End If
            index3 = index3 + 1
        End While

        auxTotalIva = aux
        If TextBox11.Text = 0 Then
            auxTotalIva = Math.Round(auxTotalIva, canDecimales)
            TxtMoneda11.Text = auxTotalIva
            auxcal = auxTotalIva
        Else
            auxTotalIva = Math.Round(auxTotalIva, canDecimales)
            TxtMoneda11.Text = 0
            auxcal = 0
        End If
        TxtMoneda11.Text = auxcal
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        Dim y As String
        y = auxTotalIva
        ' These replaces expect a comma decimal separator. For example, "1.234,56" becomes
        ' "1234.56".
        y = y.Replace(".", "")
        y = y.Replace(",", ".")
        TxtMoneda11.Tag = y

        ' IVA INCLUIDO
        total = (CDec(TxtMoneda8.Text) - auxTotalIva) + txttotaldesc
        tTotal = total
        tTotal = Math.Round(CDec(tTotal), canDecimales)

        tTotal = tTotal.Replace(".", "")
        tTotal = tTotal.Replace(",", ".")
        TxtMoneda8.Tag = tTotal

        auxExenta = CDec(TxtMoneda7.Text)
        texenta1 = auxExenta
        texenta1 = Math.Round(CDec(texenta1), canDecimales)

        texenta1 = texenta1.Replace(".", "")
        texenta1 = texenta1.Replace(",", ".")
        TxtMoneda7.Tag = texenta1


        ' The grand total adds auxcal, so VAT is included only when TextBox11 holds 0.
        auxpreciototal = (tExenta + tGravada) + auxcal
        TxtMoneda12.Text = auxpreciototal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

    End Sub


    Private Sub creaTablaDescuento()

        TablaDescuento = New DataTable("TablaDescuento")
        Dim TblCol1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim TblCol2 As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim TblCol3 As DataColumn = New DataColumn("Importe", GetType(String))

        TablaDescuento.Columns.Add(TblCol1)
        TablaDescuento.Columns.Add(TblCol2)
        TablaDescuento.Columns.Add(TblCol3)


        Dim a, b As Integer
        Dim TblFila As DataRow
        Dim addfila As Boolean
        addfila = False

        For a = 1 To detVentas.Rows.Count

            addfila = False
            ' Each detail row is compared against every discount row already added. A match marks
            ' the percentage as present.
            If TablaDescuento.Rows.Count > 0 Then
                For b = 1 To TablaDescuento.Rows.Count
                    If detVentas.Rows(a - 1)("PorDesc") = TablaDescuento.Rows(b - 1)("PORCENTAJEDESCUENTO") Then
                        addfila = True
                    End If
                Next
            End If

            If addfila = False Then
                Dim index As Integer
                ' Lin is the 1-based position. The row is added before its other columns are set,
                ' so index - 1 addresses the new row.
                index = TablaDescuento.Rows.Count + 1
                TblFila = TablaDescuento.NewRow()
                TblFila("Lin") = index
                TablaDescuento.Rows.Add(TblFila)
                TablaDescuento.Rows(index - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(a - 1)("PorDesc")
                ' Importe is a String column, so it starts as "0".
                TablaDescuento.Rows(index - 1)("IMPORTE") = 0
            End If

        Next

    End Sub

End Class
End Namespace
