' Computes the totals of the quote detail table detPresupuestoVentas and writes them into the
' form's TxtMoneda fields. MakeTotales first reloads the IVA and discount datasets for
' Principal.EmpCodigo and calls creaTablaDescuento to build TablaDescuento from the detail rows.
' Both tables must exist before the single pass over the detail rows. That pass sums exempt,
' taxed, IVA and quantity, and adds each line's amounts into the IMPORTE of the IVA-rate and
' discount-percentage rows it matches. Discounts are then derived from TablaDescuento, IVA is
' treated by the TextBox11 flag, and the grand total is written. MakeTotales_Al_19102023 follows
' the same path with sentFuncion.Ajuste and a different IVA calculation.
Option Compare Text

Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    Dim SentVentas As SentVentas.Ventas
    ''' <summary>
    ''' TablaIva and TablaDescuento are shared between MakeTotales, MakeTotales_Al_19102023 and
    ''' creaTablaDescuento, and each call replaces them, so per-rate IMPORTE sums never carry over
    ''' from a previous call.
    ''' </summary>
    Dim TablaIva As DataTable
    Dim dsIva2 As DataSet
    Dim TablaDescuento As DataTable
    Dim dsDescuento As DataSet

    Private Sub MakeTotales()

        dsIva2 = SentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        dsDescuento = SentVentas.DsDescuento(Principal.EmpCodigo)

        creaTablaDescuento()

        Dim totalexenta, totalsinexenta, totalgravada, totaliva, cantidadVenta, Descuentos As Decimal
        Dim dfila, i As Integer
        Dim TotalGravadas, TotalImportes, Descuento As Decimal

        ' With zero detail rows every loop below is skipped and all totals are written as zero.
        Dim cantidadRegistros As Integer = detPresupuestoVentas.Rows.Count

        Dim regist, tabladescu As Integer
        Dim total As Decimal

        'recorre detPresupuestoVentas
        For dfila = 1 To cantidadRegistros
            'TOTAL EXENTAS
            totalexenta = CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Exenta"))
            'CALCULO EL TOTAL 
            totalsinexenta = totalsinexenta + totalexenta

            'TOTAL GRAVADAS
            totalgravada = CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Gravada"))
            TotalGravadas = TotalGravadas + totalgravada
            ' The running gravada sum is passed through the adjustment after every line, not only
            ' once at the end, so any per-step change compounds across lines.
            TotalGravadas = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(TotalGravadas, canDecimales)

            'CALCULO EL TOTAL 
            totaliva = totaliva + CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Iva"))

            'CALCULO EL DESCUENTO
            Descuento = CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Descuento"))
            Descuentos = Descuentos + Descuento

            ' CALCULO EL LA CANTIDAD DE VENTA
            cantidadVenta = cantidadVenta + CDec(detPresupuestoVentas.Rows(dfila - 1).Item("cantidad"))  'trabajo con cantidad

            Dim TotalDeImporteConIVa As Decimal = 0
            regist = TablaIva.Rows.Count
            For i = 1 To regist
                ' Under Option Strict Off this compares two Object values late-bound. A line whose
                ' Poriva matches no rate adds nothing, and every matching TablaIva row receives
                ' the line's Gravada.
                If detPresupuestoVentas.Rows(dfila - 1).Item("Poriva") = TablaIva.Rows(i - 1).Item("PORCENTAJEIVA") Then

                    TotalImportes = TablaIva.Rows(i - 1).Item("IMPORTE")
                    TablaIva.Rows(i - 1).Item("IMPORTE") = TotalImportes + detPresupuestoVentas.Rows(dfila - 1).Item("Gravada")

                End If

            Next i

            'CALCULO TOTAL DE IMPORTES CON DESCUENTO POR PORCENTAJE
            TotalDeImporteConIVa = 0

            tabladescu = TablaDescuento.Rows.Count
            For i = 1 To tabladescu
                ' PORCENTAJEDESCUENTO is a String column, so this compare can be textual and,
                ' under Option Compare Text, case-insensitive.
                If detPresupuestoVentas.Rows(dfila - 1).Item("PorDesc") = TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") Then

                    TotalImportes = TablaDescuento.Rows(i - 1).Item("IMPORTE")
                    ' The column was created as "Importe"; DataTable column lookup falls back to a
                    ' case-insensitive match, so "IMPORTE" resolves to it. The sum is stored back
                    ' as a String.
                    TablaDescuento.Rows(i - 1).Item("IMPORTE") = TotalImportes + detPresupuestoVentas.Rows(dfila - 1).Item("Gravada") + detPresupuestoVentas.Rows(dfila - 1).Item("Exenta")

                End If

            Next i

        Next dfila


        'SUMA DE LAS EXENTAS + GRAVADAS
        total = totalsinexenta + TotalGravadas
        ' Each field gets its Text and then TextoSQL with that same text; the exempt-plus-taxed
        ' subtotal here excludes IVA and discounts.
        TxtMoneda9.Text = total
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = totalsinexenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text) ' EXENTAS

        TxtMoneda8.Text = TotalGravadas
        TxtMoneda8.TextoSQL(TxtMoneda8.Text) ' GRAVADAS


        'TOTAL DE CANTIDAD  CON DECIMALES
        TxtMoneda26.Text = cantidadVenta
        TxtMoneda26.TextoSQL(TxtMoneda26.Text) ' CANTIDAD VENTA

        Dim desc, PrecioporCantidad, grav, sumaDescuentos As Decimal

        Dim tabladescuento1 As Integer
        sumaDescuentos = 0
        ' TOTAL GRAVADAS BRUTAS PARA EL DESCUENTO 
        tabladescuento1 = TablaDescuento.Rows.Count
        For i = 1 To tabladescuento1
            ' The String percentage is converted to a number for this comparison, so rows with
            ' zero percentage contribute no discount.
            If TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                desc = CDec(TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO"))
                ' Precio and Cantidad are Strings multiplied late-bound. Example: Precio 10,
                ' Cantidad 3 gives 30; with Grav 27 the row adds 30 − 27 = 3 to sumaDescuentos.
                PrecioporCantidad = (TablaDescuento.Rows(i - 1).Item("Precio") * TablaDescuento.Rows(i - 1).Item("Cantidad"))
                PrecioporCantidad = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(PrecioporCantidad, canDecimales)
                grav = CDec(TablaDescuento.Rows(i - 1).Item("Grav"))

                ' Rows with a non-positive gross amount are skipped so they cannot add a negative
                ' discount.
                If PrecioporCantidad > 0 Then
                    sumaDescuentos = sumaDescuentos + (PrecioporCantidad - grav)
                End If
            End If
        Next i
        ' The displayed discount comes from the gross-minus-Grav differences in TablaDescuento,
        ' then it is rounded to canDecimales places.
        Descuentos = sumaDescuentos
        Descuentos = Math.Round(Descuentos, canDecimales)
        TxtMoneda10.Text = Descuentos
        TxtMoneda10.TextoSQL(TxtMoneda10.Text) ' DESCUENTOS

        Dim TotalCalculoIva, ivaSumado As Decimal
        ' TextBox11 acts as a flag: 0 means IVA is added into the grand total through ivaSumado;
        ' any other value leaves ivaSumado at 0.
        If CDbl(TextBox11.Text) = 0 Then
            totaliva = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(totaliva, canDecimales)
            TxtMoneda11.Text = totaliva
            ivaSumado = totaliva
        Else
            TxtMoneda11.Text = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(totaliva, canDecimales)
            ivaSumado = 0
        End If
        ' After either branch totaliva is adjusted once more, and the Text assigned in the
        ' branches is overwritten just below with this value.
        totaliva = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(totaliva, canDecimales)

        Dim strIva As String
        ' Converting the Decimal to String uses the current culture; removing "." and turning ","
        ' into "." yields a dot-decimal text, e.g. "1234,56" becomes "1234.56", stored in Tag.
        strIva = totaliva
        strIva = strIva.Replace(".", "")
        strIva = strIva.Replace(",", ".")

        TxtMoneda11.Text = totaliva 'SENTENCIA DE IVA
        TxtMoneda11.Tag = strIva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text) ' IVA


        'le calculo la base a las gravadas
        Dim IvaGrav As Decimal
        Dim montoGravadas As Decimal
        ' Only a flag of exactly 1 takes IVA out of the gravadas to get the taxable base; 0 or any
        ' other value keeps the gravadas unchanged as the base.
        If CDbl(TextBox11.Text) = 1 Then
            IvaGrav = TotalGravadas - totaliva
        Else
            IvaGrav = TotalGravadas
        End If


        IvaGrav = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(IvaGrav, canDecimales)
        montoGravadas = IvaGrav
        Dim Valor As String
        Valor = montoGravadas
        Valor = Valor.Replace(".", "")
        Valor = Valor.Replace(",", ".")
        ' The displayed gravadas text keeps the full amount, while Tag carries the base in
        ' dot-decimal form.
        TxtMoneda8.Tag = Valor


        'TOTAL GENERAL: EXENTAS + GRAVADAS + IVA - DESCUENTOS
        total = totalsinexenta + TotalGravadas + ivaSumado - Descuentos
        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text) ' TOTAL GENERAL


    End Sub

    Private Sub MakeTotales_Al_19102023()

        dsIva2 = SentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        dsDescuento = SentVentas.DsDescuento(Principal.EmpCodigo)

        creaTablaDescuento()

        Dim totalexenta, totalsinexenta, totalgravada, totaliva, cantidadVenta, Descuentos As Decimal
        Dim dfila, i As Integer
        Dim TotalGravadas, TotalImportes, Descuento As Decimal

        Dim cantidadRegistros As Integer = detPresupuestoVentas.Rows.Count

        Dim regist, tabladescu As Integer
        Dim total As Decimal

        'recorre detPresupuestoVentas
        For dfila = 1 To cantidadRegistros
            'TOTAL EXENTAS
            totalexenta = CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Exenta"))
            'CALCULO EL TOTAL 
            totalsinexenta = totalsinexenta + totalexenta

            'TOTAL GRAVADAS
            totalgravada = CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Gravada"))
            TotalGravadas = TotalGravadas + totalgravada
            ' This method uses sentFuncion.Ajuste wherever MakeTotales uses the other adjustment
            ' function; the loop is otherwise the same.
            TotalGravadas = sentFuncion.Ajuste(TotalGravadas, canDecimales)

            'CALCULO EL TOTAL 
            totaliva = totaliva + CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Iva"))

            'CALCULO EL DESCUENTO
            Descuento = CDec(detPresupuestoVentas.Rows(dfila - 1).Item("Descuento"))
            Descuentos = Descuentos + Descuento

            ' CALCULO EL LA CANTIDAD DE VENTA
            cantidadVenta = cantidadVenta + CDec(detPresupuestoVentas.Rows(dfila - 1).Item("cantidad"))  'trabajo con cantidad

            Dim TotalDeImporteConIVa As Decimal = 0
            regist = TablaIva.Rows.Count
            For i = 1 To regist
                If detPresupuestoVentas.Rows(dfila - 1).Item("Poriva") = TablaIva.Rows(i - 1).Item("PORCENTAJEIVA") Then

                    TotalImportes = TablaIva.Rows(i - 1).Item("IMPORTE")
                    TablaIva.Rows(i - 1).Item("IMPORTE") = TotalImportes + detPresupuestoVentas.Rows(dfila - 1).Item("Gravada")

                End If

            Next i

            'CALCULO TOTAL DE IMPORTES CON DESCUENTO POR PORCENTAJE
            TotalDeImporteConIVa = 0

            tabladescu = TablaDescuento.Rows.Count
            For i = 1 To tabladescu
                If detPresupuestoVentas.Rows(dfila - 1).Item("PorDesc") = TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") Then

                    TotalImportes = TablaDescuento.Rows(i - 1).Item("IMPORTE")
                    TablaDescuento.Rows(i - 1).Item("IMPORTE") = TotalImportes + detPresupuestoVentas.Rows(dfila - 1).Item("Gravada") + detPresupuestoVentas.Rows(dfila - 1).Item("Exenta")

                End If

            Next i

        Next dfila


        'SUMA DE LAS EXENTAS + GRAVADAS
        total = totalsinexenta + TotalGravadas
        TxtMoneda9.Text = total
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = totalsinexenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text) ' EXENTAS

        TxtMoneda8.Text = TotalGravadas
        TxtMoneda8.TextoSQL(TxtMoneda8.Text) ' GRAVADAS


        'TOTAL DE CANTIDAD  CON DECIMALES
        TxtMoneda26.Text = cantidadVenta
        TxtMoneda26.TextoSQL(TxtMoneda26.Text) ' CANTIDAD VENTA

        Dim desc, PrecioporCantidad, grav, sumaDescuentos As Decimal

        Dim tabladescuento1 As Integer
        sumaDescuentos = 0
        ' TOTAL GRAVADAS BRUTAS PARA EL DESCUENTO 
        tabladescuento1 = TablaDescuento.Rows.Count
        For i = 1 To tabladescuento1
            If TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO") > 0 Then
                desc = CDec(TablaDescuento.Rows(i - 1).Item("PORCENTAJEDESCUENTO"))
                PrecioporCantidad = (TablaDescuento.Rows(i - 1).Item("Precio") * TablaDescuento.Rows(i - 1).Item("Cantidad"))
                PrecioporCantidad = sentFuncion.Ajuste(PrecioporCantidad, canDecimales)
                grav = CDec(TablaDescuento.Rows(i - 1).Item("Grav"))

                If PrecioporCantidad > 0 Then
                    sumaDescuentos = sumaDescuentos + (PrecioporCantidad - grav)
                End If
            End If
        Next i
        Descuentos = sumaDescuentos
        Descuentos = Math.Round(Descuentos, canDecimales)
        TxtMoneda10.Text = Descuentos
        TxtMoneda10.TextoSQL(TxtMoneda10.Text) ' DESCUENTOS

        Dim TotalCalculoIva, ivaSumado As Decimal
        If CDbl(TextBox11.Text) = 0 Then
            totaliva = sentFuncion.Ajuste(totaliva, canDecimales)
            TxtMoneda11.Text = totaliva
            ivaSumado = totaliva
        Else
            TxtMoneda11.Text = sentFuncion.Ajuste(totaliva, canDecimales)
            ivaSumado = 0
        End If
        totaliva = sentFuncion.Ajuste(totaliva, canDecimales)

        ' The summed per-line IVA is replaced by an amount computed from gravadas minus discounts.
        ' Example: 110 gives 110 − 110 / 1.1 = 110 − 100 = 10. The 1.1 literal is a Double, so the
        ' division is done in Double.
        totaliva = sentFuncion.Ajuste((TotalGravadas - Descuentos) - (((TotalGravadas - Descuentos) / 1.1)), canDecimales)

        Dim strIva As String
        strIva = totaliva
        strIva = strIva.Replace(".", "")
        strIva = strIva.Replace(",", ".")

        TxtMoneda11.Text = totaliva 'SENTENCIA DE IVA
        TxtMoneda11.Tag = strIva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text) ' IVA


        'le calculo la base a las gravadas
        Dim IvaGrav As Decimal
        Dim montoGravadas As Decimal
        If CDbl(TextBox11.Text) = 1 Then
            IvaGrav = TotalGravadas - totaliva
            'limpiamos tambien el tag 
            If CDbl(TxtMoneda17.Text) = 0 Then
                totaliva = Math.Round(((TotalGravadas / 1.1) * 10) / 100, canDecimales)
                IvaGrav = TotalGravadas - totaliva
                strIva = totaliva
                strIva = strIva.Replace(".", "")
                strIva = strIva.Replace(",", ".")
                TxtMoneda11.Tag = strIva
            End If
        Else
            IvaGrav = TotalGravadas
        End If


        IvaGrav = sentFuncion.Ajuste(IvaGrav, canDecimales)
        montoGravadas = IvaGrav
        Dim Valor As String
        Valor = montoGravadas
        Valor = Valor.Replace(".", "")
        Valor = Valor.Replace(",", ".")
        TxtMoneda8.Tag = Valor


        'TOTAL GENERAL: EXENTAS + GRAVADAS + IVA - DESCUENTOS
        total = totalsinexenta + TotalGravadas + ivaSumado - Descuentos
        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text) ' TOTAL GENERAL


    End Sub


    ''' <summary>
    ''' Builds TablaDescuento from the detail rows, copying each row's discount percentage, gross
    ''' taxed amount, gross price and quantity, with IMPORTE starting at 0 for the accumulation in
    ''' the totals methods.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")

        ' All columns but Lin are Strings, so the arithmetic done on them later relies on
        ' late-bound conversion.
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim PorcentajeDescuento As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(String))
        Dim Gravada As DataColumn = New DataColumn("Grav", GetType(String))
        Dim Precio As DataColumn = New DataColumn("Precio", GetType(String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))

        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(PorcentajeDescuento)
        TablaDescuento.Columns.Add(Importe)
        TablaDescuento.Columns.Add(Gravada)
        TablaDescuento.Columns.Add(Precio)
        TablaDescuento.Columns.Add(Cantidad)

        Dim fila As DataRow
        Dim buscar As Boolean = False
        Dim i, f As Integer


        Dim cantidadRegistros As Integer = detPresupuestoVentas.Rows.Count

        For i = 1 To cantidadRegistros
            'ACA BUSCO SI EL DESCUENTO YA ESTA ALMACENADA EN EL TABLADESCUENTO

            If TablaDescuento.Rows.Count > 0 Then
                Dim cantidadRegistrosImporteDescu As Integer = TablaDescuento.Rows.Count
                For f = 1 To cantidadRegistrosImporteDescu
                    If detPresupuestoVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(f - 1).Item("PORCENTAJEDESCUENTO") Then
                        buscar = False
                    End If

                Next f
            End If

            If buscar = False Then
                ' Lin is 1-based and equals the new row count, so nuevalinea − 1 indexes the row
                ' just appended at the end.
                Dim nuevalinea As Integer = TablaDescuento.Rows.Count + 1

                fila = TablaDescuento.NewRow

                fila.Item("Lin") = nuevalinea
                TablaDescuento.Rows.Add(fila)


                TablaDescuento.Rows(nuevalinea - 1).Item("PORCENTAJEDESCUENTO") = detPresupuestoVentas.Rows(i - 1).Item("PorDesc")

                TablaDescuento.Rows(nuevalinea - 1).Item("IMPORTE") = 0

                ' Grav, Precio and Cantidad feed the later discount formula Precio × Cantidad −
                ' Grav.
                TablaDescuento.Rows(nuevalinea - 1).Item("Grav") = detPresupuestoVentas.Rows(i - 1).Item("GravadaBruta")
                TablaDescuento.Rows(nuevalinea - 1).Item("Precio") = detPresupuestoVentas.Rows(i - 1).Item("precioventabruto")
                TablaDescuento.Rows(nuevalinea - 1).Item("Cantidad") = detPresupuestoVentas.Rows(i - 1).Item("Cantidad")


            End If

        Next i

    End Sub


End Class
End Namespace
