' Builds and totals the line items of a sales document shown in a DataGrid. MakeDataSet reads the
' item entry boxes and applies the line or general discount. It then splits the line into exempt
' and taxed amounts through a tax coefficient, and either overwrites the row being edited or
' appends a new row to detPresupuestoVentas before calling MakeTotales. MakeTotales re-sums every
' row of that table and writes the footer boxes, grossing amounts back up by the general discount
' percentage. MakeDataStyle decides which table columns the grid shows, while
' detPresupuestoVentas, EstadoDetalle, Linea and the decimal settings are form state shared by
' these methods.
Option Compare Text
Imports MetroFramework
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms
Imports System.Drawing
Imports Funcion
Imports System.Data
Imports System.Data.SqlClient
Imports Stock.InvComun
Imports BD.Tablas

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the entry boxes for one item (TextBox9 barcode, TextBox10 description, TxtMoneda3
    ''' quantity, TxtMoneda4 price, TxtMoneda6 exempt-or-taxed switch) into one detail row. Every
    ''' box read with CDec must already hold a number, or the conversion throws before any row is
    ''' touched.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim codmonedapro As Long

        codmonedapro = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)

        Dim cantidad As Decimal

        Dim precioventaBruto As Decimal
        Dim precioventaBrutosiva As Decimal
        Dim precioneto As Decimal
        Dim preciolista As Decimal
        Dim preciocosto As Decimal

        Dim pordesct As Decimal
        Dim descuento As Decimal

        Dim gravada As Decimal
        Dim gravada5 As Decimal
        Dim gravada10 As Decimal

        Dim iva5 As Decimal
        Dim iva10 As Decimal
        Dim ivaneto As Decimal
        Dim exenta As Decimal
        Dim exentaCero As Decimal

        Dim baseIva As Decimal
        Dim CoefIva As Decimal

        Dim porciva As Decimal
        Dim descuentounitario As Decimal


        cantidad = CDec(TxtMoneda3.Text)
        Dim decimalpre As Boolean
        ' True when the quantity has no fractional part, so 3 is displayed with 0 decimals and 2.5
        ' with 2.
        decimalpre = cantidad - Math.Round(cantidad) = 0
        If decimalpre = True Then
            TxtMoneda3.TxtMonedaDecimales = 0
        Else
            TxtMoneda3.TxtMonedaDecimales = 2
        End If


        precioventaBrutosiva = CDec(TxtMoneda4.Text)
        preciobrutosiva = CDec(TxtMoneda4.Text)
        precioneto = CDec(TxtMoneda6.Text)

        ultimocosto = CDec(TxtMoneda18.Text)
        ' Average cost is looked up in PRODUCTOS by the product code kept in TextBox9.Tag and
        ' stored as Costopromedio.
        preciocosto = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, CStr(Principal.EmpCodigo))
        desct = 0

        preciolista = CDec(TxtMoneda19.Text)

        porciva = CDec(TxtMoneda20.Text)

        Dim PorcIva_No_registrado As Decimal

        Dim porDescGeneral As Decimal = CDec(TxtMoneda17.Text)
        Dim porDescLinea As Decimal = CDec(TxtMoneda21.Text)

        Dim percepcion As Decimal = CDec(TxtMoneda22.Text)
        Dim PercepcionImporte As Decimal = CDec(TxtMoneda23.Text)

        Dim precioseticoneto As Decimal

        ' With CALCIVA 1, an exempt customer (CLIENTEEXENTO = 1) gets coefficient 0 and rate 0,
        ' which lands in Case 0 below, so no division by the coefficient happens. Otherwise a zero
        ' TxtMoneda6 takes TxtMoneda20 and TxtMoneda19, and a non-zero one takes TxtMoneda23 and
        ' TxtMoneda22. With any other CALCIVA the first pair is used whatever the customer.
        If CDbl(Principal.CALCIVA) = 1 Then

            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, CStr(Principal.EmpCodigo), True) = 1 Then
                CoefIva = 0
                PorcIva_No_registrado = 0
            Else
                If CDbl(TxtMoneda6.Text) = 0 Then
                    CoefIva = porciva
                    PorcIva_No_registrado = preciolista
                Else
                    CoefIva = PercepcionImporte
                    PorcIva_No_registrado = percepcion
                End If

            End If

        Else
            CoefIva = porciva
            PorcIva_No_registrado = preciolista
        End If


        ' CALCDESC 1 applies the general percentage from TxtMoneda17 to each line; any other value
        ' uses the line's own percentage from TxtMoneda21.
        If CDbl(Principal.CALCDESC) = 1 Then
            pordesct = porDescGeneral
        Else
            pordesct = porDescLinea
        End If

        ' Per-unit discount, rounded by Ajuste to canDecimales: a price of 200 at 10% gives 20 off
        ' and a net of 180, which TxtMoneda4 shows until precioConDescuento replaces it further
        ' down.
        descuentounitario = sentFuncion.Ajuste(((precioventaBrutosiva * pordesct) / 100), canDecimales)
        descuento = descuentounitario * cantidad
        precionetociva = precioventaBrutosiva - descuentounitario

        precionetociva = sentFuncion.Ajuste(precionetociva, 2)
        TxtMoneda4.Text = CDec(precionetociva)

        Dim precioVentaBrutoivintermedio As Decimal = precioventaBrutosiva

        Dim cantidadintermedio As Decimal = cantidad
        Dim porcivaintermedio As Decimal = CoefIva
        Dim descuentounitariointermedio As Decimal = 0

        Dim precioSinDescuento As Decimal
        Dim precioConDescuento As Decimal

        Dim precioTotalSinDescuento As Decimal
        Dim precioTotalConDescuento As Decimal

        ' precioSinDescuento holds the per-unit discount amount, price times percentage over 100.
        ' With a discount, the net price is precioventalista minus that amount; with none, the
        ' amount is 0 and the entry price is kept. AjustarImporte then adjusts the result.
        precioSinDescuento = Math.Round(((precioventaBrutosiva * pordesct) / 100), DecimalesSet2, MidpointRounding.AwayFromZero)

        If pordesct > 0 Then
            precioConDescuento = Math.Round(precioventalista - precioSinDescuento, DecimalesSet2, MidpointRounding.AwayFromZero)
        Else
            precioConDescuento = Math.Round(precioVentaBrutoivintermedio - precioSinDescuento, DecimalesSet2, MidpointRounding.AwayFromZero)
        End If

        precioConDescuento = sentFuncion.AjustarImporte(precioConDescuento)

        precioVentaBrutoivintermedio = precioConDescuento


        ' Line totals before and after discount. Because descuentounitariointermedio is 0, the
        ' second is the discounted price times quantity, for example 180 × 3 = 540.
        precioTotalSinDescuento = Math.Round(precioventaBrutosiva * cantidadintermedio, DecimalesSet2, MidpointRounding.AwayFromZero)
        precioTotalConDescuento = Math.Round(((precioVentaBrutoivintermedio - descuentounitariointermedio) * cantidadintermedio), DecimalesSet2, MidpointRounding.AwayFromZero)

        preciobrutociva = Math.Round(precioVentaBrutoivintermedio, DecimalesSet2, MidpointRounding.AwayFromZero)

        ' Reset so rows written here store Descuento 0, with the discount carried inside the
        ' stored price. MakeTotales therefore adds and subtracts nothing for these rows'
        ' Descuento.
        descuento = 0

        ' Case 0 puts the whole discounted total in exentaCero. Cases 5 and 10 divide price and
        ' total by the coefficient to get the taxed base, then take the rate of that base as tax:
        ' with coefficient 1.1, rate 10 and total 110, gravada10 is 100 and iva10 is 10. Case 5
        ' rounds those amounts to DecimalesSet2 while Case 10 leaves them unrounded, and any other
        ' rate leaves them all at 0.
        Select Case PorcIva_No_registrado
            Case 0

                precioventaBruto = precioVentaBrutoivintermedio
                exentaCero = precioTotalConDescuento

            Case 5

                precioventaBruto = Math.Round(precioVentaBrutoivintermedio / porcivaintermedio, DecimalesSet2, MidpointRounding.AwayFromZero)
                gravada5 = Math.Round(precioTotalConDescuento / porcivaintermedio, DecimalesSet2)
                iva5 = Math.Round(((precioTotalConDescuento / porcivaintermedio) * PorcIva_No_registrado) / 100, DecimalesSet2, MidpointRounding.AwayFromZero)

            Case 10

                precioventaBruto = Math.Round(precioVentaBrutoivintermedio / porcivaintermedio, DecimalesSet2, MidpointRounding.AwayFromZero)
                gravada10 = ((precioVentaBrutoivintermedio - descuentounitariointermedio) * cantidadintermedio) / porcivaintermedio
                iva10 = (((precioTotalConDescuento / porcivaintermedio) * PorcIva_No_registrado) / 100)

        End Select


        ' A zero TxtMoneda6 marks the line exempt, so only exenta is filled. Otherwise ivaneto
        ' (base plus tax) becomes the line's GravadaBruta and baseIva keeps the base alone; in the
        ' 110 example they are 110 and 100.
        If CDbl(TxtMoneda6.Text) = 0 Then
            exenta = exentaCero
        Else
            gravada = precioTotalSinDescuento
            ivaneto = gravada5 + gravada10 + iva5 + iva10
            baseIva = gravada5 + gravada10
        End If
        Dim totaliva As Decimal

        totaliva = iva5 + iva10
        ' The shared DataTable is attached to myDataSet on first use, because adding a table that
        ' already belongs to a DataSet throws.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then
            myDataSet.Tables.Add(detPresupuestoVentas)
        End If

        ' TxtMoneda5 and TxtMoneda6 are overwritten with the computed exempt and taxed amounts,
        ' and the row columns below read these boxes back, so these assignments must stay ahead of
        ' the row writes.
        TxtMoneda4.Text = CDec(precioConDescuento)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda18.Text = CDec(ultimocosto)
        TxtMoneda3.TextoSQL(CStr(cantidad))

        TxtMoneda5.TextoSQL(CStr(exenta))
        TxtMoneda6.TextoSQL(CStr(ivaneto))

        ' EstadoDetalle 2 means an existing line is being edited, and Linea is its 1-based
        ' position, so the row index is Linea - 1. Both are cleared afterwards so the next call
        ' appends.
        If EstadoDetalle = 2 Then
            detPresupuestoVentas.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            ' Holds the unit price divided by the coefficient for rates 5 and 10, or the
            ' discounted price for rate 0.
            detPresupuestoVentas.Rows(Linea - 1).Item("precioventaneto") = precioventaBruto

            detPresupuestoVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista

            detPresupuestoVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Gravada") = gravada
            detPresupuestoVentas.Rows(Linea - 1).Item("GravadaBruta") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("baseGravadaIva") = baseIva
            detPresupuestoVentas.Rows(Linea - 1).Item("Iva") = totaliva
            detPresupuestoVentas.Rows(Linea - 1).Item("PorIva") = PorcIva_No_registrado
            detPresupuestoVentas.Rows(Linea - 1).Item("PorDesc") = pordesct
            detPresupuestoVentas.Rows(Linea - 1).Item("Descuento") = descuento
            detPresupuestoVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1).Item("Costopromedio") = preciocosto
            detPresupuestoVentas.Rows(Linea - 1).Item("Eliminado") = 0
            ' precioseticoneto is never assigned in this method, so Ajuste stores 0.
            detPresupuestoVentas.Rows(Linea - 1).Item("Ajuste") = precioseticoneto
            ' Commission percentage, product code and currency are each looked up again in
            ' PRODUCTOS by the barcode in TextBox9 and the company code, one query per column.
            detPresupuestoVentas.Rows(Linea - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(Linea - 1).Item("CoefIva") = CoefIva

            Linea = 0
            EstadoDetalle = 0
        Else
            ' New lines are numbered count + 1, so an empty table gets Lin 1. Rows.Add appends at
            ' the end, which makes index lin - 1 the row just added.
            Dim oRow As DataRow
            Dim lin As Integer = detPresupuestoVentas.Rows.Count + 1
            oRow = detPresupuestoVentas.NewRow()
            oRow("Lin") = lin
            detPresupuestoVentas.Rows.Add(oRow)

            detPresupuestoVentas.Rows(lin - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(lin - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(lin - 1).Item("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(lin - 1).Item("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(lin - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(lin - 1).Item("precioventaneto") = precioventaBruto

            detPresupuestoVentas.Rows(lin - 1).Item("precioventalista") = precioventalista

            detPresupuestoVentas.Rows(lin - 1).Item("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(lin - 1).Item("Gravada") = gravada
            detPresupuestoVentas.Rows(lin - 1).Item("GravadaBruta") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(lin - 1).Item("baseGravadaIva") = baseIva
            detPresupuestoVentas.Rows(lin - 1).Item("Iva") = totaliva
            detPresupuestoVentas.Rows(lin - 1).Item("PorIva") = PorcIva_No_registrado
            detPresupuestoVentas.Rows(lin - 1).Item("PorDesc") = pordesct
            detPresupuestoVentas.Rows(lin - 1).Item("Descuento") = descuento
            detPresupuestoVentas.Rows(lin - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(lin - 1).Item("Costopromedio") = preciocosto
            detPresupuestoVentas.Rows(lin - 1).Item("Eliminado") = 0
            detPresupuestoVentas.Rows(lin - 1).Item("Ajuste") = precioseticoneto
            detPresupuestoVentas.Rows(lin - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(lin - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(lin - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(lin - 1).Item("CoefIva") = CoefIva


        End If

        ' Footer totals are rebuilt from the whole table after each insert or edit.
        Call MakeTotales()

    End Sub
    ''' <summary>
    ''' Recomputes the footer from scratch by summing all detail rows, so the result does not depend
    ''' on the order rows were added or edited; with no rows every sum stays 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim i As Integer
        Dim Exenta As Decimal
        Dim GravadaBruta As Decimal
        Dim Gravada As Decimal
        Dim Iva As Decimal
        Dim descuento As Decimal
        Dim cantidad As Decimal

        Dim IvaTotalBruto As Decimal
        Dim GravadaTotalBruta As Decimal
        Dim TotalBruto As Decimal
        Dim NetoGravado As Decimal

        Dim total1 As Decimal
        Dim total2 As Decimal
        Dim total As Decimal = total1 = total2 = 0

        Dim CoefIva As Decimal
        Dim gravadaiva As Decimal
        Dim descudiferente As Decimal = 0
        Dim descunoValidos As Decimal = 0

        creaTablaDescuento()

        Dim j As Integer = detPresupuestoVentas.Rows.Count

        For i = 1 To j
            Dim T As Decimal = CDec(0)

            ' Each column is assigned to a Decimal, so a DBNull in any of them fails the
            ' conversion; every row needs these columns filled, as MakeDataSet does.
            T = detPresupuestoVentas.Rows(i - 1).Item("Exenta")
            Exenta = Exenta + T
            T = CDec(0)

            T = detPresupuestoVentas.Rows(i - 1).Item("GravadaBruta")
            GravadaBruta = GravadaBruta + T
            T = CDec(0)

            T = detPresupuestoVentas.Rows(i - 1).Item("Gravada")
            Gravada = Gravada + T
            T = CDec(0)

            T = detPresupuestoVentas.Rows(i - 1).Item("Iva")
            Iva = Iva + T
            T = CDec(0)

            T = detPresupuestoVentas.Rows(i - 1).Item("Descuento")
            descuento = descuento + T

            ' Discounts are split by whether the row has a non-zero rate. baseGravadaIva is summed
            ' only for rows with a non-zero coefficient, so exempt-customer rows stay out of
            ' gravadaiva.
            If detPresupuestoVentas.Rows(i - 1).Item("PorIva") > 0 Then
                descudiferente = CDec(descudiferente + detPresupuestoVentas.Rows(i - 1).Item("Descuento"))
            Else
                descunoValidos = descunoValidos + detPresupuestoVentas.Rows(i - 1).Item("Descuento")
            End If
            T = CDec(0)

            T = detPresupuestoVentas.Rows(i - 1).Item("cantidad")
            cantidad = cantidad + T
            CoefIva = detPresupuestoVentas.Rows(i - 1).Item("CoefIva")

            If CoefIva <> 0 Then
                gravadaiva = gravadaiva + detPresupuestoVentas.Rows(i - 1).Item("baseGravadaIva")
            End If
        Next
        ' This first pass writes unrounded sums: TxtMoneda8 is taxed plus discount, TxtMoneda9 the
        ' grand gross and TxtMoneda12 the net after discount. TxtMoneda7, 8 and 12 are read back
        ' below, so their rounding must come after those reads.
        TxtMoneda7.Text = Exenta
        TxtMoneda8.Text = GravadaBruta + descuento
        TxtMoneda9.Text = Exenta + GravadaBruta + descuento
        TxtMoneda12.Text = Exenta + GravadaBruta - descuento

        ' Gross-up by the general discount in TxtMoneda17 as value × 100 / (100 − percentage).
        ' With TxtMoneda8 at 900 and 10%, IvaTotalBruto is 1000, and at 0% values pass through
        ' unchanged.
        IvaTotalBruto = Math.Round(CDbl(TxtMoneda8.Text) * 100 / (100 - CDbl(TxtMoneda17.Text)), DecimalesSet2, MidpointRounding.AwayFromZero)
        GravadaTotalBruta = Math.Round(CDbl(TxtMoneda7.Text) * 100 / (100 - CDbl(TxtMoneda17.Text)), DecimalesSet2, MidpointRounding.AwayFromZero)

        TotalBruto = IvaTotalBruto + GravadaTotalBruta

        ' NetoGravado is gross total minus net total, the amount the general discount removes:
        ' 1000 − 900 = 100 in the example above.
        NetoGravado = Math.Round(TotalBruto - TxtMoneda12.Text, DecimalesSet2, MidpointRounding.AwayFromZero)

        ' Display values are rounded to each box's own TxtMonedaDecimales before being passed to
        ' TextoSQL.
        TxtMoneda8.Text = Math.Round(IvaTotalBruto, CInt(TxtMoneda8.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.Text = Math.Round(GravadaTotalBruta, CInt(TxtMoneda7.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda9.Text = Math.Round(TotalBruto, CInt(TxtMoneda9.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda10.Text = NetoGravado

        TxtMoneda10.Text = Math.Round(CDec(TxtMoneda10.Text), CInt(TxtMoneda10.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)


        TxtMoneda11.Text = Iva

        TxtMoneda11.Text = Math.Round(CDec(TxtMoneda11.Text), CInt(TxtMoneda11.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        TxtMoneda12.Text = Math.Round(CDec(TxtMoneda12.Text), CInt(TxtMoneda12.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda26.Text = cantidad
        TxtMoneda26.Text = Math.Round(CDec(TxtMoneda26.Text), CInt(TxtMoneda26.TxtMonedaDecimales), MidpointRounding.AwayFromZero)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' The Tag properties keep figures apart from the rounded text: tax rounded to 5 decimals,
        ' the taxed sum minus that tax, and the exempt sum, while TxtMoneda10's Tag is set to 0.
        TxtMoneda11.Tag = Math.Round(Iva, 5, MidpointRounding.AwayFromZero)
        TxtMoneda10.Tag = 0
        TxtMoneda8.Tag = GravadaBruta - Math.Round(Iva, 5, MidpointRounding.AwayFromZero)
        TxtMoneda7.Tag = Exenta

    End Sub
    ''' <summary>
    ''' The style's MappingName must equal the table name for dgDetalle to apply it. Once column
    ''' styles exist, the grid shows only these seven columns, leaving cost, tax and code columns
    ''' hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tsPresupuestoVentas As New DataGridTableStyle
        Dim tcLin As DataGridTextBoxColumn
        tsPresupuestoVentas.MappingName = "detPresupuestoVentas"
        tsPresupuestoVentas.AlternatingBackColor = Color.LightGray
        tsPresupuestoVentas.AllowSorting = False

        ' Narrow, headerless column for the line number assigned when the row was appended.
        tcLin = New DataGridTextBoxColumn
        tcLin.MappingName = "Lin"
        tcLin.HeaderText = ""
        tcLin.Width = 25
        tsPresupuestoVentas.GridColumnStyles.Add(tcLin)

        tcLin = New DataGridTextBoxColumn
        tcLin.MappingName = "Codigo"
        tcLin.HeaderText = "Codigo"
        tcLin.Width = 90
        tsPresupuestoVentas.GridColumnStyles.Add(tcLin)

        tcLin = New DataGridTextBoxColumn
        tcLin.MappingName = "Descripcion"
        tcLin.HeaderText = "Descripción"
        tcLin.Width = 220
        tsPresupuestoVentas.GridColumnStyles.Add(tcLin)

        tcLin = New DataGridTextBoxColumn
        tcLin.MappingName = "Cantidad"
        tcLin.HeaderText = "Cantidad"
        tcLin.Width = 70
        tsPresupuestoVentas.GridColumnStyles.Add(tcLin)

        tcLin = New DataGridTextBoxColumn
        tcLin.MappingName = "Precioventabruto"
        tcLin.HeaderText = "Precio"
        tcLin.Width = 70
        tsPresupuestoVentas.GridColumnStyles.Add(tcLin)

        tcLin = New DataGridTextBoxColumn
        tcLin.MappingName = "Exenta"
        tcLin.HeaderText = "Exenta"
        tcLin.Width = 70
        tsPresupuestoVentas.GridColumnStyles.Add(tcLin)

        tcLin = New DataGridTextBoxColumn
        tcLin.MappingName = "Gravada"
        tcLin.HeaderText = "Gravada"
        tcLin.Width = 90
        tsPresupuestoVentas.GridColumnStyles.Add(tcLin)

        tsPresupuestoVentas.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so its cells cannot be typed into.
        dgDetalle.ReadOnly = True

        ' Clearing first lets this run more than once, since the collection rejects a second style
        ' with the same MappingName.
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(tsPresupuestoVentas)

    End Sub
End Class
End Namespace
