' Computes the sale form's footer totals from the rows of the detVentas table and defines how that
' table is laid out in the detail grid. MakeTotales2022 sums each row's exenta, gravada, IVA,
' discount, quantity and anticipo columns, splits the discount by whether the row carries IVA, and
' picks bruto or neto subtotal formulas by Tipoventaneta. It then rounds each total to its text
' box's currency decimals and keeps unrounded figures in the boxes' Tag; MakeTotales2022bk010223
' builds a similar footer from the bruto columns. MakeDataStyle and MakeDataStyleConColor replace
' the grid's table style, the latter choosing columns by Tipoventaneta and the anticipo flags.
' CargarLinea copies the row numbered Linea into the entry boxes and recomputes totals,
' AgregarNuevoDetalle clears them for a new line, and Option Compare Text makes string comparisons
' here case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes every footer total from scratch on each call, so it can run after any row is
    ''' added, edited or loaded. Every row of detVentas must hold numeric values in the columns read
    ''' below, because a DBNull cannot be converted to Decimal and would throw. On an empty table
    ''' the loop never runs and all totals come out 0.
    ''' </summary>
    Private Sub MakeTotales2022()
        Dim I As Integer, valor As Decimal
        'variables 2022
        Dim valorColumnaGravadaNeta As Decimal
        Dim valorColumnaIva As Decimal
        Dim valorColumnaDescuento As Decimal
        Dim valorTotalCantidad As Decimal
        Dim valorcondiva As Decimal

        Dim acumGravadaBruta As Decimal
        Dim acumExentaBruta As Decimal
        Dim acumGravadaNeta As Decimal
        Dim acumExentaNeta As Decimal
        Dim acumNetoIva As Decimal

        Dim acumGravadaOtraTasa As Decimal

        Dim totalventasanticipo As Decimal


        totalventasanticipo = 0

        Dim valorcalculo As Decimal

        Dim baseGravada05hastaJun As Decimal
        Dim baseGravada05 As Decimal

        valorcalculo = acumNetoIva = valorcondiva = 0


        ' Both discount accumulators are form fields, so they are zeroed here; without this, a
        ' second call would add every row's discount on top of the previous pass.
        descuentogra = 0
        descuentoexe = 0
        CreaTablaDescuento()


        For I = 1 To detVentas.Rows.Count

            '==========================================================   COLUMNA EXENTA BRUTA
            valor = 0
            valor = detVentas.Rows(I - 1)("Exentabruta")

            acumExentaBruta = acumExentaBruta + valor
            '==========================================================   COLUMNA EXENTA NETA
            valor = 0
            valor = detVentas.Rows(I - 1)("ExentaNeta")
            acumExentaNeta = acumExentaNeta + valor

            '==========================================================   COLUMNA ANTICIPO
            valor = 0
            valor = detVentas.Rows(I - 1)("MontoAnticipo")
            totalventasanticipo = totalventasanticipo + valor

            '==========================================================   COLUMNA GRAVADA BRUTA
            valor = 0
            valor = detVentas.Rows(I - 1)("GravadaBruta")

            acumGravadaBruta = acumGravadaBruta + valor
            '==========================================================   COLUMNA GRAVADA NETA
            valorColumnaGravadaNeta = detVentas.Rows(I - 1)("GravadaNeta")
            acumGravadaNeta = acumGravadaNeta + valorColumnaGravadaNeta

            '==========================================================   COLUMNA IVA
            valor = 0
            valor = detVentas.Rows(I - 1)("Iva")
            valorColumnaIva = valorColumnaIva + valor

            '==========================================================   COLUMNA DESCUENTO
            valor = 0
            valor = detVentas.Rows(I - 1)("Descuento")
            valorColumnaDescuento = valorColumnaDescuento + valor


            ' A row with PorIva above zero counts its discount as gravada (descuentogra); a rate
            ' of zero or below counts it as exenta (descuentoexe). The split feeds the subtotal
            ' adjustments after the loop.
            If detVentas.Rows(I - 1)("PorIva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(I - 1)("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(I - 1)("Descuento")
            End If
            '==========================================================   COLUMNA  TOTAL CANTIDAD
            valor = 0
            valor = detVentas.Rows(I - 1)("cantidad")
            valorTotalCantidad = valorTotalCantidad + valor
            '==========================================================  BASE gravada iva
            baseGravada05 = detVentas.Rows(I - 1)("CoefIva")

            ' Only rows whose CoefIva is non-zero add their baseGravadaIva; rows with CoefIva 0
            ' contribute nothing to the gravada base.
            If baseGravada05 <> 0 Then

                baseGravada05hastaJun = baseGravada05hastaJun + detVentas.Rows(I - 1)("baseGravadaIva")

            End If

        Next

        ' The GravadaNeta sum built in the loop is replaced here by the baseGravadaIva sum, so
        ' every later use of acumGravadaNeta (neto subtotal, Tag, anticipo percentage) rests on
        ' baseGravadaIva.
        acumGravadaNeta = baseGravada05hastaJun
        ' Example: a base of 1000 with gravada discounts of 50 gives acumGravadaOtraTasa 1050, the
        ' discount being added back so the gravada subtotal is shown before discount.
        acumGravadaOtraTasa = baseGravada05hastaJun + descuentogra



        ' Exenta bruta likewise gets the exenta discounts added back, e.g. 200 plus 20 gives 220.
        acumExentaBruta = acumExentaBruta + descuentoexe


        ' Worked example for Tipoventaneta 0 with the figures above, IVA 100, total discount 70
        ' and no anticipo: gravada subtotal 1050 + 100 = 1150, exenta 220, total 1370, factura
        ' 1370 + 0 - 70 = 1300.
        If Tipoventaneta = 0 Then 'venta con iva correcto
            TxtSubTotalGravada.Text = acumGravadaOtraTasa + valorColumnaIva 'subtotal gravada
            TxtSubTotalExenta.Text = acumExentaBruta 'subtotal exenta
            TxtTotal.Text = acumExentaBruta + acumGravadaOtraTasa + valorColumnaIva
            TxtTotalAnticipo.Text = totalventasanticipo
            TxtTotalFactura.Text = acumExentaBruta + acumGravadaOtraTasa + valorColumnaIva + totalventasanticipo - valorColumnaDescuento
        Else  ' venta con iva sintético
            ' In the other mode the gravada subtotal adds the whole discount (gravada and exenta)
            ' to the base, and exenta uses ExentaNeta without any discount; TxtTotalFactura uses
            ' the same formula as the first branch, so the invoice total does not depend on
            ' Tipoventaneta.
            TxtSubTotalGravada.Text = acumGravadaNeta + valorColumnaDescuento + valorColumnaIva 'subtotal GRAVADA
            TxtSubTotalExenta.Text = acumExentaNeta 'subtotal exenta
            TxtTotal.Text = acumExentaNeta + acumGravadaNeta + valorColumnaDescuento + valorColumnaIva
            TxtTotalAnticipo.Text = totalventasanticipo
            TxtTotalFactura.Text = acumExentaBruta + acumGravadaOtraTasa + valorColumnaIva + totalventasanticipo - valorColumnaDescuento
        End If
        ' Each box is rounded to its own TxtMonedaDecimales with AwayFromZero, so a midpoint such
        ' as 2.5 at 0 decimals becomes 3 rather than 2; the rounded text is then passed to
        ' TextoSQL. CDec parses the text just written, using the current culture.
        TxtSubTotalGravada.Text = Math.Round(CDec(TxtSubTotalGravada.Text), TxtSubTotalGravada.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
        TxtSubTotalExenta.Text = Math.Round(CDec(TxtSubTotalExenta.Text), TxtSubTotalExenta.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
        TxtTotal.Text = Math.Round(CDec(TxtTotal.Text), TxtTotal.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtTotal.TextoSQL(TxtTotal.Text)
        ' Discount and IVA are written from the raw sums and rounded the same way; quantity below
        ' also rounds with the TxtMonedaDecimales of its own box.
        TxtTotalDescuento.Text = valorColumnaDescuento
        TxtTotalDescuento.Text = Math.Round(CDec(TxtTotalDescuento.Text), TxtTotalDescuento.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
        TxtTotalIva.Text = valorColumnaIva
        TxtTotalIva.Text = Math.Round(CDec(TxtTotalIva.Text), TxtTotalIva.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtTotalIva.TextoSQL(TxtTotalIva.Text)
        TxtTotalFactura.Text = Math.Round(CDec(TxtTotalFactura.Text), TxtTotalFactura.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
        TxtTotalAnticipo.Text = Math.Round(CDec(TxtTotalAnticipo.Text), TxtTotalAnticipo.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtTotalAnticipo.TextoSQL(TxtTotalAnticipo.Text)
        TxtTotalCantidad.Text = valorTotalCantidad
        TxtTotalCantidad.Text = Math.Round(CDec(TxtTotalCantidad.Text), TxtTotalCantidad.TxtMonedaDecimales, MidpointRounding.AwayFromZero)

        TxtTotalCantidad.TextoSQL(TxtTotalCantidad.Text)
        ' The Tag properties keep unrounded figures beside the rounded text: IVA in both modes,
        ' and for discount, gravada and exenta the values of the active Tipoventaneta mode.
        TxtTotalIva.Tag = valorColumnaIva

        ' In neto mode the discount Tag is 0, and the gravada and exenta Tags hold the base and
        ' ExentaNeta sums with no discount added back.
        If Tipoventaneta = 0 Then
            TxtTotalDescuento.Tag = valorColumnaDescuento
            TxtSubTotalGravada.Tag = acumGravadaOtraTasa
            TxtSubTotalExenta.Tag = acumExentaBruta
        Else
            TxtTotalDescuento.Tag = 0
            TxtSubTotalGravada.Tag = acumGravadaNeta
            TxtSubTotalExenta.Tag = acumExentaNeta
        End If

        ' Only anticipo sales compute the percentage. Example: ExentaNeta 200 + base 1000 + IVA
        ' 100 = 1300 against a quote total shown as "5.200" gives 1300 * 100 / 5200 = 25; the Tag
        ' keeps DecimalesSet2 decimals and the text shows 2.
        If VentaAnticipo Then
            ' The "." thousands separators are removed and the "," decimal mark is kept, so
            ' "1.234,50" becomes "1234,50". CDec then reads that text with the current culture. A
            ' quote total of zero or less leaves the percentage at 0 and avoids dividing by zero.
            If CDec(TxtTotalPresupuestos.Text.Replace(".", "")) > 0 Then
                TxtPorcenAnticipo.Tag = Math.Round((acumExentaNeta + acumGravadaNeta + valorColumnaIva) * 100 / CDec(TxtTotalPresupuestos.Text.Replace(".", "")), DecimalesSet2)
                TxtPorcenAnticipo.Text = Math.Round(CDec(TxtPorcenAnticipo.Tag), 2)
            Else
                TxtPorcenAnticipo.Text = 0
            End If

        End If


    End Sub
    ''' <summary>
    ''' Computes the footer from bruto columns: the total is GravadaBruta plus Exentabruta, and the
    ''' invoice total subtracts the full discount. It also resets descuentogra and descuentoexe and
    ''' calls CreaTablaDescuento before summing, and needs the same numeric, non-null columns plus
    ''' PorDesc.
    ''' </summary>
    Private Sub MakeTotales2022bk010223()
        Dim I As Integer, valor As Decimal
        'variables 2022
        Dim valorColumnaGravadaNeta As Decimal
        Dim valorColumnaIva As Decimal
        Dim valorColumnaDescuento As Decimal
        Dim valorTotalCantidad As Decimal
        Dim valorcondiva As Decimal

        Dim acumGravadaBruta As Decimal
        Dim acumExentaBruta As Decimal
        Dim acumGravadaNeta As Decimal
        Dim acumNetoIva As Decimal

        Dim acumGravadaOtraTasa As Decimal

        Dim Ent10 As Decimal
        Dim valorcalculo As Decimal

        Dim baseGravada05hastaJun As Decimal
        Dim baseGravada05 As Decimal

        Dim TotalGravada05 As Decimal

        valorcalculo = acumNetoIva = valorcondiva = 0


        descuentogra = 0
        descuentoexe = 0
        CreaTablaDescuento()


        For I = 1 To detVentas.Rows.Count

            '==========================================================   COLUMNA EXENTA BRUTA
            valor = 0
            valor = detVentas.Rows(I - 1)("Exentabruta")
            ' Ent10 and TotalGravada05 hold only the current row's values; they are overwritten on
            ' each pass and used within the same iteration.
            Ent10 = detVentas.Rows(I - 1)("Exentabruta")

            acumExentaBruta = acumExentaBruta + valor
            '==========================================================   COLUMNA GRAVADA BRUTA
            valor = 0
            valor = detVentas.Rows(I - 1)("GravadaBruta")

            TotalGravada05 = detVentas.Rows(I - 1)("GravadaBruta")

            acumGravadaBruta = acumGravadaBruta + valor
            '==========================================================   COLUMNA GRAVADA NETA
            valorColumnaGravadaNeta = detVentas.Rows(I - 1)("GravadaNeta")
            acumGravadaNeta = acumGravadaNeta + valorColumnaGravadaNeta

            '==========================================================   COLUMNA IVA
            valor = 0
            valor = detVentas.Rows(I - 1)("Iva")
            valorColumnaIva = valorColumnaIva + valor

            '==========================================================   COLUMNA DESCUENTO
            valor = 0
            valor = detVentas.Rows(I - 1)("Descuento")
            valorColumnaDescuento = valorColumnaDescuento + valor


            If detVentas.Rows(I - 1)("PorIva") > 0 Then
                descuentogra = descuentogra + detVentas.Rows(I - 1)("Descuento")
            Else
                descuentoexe = descuentoexe + detVentas.Rows(I - 1)("Descuento")
            End If
            '==========================================================   COLUMNA  TOTAL CANTIDAD
            valor = 0
            valor = detVentas.Rows(I - 1)("cantidad")
            valorTotalCantidad = valorTotalCantidad + valor
            '==========================================================  BASE gravada iva
            Dim iva5 As Decimal
            iva5 = detVentas.Rows(I - 1)("PorDesc")

            baseGravada05 = detVentas.Rows(I - 1)("CoefIva")

            ' valorcondiva adds, per row, PorDesc percent of that row's gravada plus exenta bruta;
            ' e.g. 400 + 100 at 10 adds 50.
            valorcondiva = valorcondiva + (((TotalGravada05 + Ent10) * iva5) / 100)


            If baseGravada05 <> 0 Then

                baseGravada05hastaJun = baseGravada05hastaJun + detVentas.Rows(I - 1)("baseGravadaIva")

                valorcalculo = valorcalculo + (TotalGravada05 - valorColumnaIva) - detVentas.Rows(I - 1)("Descuento")

            End If


            ' acumNetoIva is overwritten on each pass with the running IVA sum, so after the loop
            ' it equals the IVA of all rows.
            acumNetoIva = valorColumnaIva

        Next

        acumGravadaNeta = baseGravada05hastaJun

        acumGravadaOtraTasa = baseGravada05hastaJun + descuentogra

        ' The Tag receives the discount before rounding to canDecimales; the text then gets the
        ' rounded value.
        TxtTotalDescuento.Tag = valorColumnaDescuento
        valorColumnaDescuento = Math.Round(valorColumnaDescuento, canDecimales)
        TxtTotalDescuento.Text = valorColumnaDescuento
        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)

        ' No discounts are added back here: total = Exentabruta sum + GravadaBruta sum, and valor
        ' (used for the invoice total and the anticipo percentage) subtracts the whole discount,
        ' e.g. 220 + 1150 - 70 = 1300.
        TxtTotal.Text = acumExentaBruta + acumGravadaBruta
        TxtSubTotalExenta.Text = acumExentaBruta
        TxtSubTotalGravada.Text = acumGravadaBruta
        TxtTotalCantidad.Text = valorTotalCantidad
        TxtTotalDescuento.Text = valorColumnaDescuento
        TxtTotalIva.Text = valorColumnaIva
        valor = acumExentaBruta + acumGravadaBruta - valorColumnaDescuento

        TxtTotal.TextoSQL(TxtTotal.Text)
        TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
        TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
        TxtTotalCantidad.TextoSQL(TxtTotalCantidad.Text)

        ' The discount and invoice texts are set again through sentfuncion.Ajuste with
        ' canDecimales, after TextoSQL has run on the other boxes.
        TxtTotalDescuento.Text = sentfuncion.Ajuste(valorColumnaDescuento, canDecimales)
        TxtTotalIva.Text = Math.Round(valorColumnaIva, canDecimales)
        TxtTotalFactura.Text = sentfuncion.Ajuste(valor, canDecimales)

        TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
        TxtTotalIva.TextoSQL(TxtTotalIva.Text)
        TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)

        valorcondiva = sentfuncion.Ajuste(valorcondiva, 5)
        Dim ivalichita As String = valorcondiva.ToString
        ivalichita = ivalichita.Replace(".", "")
        ivalichita = ivalichita.Replace(",", ".")


        ' The IVA sum is rounded to 5 decimals and its text made dot-decimal: "." characters are
        ' removed and "," becomes ".", so under a comma-decimal culture "1234,56789" becomes
        ' "1234.56789", which is stored in TxtTotalIva.Tag as a string.
        acumNetoIva = Math.Round(acumNetoIva, 5)
        Dim valorlocal As String = acumNetoIva.ToString
        valorlocal = valorlocal.Replace(".", "")
        valorlocal = valorlocal.Replace(",", ".")

        TxtTotalIva.Tag = valorlocal

        TxtTotalIva.Text = TxtTotalIva.Text

        valorcalculo = sentfuncion.Ajuste(valorcalculo, 5)
        Dim valorlistas As String = valorcalculo.ToString
        valorlistas = valorlistas.Replace(".", "")
        valorlistas = valorlistas.Replace(",", ".")


        ' Same Tag rule as MakeTotales2022: the base plus gravada discounts in mode 0, the base
        ' alone otherwise.
        If Tipoventaneta = 0 Then
            TxtSubTotalGravada.Tag = acumGravadaOtraTasa
        Else
            TxtSubTotalGravada.Tag = acumGravadaNeta
        End If

        If VentaAnticipo Then
            ' The percentage here uses valor, the bruto total net of discount, rounded to 2
            ' decimals; a quote total of zero or less gives 0.
            If CDec(TxtTotalPresupuestos.Text.Replace(".", "")) > 0 Then
                TxtPorcenAnticipo.Text = Math.Round((valor * 100) / CDec(TxtTotalPresupuestos.Text.Replace(".", "")), 2)
            Else
                TxtPorcenAnticipo.Text = 0
            End If

        End If


    End Sub

    ''' <summary>
    ''' Builds a fixed column layout for the detVentas table and installs it as the grid's only
    ''' table style. The style applies only when its MappingName matches the TableName of the table
    ''' bound to DgDetalle, and each column's MappingName must name a column of that table.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim Table As New DataGridTableStyle

        Dim Columna As New DataGridTextBoxColumn

        Table.MappingName = "detVentas"
        Table.AlternatingBackColor = Color.LightGray
        Table.AllowSorting = False
        Columna.MappingName = "Lin"
        Columna.HeaderText = ""
        Columna.Width = 25
        Table.GridColumnStyles.Add(Columna)

        ' A new column object is created before each Add so each added column keeps its own
        ' mapping, header and width; reusing the previous one would only alter the column already
        ' added.
        Columna = New DataGridTextBoxColumn

        Columna.MappingName = "Codigo"
        Columna.HeaderText = "Codigo"
        Columna.Width = 90
        Table.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = "Descripción"
        Columna.Width = 220
        Table.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)

        '-------
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Precioventabruto"
        Columna.HeaderText = "Precio"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)
        '-----
        Columna = New DataGridTextBoxColumn

        Columna.MappingName = "Exenta"
        Columna.HeaderText = "Exenta"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)

        '-----
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Gravada"
        Columna.HeaderText = "Gravada"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)
        '-----
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Anticipo"
        Columna.HeaderText = "Anticipo"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)

        '---------
        Table.SelectionBackColor = Color.PaleGreen
        ' Clearing first is needed because the grid's TableStyles collection refuses a second
        ' style with the same MappingName; the grid is also made read-only, so cells cannot be
        ' edited in place.
        DgDetalle.ReadOnly = True
        DgDetalle.TableStyles.Clear()
        DgDetalle.TableStyles.Add(Table)

    End Sub
    ''' <summary>
    ''' Same layout, but the price, exenta and gravada columns follow Tipoventaneta: 0 maps the
    ''' bruto columns (Precioventabruto, Exentabruta, GravadaBruta), any other value the neto ones,
    ''' matching the bruto or neto subtotals chosen in MakeTotales2022. The layout is fixed when
    ''' built, so call it after Tipoventaneta is set and again if it changes.
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        Dim Table As New DataGridTableStyle

        Dim Columna As New DataGridTextBoxColumn

        Table.MappingName = "detVentas"
        Table.AlternatingBackColor = Color.LightGray
        Table.AllowSorting = False
        Columna.MappingName = "Lin"
        Columna.HeaderText = ""
        Columna.Width = 25
        Table.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn

        Columna.MappingName = "Codigo"
        Columna.HeaderText = "Codigo"
        Columna.Width = 90
        Table.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = "Descripción"
        Columna.Width = 220
        Table.GridColumnStyles.Add(Columna)

        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)


        '-------
        Columna = New DataGridTextBoxColumn
        If Tipoventaneta = 0 Then
            Columna.MappingName = "Precioventabruto"
        Else
            Columna.MappingName = "precioventanetoiva"
        End If
        Columna.HeaderText = "Precio"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)
        '-----

        If Tipoventaneta = 0 Then
            Columna = New DataGridTextBoxColumn
            Columna.MappingName = "Exentabruta"
        Else
            ' In neto mode the exenta column is a ColorGrilla2 instead of a plain text column,
            ' held in the same DataGridTextBoxColumn variable.
            Columna = New ColorGrilla2
            Columna.MappingName = "ExentaNeta"
        End If
        Columna.HeaderText = "Exenta"
        Columna.Width = 70
        Table.GridColumnStyles.Add(Columna)


        '-----
        Columna = New DataGridTextBoxColumn
        If Tipoventaneta = 0 Then
            Columna.MappingName = "GravadaBruta"
        Else
            Columna.MappingName = "GravadaNeta"
        End If
        Columna.HeaderText = "Gravada"
        Columna.Width = 75
        Table.GridColumnStyles.Add(Columna)

        '-----
        If VentaConAnticipo = 1 Then
            Columna = New DataGridTextBoxColumn
            Columna.MappingName = "MONTOANTICIPO"
            Columna.HeaderText = "Anticipo"
            Columna.Width = 100
            Table.GridColumnStyles.Add(Columna)
        End If

        If VentaAnticipo Then
            Columna = New DataGridTextBoxColumn
            Columna.MappingName = "Observacion"
            Columna.HeaderText = "Observacion"
            Columna.Width = 100
            Table.GridColumnStyles.Add(Columna)
        End If

        Table.SelectionBackColor = Color.PaleGreen
        DgDetalle.ReadOnly = True
        DgDetalle.TableStyles.Clear()
        DgDetalle.TableStyles.Add(Table)


    End Sub

    ''' <summary>
    ''' Prepares entry of a new line: LimpiarDetalle clears the detail boxes, then focus goes to the
    ''' product code box.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()
        LimpiarDetalle()
        TxtProducto.Focus()
    End Sub
    ''' <summary>
    ''' Linea is 1-based and must lie between 1 and detVentas.Rows.Count, or the row indexer throws;
    ''' the copied columns must be non-null, since DBNull cannot be converted to text or Decimal.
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
        ' Totals are recomputed and EstadoDetalle set to 2 only after the row's values are in the
        ' boxes.
        MakeTotales2022()
        EstadoDetalle = 2
        ' For anticipo sales the product and price are locked and only the quantity is focused;
        ' the two Validated handlers are called directly with Nothing as sender and arguments, so
        ' they must not rely on either parameter.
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
