' Computes the sale form's invoice totals from the rows of the detVentas table, builds the
' DataGrid table styles that display those rows, and loads a chosen row back into the detail
' fields. MakeTotales2022 sums each row's exempt, taxable, IVA, discount, quantity and advance
' amounts and splits discounts by whether the row carries IVA. It writes rounded totals to the
' total text boxes and unrounded ones to their Tag properties. The Tipoventaneta flag selects
' gross or net figures both there and in MakeDataStyleConColor, so the grid and the totals follow
' the same split. CargarLinea reads the row at the 1-based Linea and refreshes the totals through
' MakeTotales2022.
Option Compare Text
Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Totals are rebuilt from zero on every call: CreaTablaDescuento runs first and the form-level
    ''' descuentogra and descuentoexe are reset, so repeated calls after row changes do not pile up
    ''' earlier sums.
    ''' </summary>
    Private Sub MakeTotales2022()

        Dim kexenta As Decimal
        Dim kgravada As Decimal
        Dim kexentaneto As Decimal
        Dim kgravadaneto As Decimal

        Dim kiva As Decimal
        Dim kdescuento As Decimal
        Dim kproducto As Decimal
        Dim kanticipos As Decimal
        Dim i As Integer
        Dim monto As Decimal
        Dim porcenGravada As Decimal

        Dim pexenta As Decimal
        Dim pgravada As Decimal

        kanticipos = 0
        porcenGravada = pgravada = pexenta = 0

        Dim kgravada10 As Decimal
        descuentogra = 0
        descuentoexe = 0
        Dim coeficienteiva As Decimal

        CreaTablaDescuento()
        Dim cantfilas As Integer
        cantfilas = detVentas.Rows.Count

        ' The counter runs from 1 to the row count and indexes with i - 1. An empty table skips
        ' the loop and leaves every total at zero. Each summed column is converted to Decimal, so
        ' a DBNull in any of them throws.
        For i = 1 To cantfilas

            monto = 0
            monto = detVentas.Rows(i - 1)("Exentabruta")
            kexenta = kexenta + monto


            monto = 0
            monto = detVentas.Rows(i - 1)("ExentaNeta")
            kexentaneto = kexentaneto + monto

            monto = 0

            ' The advance is stored per unit, so it is multiplied by quantity: 2 units with
            ' AnticipoPorPrecioItem 5000 add 10000.
            monto = detVentas.Rows(i - 1)("AnticipoPorPrecioItem") * detVentas.Rows(i - 1)("Cantidad")
            kanticipos = kanticipos + monto

            monto = 0
            ' Despite the names, kgravadaneto sums GravadaBruta and kgravada sums GravadaNeta. The
            ' GravadaNeta sum is replaced by kgravada10 after the loop.
            monto = detVentas.Rows(i - 1)("GravadaBruta")
            kgravadaneto = kgravadaneto + monto

            monto = detVentas.Rows(i - 1)("GravadaNeta")
            kgravada = kgravada + monto

            monto = 0
            monto = detVentas.Rows(i - 1)("Iva")
            kiva = kiva + monto
            monto = 0
            monto = detVentas.Rows(i - 1)("Descuento")
            kdescuento = kdescuento + monto

            ' Rows with PorIva above zero count as taxable, so their discount goes to
            ' descuentogra. Rows with zero or negative PorIva add to descuentoexe.
            If detVentas.Rows(i - 1)("PorIva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(i - 1)("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(i - 1)("Descuento")
            End If

            monto = 0
            monto = detVentas.Rows(i - 1)("cantidad")

            kproducto = kproducto + monto


            ' Only rows with a nonzero CoefIva add their baseGravadaIva. That sum becomes the
            ' taxable base for every total below.
            coeficienteiva = detVentas.Rows(i - 1)("CoefIva")

            If coeficienteiva <> 0 Then
                kgravada10 = kgravada10 + detVentas.Rows(i - 1)("baseGravadaIva")

            End If

        Next

        ' From here on, kgravada holds the taxable base, not the GravadaNeta sum.
        kgravada = kgravada10


        Dim ksubtotal As Decimal

        ' Discounts are added back so the subtotals show pre-discount amounts: a base of 1000 with
        ' a taxable discount of 50 gives ksubtotal 1050. Exempt discounts go back into kexenta the
        ' same way.
        ksubtotal = kgravada10 + descuentogra
        kexenta = kexenta + descuentoexe

        ' Gross-mode example: one taxed row with base 1000, Iva 100 and Descuento 50, plus one
        ' exempt row with Exentabruta 200, gives SubTotalGravada 1150, Total 1350 and TotalFactura
        ' 1300.
        If Tipoventaneta = 0 Then

            TxtSubTotalGravada.Text = ksubtotal + kiva
            TxtSubTotalExenta.Text = kexenta
            TxtTotal.Text = kexenta + ksubtotal + kiva
            TxtTotalAnticipo.Text = kanticipos
            TxtTotalFactura.Text = kexenta + ksubtotal + kiva - kdescuento

        Else

            ' Net mode adds the whole discount, taxable and exempt, to the taxable subtotal.
            ' TotalFactura subtracts descuentogra from ksubtotal, which leaves kexentaneto + base
            ' + kiva: 200 + 1050 + 100 - 50 gives 1300.
            TxtSubTotalGravada.Text = kgravada + kdescuento + kiva
            TxtSubTotalExenta.Text = kexentaneto
            TxtTotal.Text = kexentaneto + kgravada + kdescuento + kiva
            TxtTotalAnticipo.Text = kanticipos
            TxtTotalFactura.Text = kexentaneto + ksubtotal + kiva - descuentogra
        End If

        ' Each box's Text is set from a Decimal, read back with CDec and rounded half away from
        ' zero to that box's own TxtMonedaDecimales, so 2.5 at zero decimals becomes 3. TextoSQL
        ' then receives the rounded text.
        TxtSubTotalGravada.Text = Math.Round(CDec(TxtSubTotalGravada.Text), TxtSubTotalGravada.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
        TxtSubTotalExenta.Text = Math.Round(CDec(TxtSubTotalExenta.Text), TxtSubTotalExenta.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)

        TxtTotal.Text = Math.Round(CDec(TxtTotal.Text), TxtTotal.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtTotal.TextoSQL(TxtTotal.Text)
        ' Discount and IVA are written unrounded first and then go through the same text round
        ' trip.
        TxtTotalDescuento.Text = kdescuento
        TxtTotalDescuento.Text = Math.Round(CDec(TxtTotalDescuento.Text), TxtTotalDescuento.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
        TxtTotalIva.Text = kiva
        TxtTotalIva.Text = Math.Round(CDec(TxtTotalIva.Text), TxtTotalIva.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtTotalIva.TextoSQL(TxtTotalIva.Text)

        ' For advance sales, the rounded taxable subtotal minus the advances is divided by 11 and
        ' passed only to TextoSQL; the visible TxtTotalIva text keeps the rounded kiva. Example:
        ' 12100 - 1100 = 11000, and 11000 / 11 = 1000.
        If VentaConAnticipo = 1 Then
            Dim gravadaSinAnticipo As Decimal
            Dim ivaSinAnticipo As Decimal

            gravadaSinAnticipo = CDec(TxtSubTotalGravada.Text) - kanticipos
            ivaSinAnticipo = gravadaSinAnticipo / 11
            TxtTotalIva.TextoSQL(ivaSinAnticipo)

        End If

        TxtTotalFactura.Text = Math.Round(CDec(TxtTotalFactura.Text), TxtTotalFactura.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)


        TxtTotalAnticipo.Text = Math.Round(CDec(TxtTotalAnticipo.Text), TxtTotalAnticipo.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtTotalAnticipo.TextoSQL(TxtTotalAnticipo.Text)




        ' Quantity goes through the same rounding with TxtTotalCantidad's own decimals, so
        ' fractional quantities are cut to that many places.
        TxtTotalCantidad.Text = kproducto
        TxtTotalCantidad.Text = Math.Round(CDec(TxtTotalCantidad.Text), TxtTotalCantidad.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtTotalCantidad.TextoSQL(TxtTotalCantidad.Text)


        ' Tags keep unrounded figures beside the rounded Text. In net mode the discount Tag is
        ' zero and the taxable Tag is the base without added-back discounts.
        TxtTotalIva.Tag = kiva


        If Tipoventaneta = 0 Then

            TxtTotalDescuento.Tag = kdescuento
            TxtSubTotalGravada.Tag = ksubtotal
            TxtSubTotalExenta.Tag = kexenta
        Else
            TxtTotalDescuento.Tag = 0
            TxtSubTotalGravada.Tag = kgravada
            TxtSubTotalExenta.Tag = kexentaneto

        End If

        ' The Boolean VentaAnticipo is checked here, separate from the integer VentaConAnticipo
        ' above. The budget text treats "." as a thousands separator and "," as the decimal mark,
        ' so "1.500.000,50" compares as 1500000.50.
        If VentaAnticipo Then
            If (CDec(TxtTotalPresupuestos.Text.Replace(".", "").Replace(",", "."))) > 0 Then
                Dim ktotalpresupuesto As Decimal

                ' Here only the dots are stripped before the implicit String-to-Decimal
                ' conversion, which follows the current culture.
                ktotalpresupuesto = TxtTotalPresupuestos.Text.Replace(".", "")

                ' The percentage is the rounded TotalFactura × 100 / budget total; it is kept
                ' unrounded in Tag and shown at two decimals. For example, 300000 against 1500000
                ' gives 20. A budget of zero or less takes the Else branch and shows 0.
                TxtPorcenAnticipo.Tag = CDec(TxtTotalFactura.Text) * 100
                TxtPorcenAnticipo.Tag = TxtPorcenAnticipo.Tag / ktotalpresupuesto

                TxtPorcenAnticipo.Text = Math.Round(CDec(TxtPorcenAnticipo.Tag), 2)

            Else
                TxtPorcenAnticipo.Text = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' A separate totalling routine. TxtTotal and TxtSubTotalGravada use the GravadaBruta sum,
    ''' amounts are rounded to canDecimales or passed through sentfuncion.Ajuste, and the IVA Tag is
    ''' stored as a string.
    ''' </summary>
    Private Sub MakeTotales2022bk010223()
        Dim kexenta As Decimal
        Dim kgravada As Decimal
        Dim kgravadaneta As Decimal
        Dim kiva As Decimal
        Dim kdescuento As Decimal
        Dim kproducto As Decimal
        Dim i As Integer
        Dim monto As Decimal
        Dim exentafila As Decimal
        Dim gravadafila As Decimal
        Dim pordescuento As Decimal
        Dim kivafinal As Decimal

        Dim kgravada10 As Decimal
        Dim iva5 As Decimal

        kgravada10 = kivafinal = iva5 = 0

        descuentogra = 0
        descuentoexe = 0
        Dim coeficienteiva As Decimal
        Dim kbaseGravada10 As Decimal

        CreaTablaDescuento()
        Dim cantfilas As Integer
        cantfilas = detVentas.Rows.Count

        ' Same 1-based loop. exentafila and gravadafila hold the current row's gross amounts for
        ' the PorDesc term.
        For i = 1 To cantfilas

            monto = 0
            monto = detVentas.Rows(i - 1)("Exentabruta")
            exentafila = detVentas.Rows(i - 1)("Exentabruta")
            kexenta = kexenta + monto

            monto = 0
            monto = detVentas.Rows(i - 1)("GravadaBruta")
            gravadafila = detVentas.Rows(i - 1)("GravadaBruta")
            kgravada = kgravada + monto

            monto = detVentas.Rows(i - 1)("GravadaNeta")
            kgravadaneta = kgravadaneta + monto

            monto = 0
            monto = detVentas.Rows(i - 1)("Iva")
            kiva = kiva + monto
            monto = 0
            monto = detVentas.Rows(i - 1)("Descuento")
            kdescuento = kdescuento + monto



            If detVentas.Rows(i - 1)("PorIva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(i - 1)("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(i - 1)("Descuento")
            End If

            monto = 0
            monto = detVentas.Rows(i - 1)("cantidad")

            kproducto = kproducto + monto

            pordescuento = detVentas.Rows(i - 1)("PorDesc")
            coeficienteiva = detVentas.Rows(i - 1)("CoefIva")
            ' iva5 adds each row's gross amount times its PorDesc percentage: 1000 gross at
            ' PorDesc 10 adds 100.
            iva5 = iva5 + (gravadafila + exentafila) * pordescuento / 100

            If coeficienteiva <> 0 Then
                kbaseGravada10 = kbaseGravada10 + detVentas.Rows(i - 1)("baseGravadaIva")
                kgravada10 = kgravada10 + (gravadafila - kiva) - detVentas.Rows(i - 1)("Descuento")
            End If

            ' This is assigned on every pass, so after the loop kivafinal equals the full IVA sum.
            kivafinal = kiva

        Next

        ' As in MakeTotales2022, the base from rows with a nonzero CoefIva replaces the
        ' GravadaNeta sum.
        kgravadaneta = kbaseGravada10


        Dim ksubtotal As Decimal

        ksubtotal = kbaseGravada10 + descuentogra

        ' Tag gets the discount before rounding to canDecimales; ktotalfactura below uses the
        ' rounded value.
        TxtTotalDescuento.Tag = kdescuento
        kdescuento = System.Math.Round(kdescuento, canDecimales)
        TxtTotalDescuento.Text = kdescuento
        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)

        TxtTotal.Text = kexenta + kgravada
        TxtSubTotalExenta.Text = kexenta
        TxtSubTotalGravada.Text = kgravada
        TxtTotalCantidad.Text = kproducto
        TxtTotalDescuento.Text = kdescuento
        TxtTotalIva.Text = kiva

        Dim ktotalfactura As Decimal
        ' Example: exempt 200 + taxable 1100 - discount 50 gives 1150.
        ktotalfactura = (kexenta + kgravada) - kdescuento

        TxtTotal.TextoSQL(TxtTotal.Text)
        TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
        TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
        TxtTotalCantidad.TextoSQL(TxtTotalCantidad.Text)

        TxtTotalDescuento.Text = sentfuncion.Ajuste(kdescuento, canDecimales)
        TxtTotalIva.Text = Math.Round(kiva, canDecimales)
        TxtTotalFactura.Text = sentfuncion.Ajuste(ktotalfactura, canDecimales)


        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
        TxtTotalIva.TextoSQL(TxtTotalIva.Text)
        TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)

        iva5 = sentfuncion.Ajuste(iva5, 5)
        Dim miivastr As String
        miivastr = iva5.ToString
        miivastr = miivastr.Replace(".", "")
        miivastr = miivastr.Replace(",", ".")

        ' kivafinal is rounded to five places. Its ToString then loses its dots and has commas
        ' turned into dots, so "1234,56789" becomes "1234.56789" for the Tag.
        kivafinal = Math.Round(kivafinal, 5)
        Dim kiva1 As String
        kiva1 = kivafinal.ToString
        kiva1 = kiva1.Replace(".", "")
        kiva1 = kiva1.Replace(",", ".")
        TxtTotalIva.Tag = kiva1
        TxtTotalIva.Text = TxtTotalIva.Text

        kgravada10 = sentfuncion.Ajuste(kgravada10, 5)
        Dim migravaloknstr As String
        migravaloknstr = kgravada10.ToString
        migravaloknstr = migravaloknstr.Replace(".", "")
        migravaloknstr = migravaloknstr.Replace(",", ".")
        ' In gross mode the Tag gets the base plus the taxable discount; otherwise it gets the
        ' plain base.
        If Tipoventaneta = 0 Then
            TxtSubTotalGravada.Tag = ksubtotal
        Else
            TxtSubTotalGravada.Tag = kgravadaneta ''se pone esto para que el iva este calculado desde el subtotal
        End If


        ' Same advance percentage as in MakeTotales2022, but built from ktotalfactura and budget
        ' text parsed with dots removed and commas as decimals: 1150 against "11.500" gives 10.
        If VentaAnticipo Then
            If (CDec(TxtTotalPresupuestos.Text.Replace(".", "").Replace(",", "."))) > 0 Then
                TxtPorcenAnticipo.Text = Math.Round((ktotalfactura * 100) / (CDec(TxtTotalPresupuestos.Text.Replace(".", "").Replace(",", "."))), 2)
            Else
                TxtPorcenAnticipo.Text = 0
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fixed-layout style. MappingName "detVentas" ties it to the bound list of that name. Once a
    ''' style with column styles applies, only the listed columns appear, in the order added, each
    ''' matched by column name.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle

        With TableStyle
            .MappingName = "detVentas"
            .AlternatingBackColor = Color.LightGray
            .AllowSorting = False

            Dim columna As DataGridTextBoxColumn

            columna = New DataGridTextBoxColumn

            With columna
                .MappingName = "Lin"
                .HeaderText = ""
                .Width = 25
            End With
            TableStyle.GridColumnStyles.Add(columna)

            columna = New DataGridTextBoxColumn

            With columna
                .MappingName = "Codigo"
                .HeaderText = "Codigo"
                .Width = 90
            End With
            TableStyle.GridColumnStyles.Add(columna)
            columna = New DataGridTextBoxColumn

            With columna
                .MappingName = "Descripcion"
                .HeaderText = "Descripción"
                .Width = 220
            End With
            TableStyle.GridColumnStyles.Add(columna)

            columna = New DataGridTextBoxColumn
            With columna

                .MappingName = "Cantidad"
                .HeaderText = "Cantidad"
                .Width = 70
            End With
            TableStyle.GridColumnStyles.Add(columna)
            columna = New DataGridTextBoxColumn
            With columna

                .MappingName = "Precioventabruto"
                .HeaderText = "Precio"
                .Width = 70
            End With
            TableStyle.GridColumnStyles.Add(columna)
            columna = New DataGridTextBoxColumn
            With columna
                .MappingName = "Exenta"
                .HeaderText = "Exenta"
                .Width = 70
            End With
            TableStyle.GridColumnStyles.Add(columna)

            columna = New DataGridTextBoxColumn
            With columna
                .MappingName = "Gravada"
                .HeaderText = "Gravada"
                .Width = 70
            End With
            TableStyle.GridColumnStyles.Add(columna)

            columna = New DataGridTextBoxColumn
            With columna
                .MappingName = "Anticipo"
                .HeaderText = "Anticipo"
                .Width = 70
            End With
            TableStyle.GridColumnStyles.Add(columna)


            .SelectionBackColor = Color.PaleGreen
        End With


        ' The grid is read-only; CargarLinea is what copies a row into the editable detail fields.
        DgDetalle.ReadOnly = True
        ' Clearing first lets the method run again, because the table styles collection rejects a
        ' second style with the same MappingName.
        DgDetalle.TableStyles.Clear()
        DgDetalle.TableStyles.Add(TableStyle)

    End Sub
    ''' <summary>
    ''' Variant whose price, exempt and taxable columns follow Tipoventaneta: Precioventabruto,
    ''' Exentabruta and GravadaBruta when it is 0, otherwise precioventanetoiva, ExentaNeta and
    ''' GravadaNeta. This matches the gross/net split of MakeTotales2022. Extra columns are added
    ''' for advance sales.
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        Dim TableStyle As New DataGridTableStyle

        With TableStyle
            .MappingName = "detVentas"
            .AlternatingBackColor = Color.LightGray
            .AllowSorting = False
            Dim columna As DataGridTextBoxColumn
            columna = New DataGridTextBoxColumn

            With columna
                .MappingName = "Lin"
                .HeaderText = ""
                .Width = 25
            End With
            TableStyle.GridColumnStyles.Add(columna)

            columna = New DataGridTextBoxColumn

            With columna
                .MappingName = "Codigo"
                .HeaderText = "Codigo"
                .Width = 90
            End With
            TableStyle.GridColumnStyles.Add(columna)
            columna = New DataGridTextBoxColumn

            With columna
                .MappingName = "Descripcion"
                .HeaderText = "Descripción"
                .Width = 220
            End With
            TableStyle.GridColumnStyles.Add(columna)

            columna = New DataGridTextBoxColumn
            With columna

                .MappingName = "Cantidad"
                .HeaderText = "Cantidad"
                .Width = 70
            End With
            TableStyle.GridColumnStyles.Add(columna)
            If Tipoventaneta = 0 Then

                columna = New DataGridTextBoxColumn
                With columna

                    .MappingName = "Precioventabruto"
                    .HeaderText = "Precio"
                    .Width = 70
                End With
                TableStyle.GridColumnStyles.Add(columna)
            Else

                columna = New DataGridTextBoxColumn
                With columna

                    .MappingName = "precioventanetoiva"
                    .HeaderText = "Precio"
                    .Width = 70
                End With
                TableStyle.GridColumnStyles.Add(columna)
            End If


            If Tipoventaneta = 0 Then

                columna = New DataGridTextBoxColumn
                With columna
                    .MappingName = "Exentabruta"
                    .HeaderText = "Exenta"
                    .Width = 70
                End With
                TableStyle.GridColumnStyles.Add(columna)

            Else

                ' The net exempt column is a ColorGrilla2 instead of a plain text column. Because
                ' it is held in a DataGridTextBoxColumn variable, it must convert to that type.
                columna = New ColorGrilla2
                With columna
                    .MappingName = "ExentaNeta"
                    .HeaderText = "Exenta"
                    .Width = 70
                End With
                TableStyle.GridColumnStyles.Add(columna)

            End If

            If Tipoventaneta = 0 Then

                columna = New DataGridTextBoxColumn
                With columna
                    .MappingName = "GravadaBruta"
                    .HeaderText = "Gravada"
                    .Width = 75
                End With
                TableStyle.GridColumnStyles.Add(columna)

            Else

                columna = New DataGridTextBoxColumn
                With columna
                    .MappingName = "GravadaNeta"
                    .HeaderText = "Gravada"
                    .Width = 75
                End With
                TableStyle.GridColumnStyles.Add(columna)

            End If


            ' The integer VentaConAnticipo adds the advance column and the Boolean VentaAnticipo
            ' adds Observacion; both can be present at once.
            If VentaConAnticipo = 1 Then
                columna = New DataGridTextBoxColumn
                With columna
                    .MappingName = "MONTOANTICIPO"
                    .HeaderText = "Anticipo"
                    .Width = 100
                End With
                TableStyle.GridColumnStyles.Add(columna)
            End If

            If VentaAnticipo = True Then

                columna = New DataGridTextBoxColumn
                With columna
                    .MappingName = "Observacion"
                    .HeaderText = "Observacion"
                    .Width = 100
                End With
                TableStyle.GridColumnStyles.Add(columna)

            End If


            .SelectionBackColor = Color.PaleGreen
        End With


        DgDetalle.ReadOnly = True
        DgDetalle.TableStyles.Clear()
        DgDetalle.TableStyles.Add(TableStyle)

    End Sub

    ''' <summary>
    ''' Clears the detail fields before putting focus on the product box, ready for a new line.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()

        LimpiarDetalle()
        TxtProducto.Focus()

    End Sub

    ''' <summary>
    ''' Linea is 1-based, so a value outside 1 to the row count throws. Values are implicitly
    ''' converted, so a DBNull in any column read here, Observacion included, fails the conversion.
    ''' </summary>
    Private Sub CargarLinea()

        TxtProducto.Text = detVentas.Rows(Linea - 1)("Codigo")
        TxtProductoDescripcion.Text = detVentas.Rows(Linea - 1)("Descripcion")
        TxtCantidad.Text = detVentas.Rows(Linea - 1)("Cantidad")
        TxtProductoPrecio.Text = detVentas.Rows(Linea - 1)("Precioventabruto")
        precioventalista = detVentas.Rows(Linea - 1)("Precioventalista")
        TxtDetalleGravada.Text = detVentas.Rows(Linea - 1)("GravadaBruta")
        TxtDetalleExenta.Text = detVentas.Rows(Linea - 1)("Exentabruta")
        TxtObservacion.Text = detVentas.Rows(Linea - 1)("Observacion")

        precioventalista = detVentas.Rows(Linea - 1)("Precioventalista")

        ' Totals are recomputed from the whole table once the row's fields are filled.
        MakeTotales2022()

        EstadoDetalle = 2

        ' In advance sales, product and price are locked so only the quantity can change. Both
        ' Validated handlers are called directly with Nothing as sender and arguments, so they
        ' must not depend on either. Their work on the loaded values runs without waiting for
        ' focus to leave the fields.
        If VentaConAnticipo = 1 Then
            TxtProducto.ReadOnly = True
            TxtCantidad.Focus()
            TextBox9_Validated(Nothing, Nothing)
            TxtProductoPrecio.ReadOnly = True
            Txtmoneda4_Validated(Nothing, Nothing)
        Else
            TxtProducto.Focus()
        End If


    End Sub
End Class
End Namespace
