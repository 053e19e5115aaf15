' Loads sale line items into the form's entry controls and turns each set of control values into a
' row of the detVentas DataTable shown in dgDetalle. CargarDetalle copies each stored detail row
' into the entry controls and then calls MakeDataSet. MakeDataSet computes exempt, taxed, discount
' and tax amounts from those controls. It then appends a row, or overwrites the row at Linea when
' EstadoDetalle is 2. MakeTable must create detVentas before any row is added, and MakeDataStyle
' restyles the grid afterwards. limpiarDetalle resets the entry controls between lines, so the
' controls carry the state from loader to row builder.
Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With tipo 0 the grid is emptied and refilled from the record keyed by TextBox1. With any
    ''' other value, rows keyed by TextBox5.Tag are merged into the existing grid, summing
    ''' quantities for matching barcodes and converting prices to the document currency. The loop
    ''' has only a Finally, so an exception from a row stops the load, still restyles the grid, and
    ''' skips the final focus call.
    ''' </summary>
    Sub CargarDetalle(Optional tipo As Integer = 0)
        Dim dtDet As DataTable
        If tipo = 0 Then
            Call limpiarDetalle()
            ' Clearing detVentas here means tipo 0 replaces the whole detail, while the other path
            ' keeps existing rows so merged lines can be updated.
            dtDet = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            detVentas.Rows.Clear()
        Else
            dtDet = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)
        End If

        Try
            Dim i, x As Integer
            Dim PrecioOriginal As Decimal
            Dim cantidad As Decimal

            For i = 0 To dtDet.Rows.Count - 1

                ' Each field goes into the controls a user would type into, because MakeDataSet
                ' reads its inputs from those controls rather than from dtDet.
                TextBox9.Tag = dtDet.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dtDet.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dtDet.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dtDet.Rows(i).Item("CODMONEDA")

                ClienteExento = dtDet.Rows(i).Item("CLIENTEEXENTO")
                ' Both calls run after the product code, currency and exemption flag are set,
                ' since those values are already in place for them.
                Call DecimalProducto()
                CotizacionMonedaProducto()

                TxtMoneda19.TextoSQL(CDec(dtDet.Rows(i).Item("IVA")))
                TxtMoneda20.TextoSQL(CDec(dtDet.Rows(i).Item("COHEFICIENTE")))

                cantidad = dtDet.Rows(i).Item("CANTIDADBRUTA")
                TxtMoneda33.TextoSQL(cantidad)

                cantidad = dtDet.Rows(i).Item("CANTIDADMINIMA")
                TxtMoneda35.TextoSQL(cantidad)

                ' The package size goes in the Tag, not the text. MakeDataSet multiplies it by the
                ' minimum quantity, so it must be numeric here.
                cantidad = dtDet.Rows(i).Item("CANTIDADENVASE")
                TxtMoneda35.Tag = cantidad

                cantidad = dtDet.Rows(i).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(cantidad)

                PrecioOriginal = dtDet.Rows(i).Item("PRECIOVENTABRUTO")
                TxtMoneda4.TextoSQL(PrecioOriginal)

                TxtMoneda18.TextoSQL(CDec(dtDet.Rows(i).Item("COSTOULTIMO")))
                TxtMoneda21.TextoSQL(CDec(dtDet.Rows(i).Item("DESC")))

                precioventalista = dtDet.Rows(i).Item("PRECIOVENTALISTA")
                TxtMoneda31.TextoSQL(CDec(dtDet.Rows(i).Item("COSTOPROMEDIO")))

                If tipo = 1 Then
                    ' Every grid row with the same barcode is checked, and if several match, the
                    ' last one's 1-based position ends up in Linea. The summed quantity replaces
                    ' the entry quantity, e.g. 5 already in the grid plus 3 loaded gives 8.
                    ' EstadoDetalle 2 makes MakeDataSet overwrite that row instead of appending.
                    For x = 0 To detVentas.Rows.Count - 1

                        If detVentas.Rows(x).Item("CODIGOBARRA") = dtDet.Rows(i).Item("CODIGOBARRA") Then

                            Dim cantidad1, Cantidad2 As Decimal
                            cantidad1 = detVentas.Rows(x).Item("CANTIDAD")
                            Cantidad2 = dtDet.Rows(i).Item("CANTIDAD")

                            TxtMoneda3.TextoSQL(cantidad1 + Cantidad2)

                            ' cantidad is refreshed from the control so the exempt and taxed
                            ' amounts below use the summed quantity.
                            cantidad = TxtMoneda3.Text
                            EstadoDetalle = 2
                            Linea = x + 1
                        End If
                    Next

                    ' When the stored line's currency differs from the document currency in
                    ' TextBox6.Tag, the price is restated as gross price times its stored rate
                    ' divided by the form rate in TxtMoneda1, e.g. 10 × 4 / 2 = 20. TxtMoneda1
                    ' must be nonzero.
                    If Not dtDet.Rows(i).Item("MONEDAPRESUPUESTO") = TextBox6.Tag Then
                        Dim preciomoneda2, TipoDeCambio As Decimal
                        'cotizado por cambio de moneda en item
                        TipoDeCambio = TxtMoneda1.Text
                        preciomoneda2 = (CDec(dtDet.Rows(i).Item("PRECIOVENTABRUTO")) * CDec(dtDet.Rows(i).Item("COTIZACION"))) / TipoDeCambio
                        TxtMoneda4.TextoSQL(preciomoneda2)
                        PrecioOriginal = TxtMoneda4.Text
                    End If
                End If

                ' MakeDataSet takes the exempt branch when the taxed field (TxtMoneda6) reads "0".
                ' So exactly one field gets price × quantity: exempt clients and zero-VAT products
                ' go to exempt, everything else to taxed.
                If ClienteExento <> 1 Then
                    If dtDet.Rows(i).Item("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(PrecioOriginal * cantidad, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(PrecioOriginal * cantidad, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(PrecioOriginal * cantidad, canDecimales))
                    TxtMoneda6.Text = 0
                End If

                ' Clearing after each row keeps blank fields of the next stored row from
                ' inheriting values.
                MakeDataSet()
                Call limpiarDetalle()
            Next
        Finally
            ' With rows, the grid is rebound and the current cell moves to the last line (Count −
            ' 1, column 0). With none, styles and data source are removed so no stale rows remain.
            ' Binding errors are shown in a message box rather than raised.
            dtDet.Rows.Clear()
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim numfila As Integer = detVentas.Rows.Count - 1
                    Dim CELDA As New DataGridCell(numfila, 0)
                    dgDetalle.CurrentCell = CELDA
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Every column except Lin is a string, so numbers are stored as the controls' text. The table
    ''' name must match MakeDataStyle's MappingName for the grid style to apply. Writes elsewhere
    ''' use lowercase names such as "precioventabruto", which resolve because DataTable column
    ''' lookup falls back to case-insensitive matching.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim CodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim CodMonedaProducto As New DataColumn("CodMonedaProducto", GetType(String))
        Dim CantidadBruta As New DataColumn("CantidadBruta", GetType(String))
        Dim CantidadMinima As New DataColumn("CantidadMinima", GetType(String))
        Dim CantidadEnvase As New DataColumn("CantidadEnvase", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))

        detVentas.Columns.Add(Lin)
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(CodigoBarra)
        detVentas.Columns.Add(Descripcion)
        detVentas.Columns.Add(CodMonedaProducto)
        detVentas.Columns.Add(CantidadBruta)
        detVentas.Columns.Add(CantidadMinima)
        detVentas.Columns.Add(CantidadEnvase)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(Precioventalista)
        detVentas.Columns.Add(Costopromedio)
        detVentas.Columns.Add(UltimoCosto)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Porcencomi)
        detVentas.Columns.Add(Descuento)
        detVentas.Columns.Add(Exenta)
        detVentas.Columns.Add(Gravada)
        detVentas.Columns.Add(Iva)
    End Sub

    ''' <summary>
    ''' Quantity for pricing is the minimum quantity times the package size when a minimum is given,
    ''' e.g. 3 × 12 = 36, otherwise the entry quantity. The Cantidad column still stores the entry
    ''' quantity text.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim cantmin As Decimal = TxtMoneda35.Text
        Dim CantEnvase As Decimal = TxtMoneda35.Tag
        Dim cantidad As Decimal = TxtMoneda3.Text

        If cantmin > 0 Then
            cantidad = cantmin * CantEnvase
        End If

        Dim PrecioBruto As Decimal = TxtMoneda4.Text
        Dim PorIva As Decimal = TxtMoneda19.Text
        Dim PorcDesc As Decimal = TxtMoneda22.Text

        Dim Coheficiente As Decimal = TxtMoneda20.Text
        Dim RebProductos As Decimal = TxtMoneda23.Text

        Dim UltimoCosto As Decimal = TxtMoneda17.Text
        Dim Desc_precio As Decimal = TxtMoneda21.Text
        Dim DescRebProducto As Decimal
        Dim coheficiente_disminuye As Decimal

        'Anulo el Iva        
        If ClienteExento <> 1 Then 'no es exento el clente
            ' With CALCIVA = 1, exempt lines (taxed field "0") use the coefficient and VAT rate,
            ' while taxed lines use TxtMoneda23 and TxtMoneda22. Otherwise the coefficient and VAT
            ' rate are used. Exempt clients get 0 for both.
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    coheficiente_disminuye = Coheficiente
                    DescRebProducto = PorIva
                Else
                    coheficiente_disminuye = RebProductos
                    DescRebProducto = PorcDesc
                End If
            Else
                coheficiente_disminuye = Coheficiente
                DescRebProducto = PorIva
            End If
        Else
            DescRebProducto = 0
            coheficiente_disminuye = 0
        End If

        Dim CalcDescuentoPorc As Decimal

        ' With CALCDESC = 1 the discount percent comes from TxtMoneda17, otherwise from
        ' TxtMoneda21.
        If CALCDESC = 1 Then
            CalcDescuentoPorc = UltimoCosto
        Else
            CalcDescuentoPorc = Desc_precio
        End If

        Dim CalDescPorcentual, CalcDescontar As Decimal

        ' Example: price 100, 10 percent and quantity 2 give a unit discount of 10, a rounded line
        ' discount of 20 and a net unit price of 90.
        CalDescPorcentual = (PrecioBruto * CalcDescuentoPorc) / 100
        CalcDescontar = Math.Round(((cantidad * PrecioBruto) * CalcDescuentoPorc) / 100, canDecimales)

        Dim Exenta, Gravada, CalcDescuento, Iva As Decimal

        CalcDescuento = PrecioBruto - CalDescPorcentual

        ' Exempt and taxed amounts use the gross price. On a taxed line of a non-exempt client,
        ' the net price is divided by the coefficient and VAT is quantity × net × rate / 100, left
        ' unrounded: 90 / 1.21 ≈ 74.38, and 2 × 74.38 × 21 / 100 ≈ 31.24. Exempt clients skip the
        ' division, which would otherwise divide by their zero coefficient.
        If TxtMoneda6.Text = "0" Then
            Exenta = Math.Round(cantidad * PrecioBruto, canDecimales)
            Gravada = 0
            Iva = 0
        Else
            Exenta = 0
            Gravada = Math.Round(cantidad * PrecioBruto, canDecimales)

            If ClienteExento <> 1 Then
                CalcDescuento = CalcDescuento / coheficiente_disminuye
            End If

            Iva = (cantidad * CalcDescuento * DescRebProducto) / 100
        End If

        CalcDescuento = Math.Round(CalcDescuento, canDecimales)

        ' Blank cost fields become "0" so the Decimal conversions below succeed.
        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If

        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If

        Dim Precioventabruto, Costopromedio, montmoneda As Decimal
        Precioventabruto = TxtMoneda18.Text
        Costopromedio = TxtMoneda31.Text

        Dim preciof As Decimal

        ' When the product currency differs from the document currency, last cost and average cost
        ' are restated as cost × TxtMoneda15 / TxtMoneda1, e.g. 5 × 4 / 2 = 10. Only the last cost
        ' is rounded. The local named Precioventabruto holds the last cost from TxtMoneda18.
        If TextBox10.Tag <> TextBox6.Tag Then '   cotizado por cambio de moneda en item
            preciof = TxtMoneda15.Text
            montmoneda = TxtMoneda1.Text

            TxtMoneda18.TextoSQL(Math.Round(((Precioventabruto * preciof) / montmoneda), canDecimales))
            TxtMoneda31.TextoSQL((Costopromedio * preciof) / montmoneda)
        End If

        ' The exempt and taxed fields are overwritten with the recomputed amounts, so the row
        ' stores values based on the pricing quantity.
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)

        Dim strDescProd As String = ""

        ' The filter uses the line being updated, or else the next new line number, Count + 1.
        ' While cmdGrabar is enabled the previous filter stays in place.
        If Me.cmdGrabar.Enabled = False Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & IIf(EstadoDetalle = 2, Linea, detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox9.Tag
        End If

        ' Matching package rows are joined as "NumEnvase = Cantidad x Peso" separated by " - ". A
        ' positive average per package is then appended, computed as entry quantity / package size
        ' and rounded to CANDECIMALESCANTIDAD decimals, e.g. 36 / 12 gives "PP = 3". This text
        ' becomes a second description line after a CR/LF, which is added even when the text is
        ' empty.
        If dtEnvase.DefaultView.Count > 0 Then

            For x As Integer = 0 To dtEnvase.DefaultView.Count - 1
                If Not strDescProd.Equals("") Then
                    strDescProd = strDescProd & " - "
                End If
                strDescProd = strDescProd & dtEnvase.DefaultView.Item(x)("NumEnvase") & " = " & dtEnvase.DefaultView.Item(x)("Cantidad") & " x " & dtEnvase.DefaultView.Item(x)("Peso")
            Next

            Dim pp As Decimal

            If CantEnvase > 0 Then
                pp = TxtMoneda3.Text / CantEnvase
            Else
                pp = 0
            End If

            If pp > 0 Then
                strDescProd = strDescProd & " - PP = " & Math.Round(pp, CInt(CANDECIMALESCANTIDAD))
            End If
        End If

        Dim CantLinea As Integer

        ' Linea is 1-based, hence Linea − 1. Both flags are reset to 0 afterwards so the next call
        ' appends unless a caller sets them again.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text & Chr(13) & Chr(10) & strDescProd
            detVentas.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Linea - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = CalcDescuento
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("PorIva") = DescRebProducto
            detVentas.Rows(Linea - 1)("PorDesc") = CalcDescuentoPorc
            detVentas.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Linea - 1)("Descuento") = CalcDescontar
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = Iva
            Linea = 0
            EstadoDetalle = 0
        Else
            ' A new row's Lin is Count + 1, and the row is then addressed at index Lin − 1. This
            ' relies on Lin matching row position, and the package filter above uses the same
            ' numbering.
            CantLinea = detVentas.Rows.Count + 1

            Dim NRow As DataRow = detVentas.NewRow
            NRow("Lin") = CantLinea
            detVentas.Rows.Add(NRow)

            detVentas.Rows(CantLinea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(CantLinea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(CantLinea - 1)("Descripcion") = TextBox10.Text & Chr(13) & Chr(10) & strDescProd
            detVentas.Rows(CantLinea - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(CantLinea - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(CantLinea - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(CantLinea - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(CantLinea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(CantLinea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(CantLinea - 1)("precioventaneto") = CalcDescuento
            detVentas.Rows(CantLinea - 1)("precioventalista") = precioventalista
            detVentas.Rows(CantLinea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(CantLinea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(CantLinea - 1)("PorIva") = DescRebProducto
            detVentas.Rows(CantLinea - 1)("PorDesc") = CalcDescuentoPorc
            ' The commission percent is looked up per line through funcion.Validar_Tabla with the
            ' PRODUCTOS table, the product code and EmpCodigo.
            detVentas.Rows(CantLinea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(CantLinea - 1)("Descuento") = CalcDescontar
            detVentas.Rows(CantLinea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(CantLinea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(CantLinea - 1)("Iva") = Iva
        End If

        ' Totals are recomputed after every added or updated line.
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Only Lin, barcode, description, quantities, price, exempt and taxed columns are shown; other
    ''' detVentas columns stay hidden. The description width is the form width minus 770 so the
    ''' fixed-width columns fit. Rows grow to 40 when any package rows exist, so the two-line
    ''' description shows. Old styles are cleared first because a grid cannot hold two styles with
    ''' the same MappingName.
    ''' </summary>
    Private Sub MakeDataStyle()
        'Ajustamos las columnas de la DataGrid para q sean compatibles con el DataSet para poder moverse en el grid

        Dim TablaEstiloDet As New DataGridTableStyle
        TablaEstiloDet.MappingName = "detVentas"
        TablaEstiloDet.AlternatingBackColor = Color.LightGray
        TablaEstiloDet.AllowSorting = False

        Dim ColumnaEstiloDet As DataGridTextBoxColumn

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "Lin"
        ColumnaEstiloDet.HeaderText = "N°"
        ColumnaEstiloDet.Width = 30
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "CodigoBarra"
        ColumnaEstiloDet.HeaderText = "Producto"
        ColumnaEstiloDet.Width = 80
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "Descripcion"
        ColumnaEstiloDet.HeaderText = ""
        ColumnaEstiloDet.Width = Me.Width - 770
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "CantidadBruta"
        ColumnaEstiloDet.HeaderText = "Cantidad Bruta"
        ColumnaEstiloDet.Width = 100
        ColumnaEstiloDet.Alignment = HorizontalAlignment.Right
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "Cantidad"
        ColumnaEstiloDet.HeaderText = "Cantidad Neta"
        ColumnaEstiloDet.Width = 100
        ColumnaEstiloDet.Alignment = HorizontalAlignment.Right
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "CantidadMinima"
        ColumnaEstiloDet.HeaderText = "Mínimo"
        ColumnaEstiloDet.Width = 80
        ColumnaEstiloDet.Alignment = HorizontalAlignment.Right
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "Precioventabruto"
        ColumnaEstiloDet.HeaderText = "Precio"
        ColumnaEstiloDet.Width = 80
        ColumnaEstiloDet.Alignment = HorizontalAlignment.Right
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "Exenta"
        ColumnaEstiloDet.HeaderText = "Exenta"
        ColumnaEstiloDet.Width = 80
        ColumnaEstiloDet.Alignment = HorizontalAlignment.Right
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        ColumnaEstiloDet = New DataGridTextBoxColumn
        ColumnaEstiloDet.MappingName = "Gravada"
        ColumnaEstiloDet.HeaderText = "Gravada"
        ColumnaEstiloDet.Width = 100
        ColumnaEstiloDet.Alignment = HorizontalAlignment.Right
        TablaEstiloDet.GridColumnStyles.Add(ColumnaEstiloDet)

        If dtEnvase.Rows.Count > 0 Then
            TablaEstiloDet.PreferredRowHeight = 40
        End If

        TablaEstiloDet.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TablaEstiloDet)
    End Sub

    ''' <summary>
    ''' Prepares the entry fields for a new line and puts the cursor in the barcode box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Call limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub limpiarDetalle()

        ' The price field is editable only when MODIFICAPRECIO is nonzero.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        Volcar1.BringToFront()
        Volcar2.SendToBack()
        ' Only texts and read-only flags are reset. The product and currency Tags and the cost,
        ' rate and discount fields keep their values until the next product is loaded.
        ' TxtMoneda35.Tag becomes an empty string, so it must be set again before MakeDataSet
        ' converts it.
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda35.Text = ""
        TxtMoneda35.Tag = ""
        TextBox9.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

End Class
End Namespace
