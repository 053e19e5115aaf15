' Builds and recalculates the sale detail lines of a form that sells with an advance payment, and
' keeps them in the detVentas DataTable. MakeDataSetVistaSet reads one item from the entry boxes
' and chooses its IVA rate and coefficient. It applies the discount to the list price, splits off
' the per-unit advance, and then either rewrites the row being edited or appends a new one.
' RecalculoDescuento applies the header discount in TxtDescuento to every existing row, but
' refuses when the discount is positive and any product is in offer state. Both methods share form
' fields such as precioventalista, preciobrutociva and porcen, use the TxtDetalleGravada and
' TxtDetalleExenta boxes as formatting scratch, and call MakeTotales2022 so the totals follow the
' rows.
Option Compare Text
Imports Funcion
Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

#Region " Declaracion de Variables"

    ''' <summary>
    ''' Every input is read with CDec from a text box, so each box must hold a convertible value; an
    ''' empty box throws InvalidCastException. EstadoDetalle and Linea decide whether a row is
    ''' edited or added.
    ''' </summary>
    Private Sub MakeDataSetVistaSet()
        Dim cantidad As Decimal = CDec(TxtCantidad.Text)
        Dim precio As Decimal = CDec(TxtProductoPrecio.Text)

        Dim ingreso As Decimal, detalleexenta As Decimal, detallegravada As Decimal
        Dim iva As Decimal, ingresosimponibles As Decimal

        Dim detalleNetoexenta As Decimal
        Dim ivaNeto As Decimal, ingresoNetoimponibles As Decimal
        Dim precioventaneto As Decimal
        Dim basegravada As Decimal, basegravadaneto As Decimal

        Dim porcenIvaNew As Decimal, porcCoefIva As Decimal

        ' TxtDetalleGravada still holds its value from before this call. It is overwritten near
        ' the end with the new gross taxable amount, so the rate choice below sees the earlier
        ' state.
        detallegravada = CDec(TxtDetalleGravada.Text)
        ' ultimocosto is a form field, not a local. It may be divided by the IVA coefficient
        ' below, and it is written back to TxtMoneda18 before the row stores it.
        ultimocosto = CDec(TxtMoneda18.Text)


        Dim cpromedio As Decimal = CDec(TxtMoneda30.Text)
        Dim baseIva As Decimal

        'agrego campos ultimo costo y costo promedio al ACTUALIZAR

        Dim porcenIva As Decimal = CDec(TxtMoneda19.Text)
        Dim porcenCoefIva As Decimal = CDec(TxtMoneda20.Text)
        'Obtengo el coeficiente de iva (porcCoefIva) y procentaje de iva (porcenIvaNew) que corresponde al item

        Dim PorcDescuento As Decimal = CDec(TxtDescuento.Text)

        Dim precio18 As Decimal = CDec(TxtMoneda21.Text)
        Dim precioDesc As Decimal = CDec(TxtMoneda22.Text)
        Dim precioMayDesc As Decimal = CDec(TxtMoneda23.Text)
        ' With CALCIVA = 1, a customer whose CLIENTEEXENTO value is 1 gets rate and coefficient 0,
        ' so the line is treated as exempt. Otherwise, a gravada value of 0 takes the item's own
        ' pair from TxtMoneda19/20. A non-zero value takes the coefficient from TxtMoneda23 and
        ' the percentage from TxtMoneda22.
        If CALCIVA = 1 Then

            Dim CodCli As Long = sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo, True)

            If CodCli = 1 Then 'cliente excento de iva
                porcCoefIva = 0
                porcenIvaNew = 0
            Else
                If CDbl(TxtDetalleGravada.Text) = 0 Then

                    porcCoefIva = porcenCoefIva
                    porcenIvaNew = porcenIva
                Else
                    porcCoefIva = precioMayDesc
                    porcenIvaNew = precioDesc
                End If

            End If
        Else

            porcCoefIva = porcenCoefIva
            porcenIvaNew = porcenIva
        End If


        Dim DescItem As Decimal


        ' A CALCDESC of 1 takes the header discount from TxtDescuento; any other value takes the
        ' percent in TxtMoneda21.
        If CALCDESC = 1 Then
            DescItem = PorcDescuento
        Else

            DescItem = precio18
        End If

        Dim precionew As Decimal = precio
        Dim cantidadNew = cantidad
        Dim porcenCoefIvaNew = porcCoefIva

        baseIva = 0

        Dim my2 As Decimal
        ' my2 is taken on the list price. With a discount the net amount starts from
        ' precioventalista, otherwise from the entered price. Example: precioventalista 20000 at 10% gives
        ' my2 2000.
        my2 = Math.Round(precioventalista * DescItem / 100, DecimalesSet2, MidpointRounding.AwayFromZero)
        Dim importeneto As Decimal
        If DescItem > 0 Then
            importeneto = Math.Round(precioventalista - my2, DecimalesSet2, MidpointRounding.AwayFromZero)
        Else
            importeneto = Math.Round(precionew - my2, DecimalesSet2, MidpointRounding.AwayFromZero)
        End If

        ' With MonedaPredeterminada 0, the net unit price goes through AjustarImporte before any
        ' later use, so every later figure and the displayed price share the adjusted value.
        If MonedaPredeterminada = 0 Then
            importeneto = sentfuncion.AjustarImporte(importeneto)
        End If
        precionew = importeneto

        ' ingreso uses the price as typed, before discount and advance. For rated items it becomes
        ' the gross taxable amount stored in GravadaBruta.
        ingreso = Math.Round(precio * cantidadNew, DecimalesSet2, MidpointRounding.AwayFromZero)

        baseIva = Math.Round(precionew, DecimalesSet2, MidpointRounding.AwayFromZero)


        ' The per-unit advance is rounded to DecimalesSet2 decimals.
        ' With precionew 10000, PorcenAnticipo 30 and cantidad 2, baseIva is 3000,
        ' MontoAnticipoItem is 6000 and ivaCalculadoFinal is (10000 - 3000) * 2 = 14000.
        baseIva = Math.Round(baseIva * (PorcenAnticipo / 100), DecimalesSet2, MidpointRounding.AwayFromZero)
        Dim MontoAnticipoItem = Math.Round(cantidad * baseIva, DecimalesSet2, MidpointRounding.AwayFromZero)

        Dim ivaCalculadoFinal = Math.Round((precionew - baseIva) * cantidadNew, DecimalesSet2, MidpointRounding.AwayFromZero)

        ' preciobrutociva is a form field. It holds the discounted unit price and is rounded again
        ' to canDecimales before it is stored.
        preciobrutociva = Math.Round(precionew, DecimalesSet2, MidpointRounding.AwayFromZero)
        ' Assigning Nothing to a Decimal yields 0, so the Descuento column is stored as 0.
        basegravadaneto = Nothing

        Dim basegravadaIva As Decimal = 0, basegravadaIva10 As Decimal = 0
        Dim ivaNeto5 As Decimal = 0, ivaNeto10 As Decimal = 0



        ' Only rates 0, 5 and 10 are handled; any other rate leaves precioventaneto, the bases and
        ' the IVA amounts at 0. For 5 and 10, the amount left after the advance is divided by the
        ' coefficient to give the base, and the IVA is that base times the rate. Example:
        ' coefficient 1.1, rate 10 and ivaCalculadoFinal 11000 give a base of 10000 and ivaNeto10
        ' of 1000. A coefficient of 0 makes the Decimal division throw DivideByZeroException.
        Select Case porcenIvaNew
            Case 0
                precioventaneto = precionew
                ivaNeto = ivaCalculadoFinal

            Case 5
                precioventaneto = Math.Round(precionew / porcenCoefIvaNew, DecimalesSet2, MidpointRounding.AwayFromZero)
                basegravadaIva = ((precionew - baseIva) * cantidadNew) / porcenCoefIvaNew
                ivaNeto5 = (ivaCalculadoFinal / porcenCoefIvaNew * porcenIvaNew) / 100

            Case 10

                precioventaneto = Math.Round(precionew / porcenCoefIvaNew, DecimalesSet2, MidpointRounding.AwayFromZero)
                basegravadaIva10 = ((precionew - baseIva) * cantidadNew) / porcenCoefIvaNew
                ivaNeto10 = (ivaCalculadoFinal / porcenCoefIvaNew * porcenIvaNew) / 100

        End Select

        If porcenIvaNew <> 0 Then

            ' The costs are converted only when the sale type is 1, the net unit price comes out
            ' exactly 1, and Entrar_OpciondeMenu returns non-zero for the "PRECIO DE VENTA"
            ' option. Both costs are then divided by the coefficient and passed through Ajuste
            ' with 5. This branch also sets Principal.ModuloCodigo.
            If CDbl(TxtTipoventa.Text) = 1 Then

                If precioventaneto = 1 Then
                    Principal.ModuloCodigo = "PRECIO DE VENTA"
                    Dim rsoperopp As Long

                    rsoperopp = sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, Principal.NumSistemas)

                    If rsoperopp <> 0 Then
                        ultimocosto = sentfuncion.Ajuste(ultimocosto / porcCoefIva, 5)
                        cpromedio = sentfuncion.Ajuste(cpromedio / porcCoefIva, 5)
                    End If

                End If
            End If

            ' For a rated item, GravadaNeta is the base plus its IVA, and the exempt amounts stay
            ' 0.
            ingresosimponibles = ingreso
            ingresoNetoimponibles = basegravadaIva + basegravadaIva10 + ivaNeto5 + ivaNeto10
            basegravada = basegravadaIva + basegravadaIva10
        Else
            ' For rate 0, the exempt gross adds the discount amount my2 back onto the remaining
            ' total, while the exempt net keeps only the remaining total. Example: ivaNeto 14000
            ' and my2 2000 give Exentabruta 16000 and ExentaNeta 14000.
            detalleexenta = ivaNeto + my2
            detalleNetoexenta = ivaNeto

        End If
        iva = ivaNeto5 + ivaNeto10

        ' Each amount is rounded to canDecimales and passed to its own TxtMoneda instance. The row
        ' stores that instance's Text, not the raw Decimal.
        Dim objNeto2022 As New TxtMoneda.TxtMoneda
        objNeto2022.TxtMonedaDecimales = canDecimales
        preciobrutociva = Math.Round(preciobrutociva, canDecimales, MidpointRounding.AwayFromZero)
        objNeto2022.TextoSQL(preciobrutociva)

        ' Writing the costs back to the boxes lets the UltimoCosto and Costopromedio columns read
        ' the possibly converted values.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda30.Text = cpromedio

        Dim objGravNeto2022 As New TxtMoneda.TxtMoneda
        objGravNeto2022.TxtMonedaDecimales = canDecimales
        ingresoNetoimponibles = Math.Round(ingresoNetoimponibles, canDecimales, MidpointRounding.AwayFromZero)
        objGravNeto2022.TextoSQL(ingresoNetoimponibles)


        Dim objExenNeto2022 As New TxtMoneda.TxtMoneda
        objExenNeto2022.TxtMonedaDecimales = canDecimales
        detalleNetoexenta = Math.Round(detalleNetoexenta, canDecimales, MidpointRounding.AwayFromZero)
        objExenNeto2022.TextoSQL(detalleNetoexenta)

        ' The detail boxes and the price box carry the formatted values into the row. From here
        ' on, TxtProductoPrecio shows the discounted, adjusted unit price instead of the typed
        ' one.
        TxtDetalleExenta.TextoSQL(detalleexenta)
        TxtDetalleGravada.TextoSQL(ingresosimponibles)
        TxtProductoPrecio.Text = importeneto
        TxtProductoPrecio.TextoSQL(TxtProductoPrecio.Text)

        ' EstadoDetalle 2 means an existing line is being edited. Linea is 1-based, hence Linea -
        ' 1 as the row index. After the update, ultimaLinea keeps the 0-based index, and Linea and
        ' EstadoDetalle go back to 0 so the next call adds a row.
        If EstadoDetalle = 2 Then
            With detVentas
                'actualizamos el detalle de la venta
                .Rows(Linea - 1)("Codigo") = TxtProducto.Text
                .Rows(Linea - 1)("Descripcion") = TxtProductoDescripcion.Text
                .Rows(Linea - 1)("precioventabruto") = TxtProductoPrecio.Text
                .Rows(Linea - 1)("precioventabrutodec") = preciobrutociva
                .Rows(Linea - 1)("precioventanetoiva") = objNeto2022.Text

                .Rows(Linea - 1)("GravadaNeta") = objGravNeto2022.Text
                .Rows(Linea - 1)("GravadaBruta") = TxtDetalleGravada.Text
                .Rows(Linea - 1)("baseGravadaIva") = basegravada

                .Rows(Linea - 1)("Cantidad") = TxtCantidad.Text

                .Rows(Linea - 1)("Descuento") = basegravadaneto


                .Rows(Linea - 1)("precioventaneto") = precioventaneto
                .Rows(Linea - 1)("precioventalista") = precioventalista

                .Rows(Linea - 1)("Exentabruta") = TxtDetalleExenta.Text
                .Rows(Linea - 1)("ExentaNeta") = objExenNeto2022.Text


                .Rows(Linea - 1)("Iva") = iva
                .Rows(Linea - 1)("PorIva") = porcenIvaNew
                .Rows(Linea - 1)("CoefIva") = porcCoefIva

                .Rows(Linea - 1)("PorDesc") = DescItem

                .Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
                .Rows(Linea - 1)("Costopromedio") = TxtMoneda30.Text
                .Rows(Linea - 1)("Eliminado") = 0
                ' Commission, product code and currency are each looked up by barcode in
                ' PRODUCTOS, one Validar_Tabla call per column.
                .Rows(Linea - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                .Rows(Linea - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)

                .Rows(Linea - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                .Rows(Linea - 1)("FACTURAR") = "NO"
                .Rows(Linea - 1)("Observacion") = TxtObservacion.Text.Trim
                ' AnticipoPorPrecioItem keeps the per-unit advance, and MONTOANTICIPO keeps the
                ' advance for the whole quantity.
                .Rows(Linea - 1)("AnticipoPorPrecioItem") = baseIva
                .Rows(Linea - 1)("MONTOANTICIPO") = MontoAnticipoItem

                ultimaLinea = Linea - 1

                Linea = 0
                EstadoDetalle = 0
            End With
        Else
            Dim i As Integer

            With detVentas
                'dando de alta en el detalle 

                'alta de detalle de la venta
                i = detVentas.Rows.Count + 1
                ' The new row gets Lin equal to the previous row count plus one and is added at
                ' the end, so index i - 1 addresses it. Example: with 3 rows, Lin is 4 and the
                ' fields are written to Rows(3).
                Dim dr As DataRow = detVentas.NewRow
                dr("Lin") = i
                detVentas.Rows.Add(dr)

                .Rows(i - 1)("Codigo") = TxtProducto.Text
                .Rows(i - 1)("Descripcion") = TxtProductoDescripcion.Text
                .Rows(i - 1)("Cantidad") = TxtCantidad.Text

                .Rows(i - 1)("precioventabruto") = TxtProductoPrecio.Text
                .Rows(i - 1)("precioventabrutodec") = preciobrutociva
                .Rows(i - 1)("precioventanetoiva") = objNeto2022.Text

                .Rows(i - 1)("GravadaNeta") = objGravNeto2022.Text

                .Rows(i - 1)("GravadaBruta") = TxtDetalleGravada.Text
                .Rows(i - 1)("baseGravadaIva") = basegravada
                .Rows(i - 1)("Descuento") = basegravadaneto

                .Rows(i - 1)("precioventaneto") = precioventaneto
                .Rows(i - 1)("precioventalista") = precioventalista
                .Rows(i - 1)("Exentabruta") = TxtDetalleExenta.Text
                .Rows(i - 1)("ExentaNeta") = objExenNeto2022.Text

                .Rows(i - 1)("Iva") = iva
                .Rows(i - 1)("PorIva") = porcenIvaNew
                .Rows(i - 1)("CoefIva") = porcCoefIva

                .Rows(i - 1)("PorDesc") = DescItem

                .Rows(i - 1)("UltimoCosto") = TxtMoneda18.Text
                .Rows(i - 1)("Costopromedio") = TxtMoneda30.Text
                .Rows(i - 1)("Eliminado") = 0
                .Rows(i - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                .Rows(i - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)

                .Rows(i - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
                .Rows(i - 1)("FACTURAR") = "NO"
                .Rows(i - 1)("Observacion") = TxtObservacion.Text.Trim
                .Rows(i - 1)("AnticipoPorPrecioItem") = baseIva
                .Rows(i - 1)("MONTOANTICIPO") = MontoAnticipoItem

                ultimaLinea = 0

            End With
        End If

        ' Totals are recomputed from detVentas after every add or edit.
        MakeTotales2022()

    End Sub
    'recalculando descuento
    'se le aplica a todos los productos que sean 'PROMO' 'PRECIO VERDE' o NORMALES
    Private Sub RecalculoDescuento()
        ' Every row is rewritten from its stored list price with the discount in porcen. PorDesc,
        ' the prices, the gravada and exempt amounts and the IVA are all replaced.
        Dim registro As Integer
        Dim codestadoproducto As Long
        Dim aplicardesc As Boolean = True
        Dim codproducto As Long
        Dim precionew As Decimal, ingreso As Decimal, detalleexenta As Decimal
        Dim iva As Decimal, ingresosimponibles As Decimal

        Dim detalleNetoexenta As Decimal
        Dim ivaNeto As Decimal, ingresoNetoimponibles As Decimal
        Dim precioventaneto As Decimal
        Dim basegravada As Decimal, basegravadaneto As Decimal
        Dim basegravadaIva As Decimal, basegravadaIva10 As Decimal
        Dim ivaNeto5 As Decimal, ivaNeto10 As Decimal
        Dim DescItem As Decimal
        Dim precio As Decimal
        Dim cantidadNew As Decimal
        Dim porcenCoefIvaNew As Decimal

        Dim porcenIvaNew As Decimal

        Dim costo1 As Decimal, costo2 As Decimal
        Dim valoriva As Decimal

        Dim ivaCalculadoFinal As Decimal


        'obtengo el procentaje de descuento sobre el precio lista del producto
        'y recalculo todos los datos


        Dim NewDesc As Decimal
        ' porcen is a form field; it is set back to 0 when the discount is refused.
        porcen = CDec(TxtDescuento.Text)

        Dim DescuentoBonificado As Decimal

        ' With a positive discount, a first pass looks up each product's state. One row in state
        ' "OFE" sets aplicardesc to False, which makes the main loop exit before it touches any
        ' row. Under Option Compare Text this string comparison ignores case.
        If porcen > 0 Then
            For registro = 0 To detVentas.Rows.Count - 1
                codproducto = detVentas.Rows(registro)("codproducto")
                codestadoproducto = sentfuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)
                If sentfuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestadoproducto, EmpCodigo, True) = "OFE" Then
                    aplicardesc = False
                    Exit For
                End If
            Next
        End If

        For registro = 0 To detVentas.Rows.Count - 1
            If aplicardesc = False Then Exit For

            codproducto = detVentas.Rows(registro)("codproducto")
            codestadoproducto = sentfuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, True)

            ' An offer row stops the loop only when the discount is above 0. Offer rows are looked
            ' for first, so no row is rewritten then. With a discount of 0, offer rows are recalculated too.
            If sentfuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestadoproducto, EmpCodigo, True) = "OFE" Then
                If porcen > 0 Then
                    aplicardesc = False
                    Exit For
                End If
            End If

            ' The old PorDesc is read only to decide whether the price restarts from the list
            ' price.
            DescItem = detVentas.Rows(registro)("PorDesc")
            NewDesc = porcen

            precio = detVentas.Rows(registro)("precioventabruto")
            precionew = precio
            cantidadNew = detVentas.Rows(registro)("cantidad")
            porcenCoefIvaNew = detVentas.Rows(registro)("CoefIva")
            porcenIvaNew = detVentas.Rows(registro)("poriva")
            valoriva = detVentas.Rows(registro)("PorIva")

            costo1 = detVentas.Rows(registro)("Costopromedio")
            Dim my2 As Decimal
            ' precioventalista is the form field shared with MakeDataSetVistaSet. After the loop
            ' it holds the list price of the last row processed.
            precioventalista = detVentas.Rows(registro)("Precioventalista")
            Dim importeneto As Decimal
            DescuentoBonificado = 0
            ' The accumulators are cleared for each row, so an exempt row does not inherit the
            ' gravada amounts of the row before it.
            detalleexenta = 0 : detalleNetoexenta = 0 : ivaNeto = 0
            ingresosimponibles = 0 : ingresoNetoimponibles = 0 : basegravada = 0
            basegravadaIva = 0 : basegravadaIva10 = 0 : ivaNeto5 = 0 : ivaNeto10 = 0
            my2 = Math.Round((precioventalista * NewDesc) / 100, DecimalesSet2, MidpointRounding.AwayFromZero)
            ' The price restarts from the list price when a new discount is given or the row
            ' already had one, so a discount of 0 returns a discounted row to list price. Example:
            ' list price 20000, old PorDesc 10 and a new discount of 0 give my2 0 and importeneto
            ' 20000. Otherwise the stored gross price is kept, less my2.
            If NewDesc > 0 Or DescItem <> 0 Then
                importeneto = Math.Round(precioventalista - my2, DecimalesSet2, MidpointRounding.AwayFromZero)
            Else
                importeneto = Math.Round(precio - my2, DecimalesSet2, MidpointRounding.AwayFromZero)
            End If

            If MonedaPredeterminada = 0 Then
                importeneto = sentfuncion.AjustarImporte(importeneto)
            End If
            precio = importeneto
            ' ingreso uses the row's stored gross price from before this recalculation, so
            ' GravadaBruta reflects the earlier price.
            ingreso = Math.Round(precionew * cantidadNew, DecimalesSet2, MidpointRounding.AwayFromZero)
            ' DescuentoBonificado is 0 on every row, so the IVA base is the full new price times
            ' the quantity. Unlike MakeDataSetVistaSet, no advance is subtracted here, and the
            ' advance columns are not written.
            ivaCalculadoFinal = Math.Round((precio - DescuentoBonificado) * cantidadNew, DecimalesSet2, MidpointRounding.AwayFromZero)

            preciobrutociva = Math.Round(precio, DecimalesSet2, MidpointRounding.AwayFromZero)
            basegravadaneto = Nothing

            ' This is the same rate split as in MakeDataSetVistaSet, applied to the recalculated
            ' price; rates other than 0, 5 and 10 leave the amounts at 0.
            Select Case porcenIvaNew
                Case 0
                    precioventaneto = precio
                    ivaNeto = ivaCalculadoFinal
                Case 5
                    precioventaneto = Math.Round(precio / porcenCoefIvaNew, DecimalesSet2, MidpointRounding.AwayFromZero)
                    basegravadaIva = ((precio - DescuentoBonificado) * cantidadNew) / porcenCoefIvaNew
                    ivaNeto5 = (ivaCalculadoFinal / porcenCoefIvaNew * porcenIvaNew) / 100
                Case 10
                    precioventaneto = Math.Round(precio / porcenCoefIvaNew, DecimalesSet2, MidpointRounding.AwayFromZero)
                    basegravadaIva10 = ((precio - DescuentoBonificado) * cantidadNew) / porcenCoefIvaNew
                    ivaNeto10 = (ivaCalculadoFinal / porcenCoefIvaNew * porcenIvaNew) / 100

            End Select

            If porcenIvaNew <> 0 Then
                ingresosimponibles = ingreso
                ingresoNetoimponibles = basegravadaIva + basegravadaIva10 + ivaNeto5 + ivaNeto10
                basegravada = basegravadaIva + basegravadaIva10
            Else
                detalleexenta = ivaNeto + my2
                detalleNetoexenta = ivaNeto
            End If
            iva = ivaNeto5 + ivaNeto10

            Dim objNeto2022 As New TxtMoneda.TxtMoneda
            objNeto2022.TxtMonedaDecimales = canDecimales
            preciobrutociva = Math.Round(preciobrutociva, canDecimales, MidpointRounding.AwayFromZero)
            objNeto2022.TextoSQL(preciobrutociva)

            Dim objGravNeto2022 As New TxtMoneda.TxtMoneda
            objGravNeto2022.TxtMonedaDecimales = canDecimales
            ingresoNetoimponibles = Math.Round(ingresoNetoimponibles, canDecimales, MidpointRounding.AwayFromZero)
            objGravNeto2022.TextoSQL(ingresoNetoimponibles)


            Dim objExenNeto2022 As New TxtMoneda.TxtMoneda
            objExenNeto2022.TxtMonedaDecimales = canDecimales
            detalleNetoexenta = Math.Round(detalleNetoexenta, canDecimales, MidpointRounding.AwayFromZero)
            objExenNeto2022.TextoSQL(detalleNetoexenta)


            ' The two detail boxes serve as scratch for formatting the gross amounts. The row
            ' reads them just below, and they are cleared after each row.
            TxtDetalleExenta.TextoSQL(detalleexenta)
            TxtDetalleGravada.TextoSQL(ingresosimponibles)

            Dim objComiNeto2022 As New TxtMoneda.TxtMoneda
            objComiNeto2022.TxtMonedaDecimales = canDecimales
            objComiNeto2022.TextoSQL(importeneto)

            'actualizando el detalle de la venta
            detVentas.Rows(registro)("PorDesc") = porcen
            detVentas.Rows(registro)("Descuento") = basegravadaneto

            detVentas.Rows(registro)("precioventabrutodec") = preciobrutociva
            detVentas.Rows(registro)("precioventanetoiva") = objNeto2022.Text
            detVentas.Rows(registro)("GravadaNeta") = objGravNeto2022.Text
            detVentas.Rows(registro)("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(registro)("baseGravadaIva") = basegravada
            detVentas.Rows(registro)("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(registro)("ExentaNeta") = objExenNeto2022.Text
            ' precioventabruto is overwritten with the new net price, so a later recalculation
            ' starts from it when a row has neither an old nor a new discount.
            detVentas.Rows(registro)("precioventabruto") = objComiNeto2022.Text
            detVentas.Rows(registro)("precioventaneto") = precioventaneto

            detVentas.Rows(registro)("iva") = iva

            ' The new unit price is checked against the average cost plus its IVA rate. Example: a
            ' cost of 10000 at rate 10 gives 11000, so a price of 10500 raises the warning.
            costo2 = costo1 + (costo1 * valoriva / 100)
            costo2 = sentfuncion.Ajuste(costo2, canDecimales)

            'si estoy vendiendo bajo costo salta mensaje
            If preciobrutociva < costo2 Then
                Mensajecosto()
                ' If the answer is "NO" or empty, the method returns at once. Rows already
                ' processed, this one included, keep their new values, the entry boxes are
                ' cleared, and the styling and offer message at the end are skipped.
                If sino = "NO" Or sino = "" Then
                    TxtProductoDescripcion.Text = ""
                    TxtCantidad.Text = ""
                    TxtProducto.Focus()
                    Exit Sub
                End If
            End If


            ' Totals are recomputed after each row, and the scratch boxes are cleared so the next
            ' row starts empty.
            MakeTotales2022()
            TxtDetalleGravada.Text = ""
            TxtDetalleExenta.Text = ""

        Next

        ' This is reached when the loop ends normally or exits on an offer. A refusal resets
        ' porcen, clears TxtDescuento and returns focus to it.
        MakeDataStyleConColor()
        If aplicardesc = False Then
            Mensaje("No puede otorgar descuentos, hay productos en oferta")
            porcen = 0
            TxtDescuento.Text = ""
            TxtDescuento.Focus()
        End If
    End Sub
#End Region

End Class
End Namespace
