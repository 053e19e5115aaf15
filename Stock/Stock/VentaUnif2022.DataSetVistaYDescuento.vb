' Computes the amounts for one sale line and stores them in the detVentas table, then reapplies a
' header discount percentage to every stored line. MakeDataSetVistaSet reads price, quantity,
' costs and rates from the form's boxes and picks the VAT rate and the discount. It splits the
' line into exempt or taxed base plus VAT, then either overwrites the row being edited or appends
' a new one. RecalculoDescuento works from each row's stored values, first refusing the header
' discount when any product is on offer, then rewrites price and tax columns. Both call
' MakeTotales2022 after changing rows and share precioventalista, preciobrutociva and the
' TxtDetalleGravada/TxtDetalleExenta boxes as scratch values.
Option Compare Text
Namespace stock
Partial Public Class VentaUnif2022 : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one detail line from the entry boxes, writes it into detVentas, and refreshes the
    ''' totals.
    ''' </summary>
    Private Sub MakeDataSetVistaSet()

        ' Each input is parsed with CType from a text box, so an empty or non-numeric box throws
        ' here, before any row is touched.
        Dim Cantidad As Decimal = CType(TxtCantidad.Text, Decimal)
        Dim PrecioVentaBruto As Decimal = CType(TxtProductoPrecio.Text, Decimal)
        Dim DetalleExenta, ExentaNeta, GravadaBruta, TotalGravada, TotalIva As Decimal
        Dim DetalleGravada As Decimal = CType(TxtDetalleGravada.Text, Decimal)
        ' ultimocosto is a form field; it may be divided by the VAT coefficient below and is
        ' written back to TxtMoneda18 before the row copies it.
        ultimocosto = CType(TxtMoneda18.Text, Decimal)
        Dim ImporteNeto, Pventaneto As Decimal
        Dim Tcostopromedio As Decimal = CType(TxtMoneda30.Text, Decimal)
        Dim descu, PorivaProducto, CoefIvaProducto As Decimal
        Dim montoantic As Decimal = CType(TxtMoneda19.Text, Decimal)
        Dim montoantic2 As Decimal = CType(TxtMoneda20.Text, Decimal)
        Dim Poriva, CoefIva, Pdescuento, PdescuentoProducto As Decimal
        Dim pordesc As Decimal = CType(TxtDescuento.Text, Decimal)
        PdescuentoProducto = CType(TxtMoneda21.Text, Decimal)
        PorivaProducto = CType(TxtMoneda22.Text, Decimal)
        CoefIvaProducto = CType(TxtMoneda23.Text, Decimal)


        ' VAT choice: with CALCIVA = 1, an exempt customer gets rate and coefficient 0; otherwise
        ' the rate comes from the product or from the TxtMoneda19/20 pair. With CALCIVA off, the
        ' TxtMoneda19/20 pair is always used.
        If CType(CALCIVA, Double) = 1 Then

            If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CType(TxtCliente.Tag, String), CType(EmpCodigo, String), True) = 1 Then
                CoefIva = 0
                Poriva = 0

            Else


                ' A zero taxed gross in TxtDetalleGravada selects the TxtMoneda19/20 rate pair
                ' instead of the product's own rate in TxtMoneda22/23.
                If CType(TxtDetalleGravada.Text, Double) = 0 Then

                    CoefIva = montoantic2
                    Poriva = montoantic
                Else

                    CoefIva = CoefIvaProducto
                    Poriva = PorivaProducto


                End If

            End If
        Else

            CoefIva = montoantic2
            Poriva = montoantic


        End If


        ' CALCDESC = 1 takes the percentage typed in TxtDescuento; otherwise the product's own
        ' percentage from TxtMoneda21 applies.
        If CType(CALCDESC, Double) = 1 Then
            Pdescuento = pordesc

        Else

            Pdescuento = PdescuentoProducto
        End If


        Dim Pventalista As Decimal = PrecioVentaBruto
        Dim cantprod As Decimal = Cantidad
        Dim coe As Decimal = CoefIva

        Dim des As Decimal
        Dim descuento As Decimal = 0
        ' Discount per unit at DecimalesSet2 places, e.g. price 10000 at 10% gives 1000.
        Dim Importedescuento As Decimal = Math.Round(((PrecioVentaBruto) * (Pdescuento)) / 100, DecimalesSet2, MidpointRounding.AwayFromZero)
        Dim Exentabruta, Pventabrutonetoiva As Decimal
        Dim Base5, Base10, Iva5, Iva10, ImporteExenta As Decimal

        ' With a positive discount the amount is subtracted from the precioventalista field, not
        ' from the typed price; with no discount Importedescuento is 0 and des equals the typed
        ' price.
        If Pdescuento > 0 Then
            des = Math.Round((Me.precioventalista - Importedescuento), DecimalesSet2, MidpointRounding.AwayFromZero)
        Else
            des = Math.Round((Pventalista - Importedescuento), DecimalesSet2, MidpointRounding.AwayFromZero)
        End If


        ' AjustarImporte runs only for currency 0 on a sale that is not an advance.
        If MonedaPredeterminada = 0 And Not VentaAnticipo Then
            des = sentfuncion.AjustarImporte(des)
        End If

        Pventalista = des

        ' Uses the undiscounted price; this product later becomes GravadaBruta for taxed lines.
        Exentabruta = Math.Round((PrecioVentaBruto * (cantprod)), DecimalesSet2, MidpointRounding.AwayFromZero)
        ' descuento is still 0 here, so this is the discounted unit price times quantity.
        Pventabrutonetoiva = Math.Round(((Pventalista - descuento) * (cantprod)), DecimalesSet2, MidpointRounding.AwayFromZero)

        Me.preciobrutociva = Math.Round(Pventalista, DecimalesSet2, MidpointRounding.AwayFromZero)
        descu = 0
        ' For 5 and 10, price and base are divided by the coefficient and VAT is rate% of the
        ' base, e.g. gross 11000, coefficient 1.1, rate 10 gives base 10000 and VAT 1000. Any
        ' other rate leaves Pventaneto, bases and VAT at zero.
        Select Case Poriva

            Case 0
                Pventaneto = Pventalista
                ImporteExenta = Pventabrutonetoiva

            Case 5
                Pventaneto = Math.Round(Pventalista / coe, DecimalesSet2, MidpointRounding.AwayFromZero)
                Base5 = ((Pventalista - descuento) * (cantprod)) / coe
                Iva5 = ((((Pventabrutonetoiva / coe) * Poriva) / 100))
            Case 10
                Pventaneto = Math.Round(Pventalista / coe, DecimalesSet2, MidpointRounding.AwayFromZero)
                Base10 = ((Pventalista - descuento) * (cantprod)) / coe
                Iva10 = ((((Pventabrutonetoiva / coe) * Poriva) / 100))
        End Select

        ' Costs are turned into net-of-VAT values only when the sale type is 1, the net price is
        ' exactly 1, and the user may open the "PRECIO DE VENTA" menu option.
        If Poriva <> 0 Then
            If CType(TxtTipoventa.Text, Double) = 1 Then
                If Pventaneto = 1 Then
                    ModuloCodigo = "PRECIO DE VENTA"
                    If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
                        ultimocosto = sentfuncion.Ajuste(ultimocosto / CoefIva, 5)
                        Tcostopromedio = sentfuncion.Ajuste(Tcostopromedio / CoefIva, 5)
                    End If
                End If
            End If
            ' GravadaBruta keeps the undiscounted gross, while TotalGravada (base plus VAT) equals
            ' the discounted gross, give or take rounding.
            GravadaBruta = Exentabruta
            TotalGravada = Base5 + Base10 + Iva5 + Iva10
            ImporteNeto = Base5 + Base10

        Else
            ' Adds back the discount amount for every unit to the exempt total.
            DetalleExenta = ImporteExenta + (Importedescuento * cantprod)
            ' ExentaNeta is the discounted exempt total.
            ExentaNeta = ImporteExenta

        End If


        TotalIva = Iva5 + Iva10

        ' TxtMoneda instances serve only to format a value with canDecimales places; their Text
        ' goes into the row.
        Dim subTxtPrecioVentaBrutoNeto As New TxtMoneda.TxtMoneda

        subTxtPrecioVentaBrutoNeto.TxtMonedaDecimales = CType(canDecimales, String)

        Me.preciobrutociva = Math.Round(Me.preciobrutociva, canDecimales, MidpointRounding.AwayFromZero)
        subTxtPrecioVentaBrutoNeto.TextoSQL(CType(Me.preciobrutociva, String))


        ' Writes possibly adjusted costs back so the row copies them from the boxes.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda30.Text = Tcostopromedio

        Dim subTxtgravada As New TxtMoneda.TxtMoneda

        subTxtgravada.TxtMonedaDecimales = CType(canDecimales, String)
        TotalGravada = Math.Round(TotalGravada, canDecimales, MidpointRounding.AwayFromZero)
        subTxtgravada.TextoSQL(CType(TotalGravada, String))





        Dim subTxtExenta As New TxtMoneda.TxtMoneda


        subTxtExenta.TxtMonedaDecimales = CType(canDecimales, String)


        ExentaNeta = Math.Round(ExentaNeta, canDecimales, MidpointRounding.AwayFromZero)
        subTxtExenta.TextoSQL(CType(ExentaNeta, String))


        ' descuento is reused as the advance amount per unit: discounted price times
        ' PorcentajeAnticipo/100, e.g. 11000 at 30% gives 3300.
        descuento = Math.Round(Pventalista, DecimalesSet2, MidpointRounding.AwayFromZero)

        Dim ip As Decimal

        ip = PorcentajeAnticipo / 100


        descuento = descuento * ip

        Dim set1 As Integer = DecimalesSet2

        ' Currency 1 keeps five decimals on the advance per unit; other currencies use
        ' DecimalesSet2.
        If Me.MonedaPredeterminada = 1 Then
            set1 = 5
        End If


        descuento = Math.Round(descuento, set1, MidpointRounding.AwayFromZero)

        ' Total advance for the line, e.g. 3300 per unit times quantity 2 gives 6600.
        Dim Anteimporte As Decimal = Math.Round((Cantidad * descuento), DecimalesSet2, MidpointRounding.AwayFromZero)


        TxtDetalleExenta.TextoSQL(CType(DetalleExenta, String))
        TxtDetalleGravada.TextoSQL(CType(GravadaBruta, String))


        ' Set before the row is written so precioventabruto stores the discounted price rather
        ' than the typed one.
        TxtProductoPrecio.Text = des
        TxtProductoPrecio.TextoSQL(TxtProductoPrecio.Text)

        ' EstadoDetalle 2 means an existing line is being edited; Linea is 1-based, so its row
        ' index is Linea - 1.
        If EstadoDetalle = 2 Then

            Me.detVentas.Rows(Me.Linea - 1)("Codigo") = TxtProducto.Text
            Me.detVentas.Rows(Me.Linea - 1)("Descripcion") = TxtProductoDescripcion.Text
            Me.detVentas.Rows(Me.Linea - 1)("precioventabruto") = TxtProductoPrecio.Text
            Me.detVentas.Rows(Me.Linea - 1)("precioventabrutodec") = Me.preciobrutociva
            Me.detVentas.Rows(Me.Linea - 1)("precioventanetoiva") = subTxtPrecioVentaBrutoNeto.Text
            Me.detVentas.Rows(Me.Linea - 1)("GravadaNeta") = subTxtgravada.Text
            Me.detVentas.Rows(Me.Linea - 1)("GravadaBruta") = TxtDetalleGravada.Text
            Me.detVentas.Rows(Me.Linea - 1)("baseGravadaIva") = ImporteNeto
            Me.detVentas.Rows(Me.Linea - 1)("Cantidad") = TxtCantidad.Text
            Me.detVentas.Rows(Me.Linea - 1)("Descuento") = descu
            Me.detVentas.Rows(Me.Linea - 1)("precioventaneto") = Pventaneto
            Me.detVentas.Rows(Me.Linea - 1)("precioventalista") = Me.precioventalista
            Me.detVentas.Rows(Me.Linea - 1)("Exentabruta") = TxtDetalleExenta.Text
            Me.detVentas.Rows(Me.Linea - 1)("ExentaNeta") = subTxtExenta.Text
            Me.detVentas.Rows(Me.Linea - 1)("Iva") = TotalIva
            Me.detVentas.Rows(Me.Linea - 1)("PorIva") = Poriva
            Me.detVentas.Rows(Me.Linea - 1)("CoefIva") = CoefIva
            Me.detVentas.Rows(Me.Linea - 1)("PorDesc") = Pdescuento
            Me.detVentas.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            Me.detVentas.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda30.Text
            Me.detVentas.Rows(Me.Linea - 1)("Eliminado") = 0
            ' Commission, product code and currency are looked up in PRODUCTOS by the barcode
            ' typed in TxtProducto.
            Me.detVentas.Rows(Me.Linea - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CType(EmpCodigo, String), True)
            Me.detVentas.Rows(Me.Linea - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CType(EmpCodigo, String), True)
            Me.detVentas.Rows(Me.Linea - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CType(EmpCodigo, String), True)
            Me.detVentas.Rows(Me.Linea - 1)("FACTURAR") = "NO"
            Me.detVentas.Rows(Me.Linea - 1)("Observacion") = TxtObservacion.Text.Trim

            Me.detVentas.Rows(Me.Linea - 1)("AnticipoPorPrecioItem") = descuento
            Me.detVentas.Rows(Me.Linea - 1)("MONTOANTICIPO") = Anteimporte

            ' Keeps the 0-based index of the edited row, then clears the edit state so the next
            ' entry appends.
            Me.ultimaLinea = Linea - 1

            Me.Linea = 0
            Me.EstadoDetalle = 0
        Else
            Dim adr As DataRow
            ' Appends a new row whose Lin is one past the current count; the new row then sits at
            ' index numerolinea - 1.
            Dim numerolinea As Integer = Me.detVentas.Rows.Count + 1
            adr = Me.detVentas.NewRow()
            adr("Lin") = numerolinea
            Me.detVentas.Rows.Add(adr)


            detVentas.Rows(numerolinea - 1)("Codigo") = TxtProducto.Text
            detVentas.Rows(numerolinea - 1)("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(numerolinea - 1)("Cantidad") = TxtCantidad.Text
            detVentas.Rows(numerolinea - 1)("precioventabruto") = TxtProductoPrecio.Text

            detVentas.Rows(numerolinea - 1)("precioventabrutodec") = Me.preciobrutociva

            detVentas.Rows(numerolinea - 1)("precioventanetoiva") = subTxtPrecioVentaBrutoNeto.Text
            detVentas.Rows(numerolinea - 1)("GravadaNeta") = subTxtgravada.Text
            detVentas.Rows(numerolinea - 1)("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(numerolinea - 1)("baseGravadaIva") = ImporteNeto
            detVentas.Rows(numerolinea - 1)("Descuento") = descu
            detVentas.Rows(numerolinea - 1)("precioventaneto") = Pventaneto
            detVentas.Rows(numerolinea - 1)("precioventalista") = Me.precioventalista
            detVentas.Rows(numerolinea - 1)("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(numerolinea - 1)("ExentaNeta") = subTxtExenta.Text
            detVentas.Rows(numerolinea - 1)("Iva") = TotalIva
            detVentas.Rows(numerolinea - 1)("PorIva") = Poriva
            detVentas.Rows(numerolinea - 1)("CoefIva") = CoefIva
            detVentas.Rows(numerolinea - 1)("PorDesc") = Pdescuento

            detVentas.Rows(numerolinea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(numerolinea - 1)("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(numerolinea - 1)("Eliminado") = 0
            detVentas.Rows(numerolinea - 1)("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CType(EmpCodigo, String), True)
            detVentas.Rows(numerolinea - 1)("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CType(EmpCodigo, String), True)
            detVentas.Rows(numerolinea - 1)("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, CType(EmpCodigo, String), True)
            detVentas.Rows(numerolinea - 1)("FACTURAR") = "NO"
            detVentas.Rows(numerolinea - 1)("Observacion") = TxtObservacion.Text.Trim

            detVentas.Rows(numerolinea - 1)("AnticipoPorPrecioItem") = descuento
            detVentas.Rows(numerolinea - 1)("MONTOANTICIPO") = Anteimporte
            ' Zero marks that no row was edited on this entry.
            Me.ultimaLinea = 0

        End If

        ' Totals are recomputed after the row is written so they include this line.
        MakeTotales2022()


    End Sub

    ''' <summary>
    ''' Reapplies the header discount in TxtDescuento to every line, recomputing price, bases, VAT
    ''' and exempt amounts from the values stored in each row.
    ''' </summary>
    Private Sub RecalculoDescuento()
        Dim coddesta As Long
        Dim codesta As Long
        Dim Pdescuento As Decimal
        Dim pvb As Decimal
        Dim PrecioVentaBruto As Decimal
        Dim precio As Decimal
        Dim cantidad As Decimal
        Dim coe As Decimal
        Dim Iva As Decimal
        Dim Tipoiva As Decimal
        Dim montoiva As Decimal
        Dim Importedescuento As Decimal
        Dim Pventalista As Decimal
        Dim Importebruto As Decimal
        Dim Exentabruta As Decimal
        Dim des2 As Decimal
        Dim validar As Boolean = True
        Dim costopromedio, Miultimo_Costo As Decimal
        Dim Precio_Neto, exentaImporte, exentaBrutoneto, exentaNeta, gravadaBruta, gravadaneta, gravadaBase, TotalIva As Decimal
        Dim Base5, Base10, Iva5, Iva10 As Decimal
        ' porcen is a form field, so a zeroed value stays visible to other code after this method.
        porcen = CType(TxtDescuento.Text, Decimal)

        Dim i As Integer

        ' Any row whose product is on offer cancels the header discount: porcen becomes 0 and
        ' validar False, and the second loop still runs with 0.
        For i = 0 To detVentas.Rows.Count - 1
            coddesta = CType(detVentas.Rows(i)("codproducto"), Long)
            codesta = sentfuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CType(coddesta, String), CType(EmpCodigo, String), True)

            ' Option Compare Text makes this match of "OFE" case-insensitive.
            If sentfuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", CType(codesta, String), EmpCodigo, True) = "OFE" Then
                If porcen > 0 Then
                    validar = False
                    porcen = 0
                    Exit For
                End If
            End If
        Next
        For i = 0 To detVentas.Rows.Count - 1

            ' Pdescuento is only the row's previous percentage, used to decide whether to restart
            ' from the list price.
            Pdescuento = CType(detVentas.Rows(i)("PorDesc"), Decimal)
            pvb = porcen
            PrecioVentaBruto = CType(detVentas.Rows(i)("precioventabruto"), Decimal)

            precio = PrecioVentaBruto
            cantidad = CType(detVentas.Rows(i)("cantidad"), Decimal)
            coe = CType(detVentas.Rows(i)("CoefIva"), Decimal)
            Iva = CType(detVentas.Rows(i)("poriva"), Decimal)
            Tipoiva = CType(detVentas.Rows(i)("PorIva"), Decimal)
            costopromedio = CType(detVentas.Rows(i)("Costopromedio"), Decimal)
            Me.precioventalista = CType(detVentas.Rows(i)("Precioventalista"), Decimal)
            montoiva = 0
            Importedescuento = Math.Round((Me.precioventalista * pvb) / 100, DecimalesSet2, MidpointRounding.AwayFromZero)

            ' Restarting from the list price avoids compounding: list 10000 with an earlier 10%
            ' stored as 9000, new 5% gives 9500, and 0% gives 10000 again.
            If pvb > 0 Or Pdescuento <> 0 Then

                Pventalista = Math.Round(Me.precioventalista - Importedescuento, DecimalesSet2, MidpointRounding.AwayFromZero)

            Else
                Pventalista = Math.Round(PrecioVentaBruto - Importedescuento, DecimalesSet2, MidpointRounding.AwayFromZero)

            End If

            ' Unlike the entry method, the adjustment here does not depend on VentaAnticipo.
            If MonedaPredeterminada = 0 Then
                Pventalista = sentfuncion.AjustarImporte(Pventalista)
            End If

            PrecioVentaBruto = Pventalista

            ' Gross of the price stored in the row before this recalculation, times quantity; it
            ' becomes GravadaBruta for taxed lines.
            Importebruto = Math.Round(precio * cantidad, DecimalesSet2, MidpointRounding.AwayFromZero)

            ' montoiva is always 0, so this is the new unit price times quantity.
            Exentabruta = Math.Round((PrecioVentaBruto - montoiva) * (cantidad), DecimalesSet2, MidpointRounding.AwayFromZero)

            preciobrutociva = Math.Round(PrecioVentaBruto, DecimalesSet2, MidpointRounding.AwayFromZero)
            des2 = 0

            ' Per-row accumulators are reset so one line's bases and VAT do not carry into the
            ' next.
            exentaBrutoneto = 0
            exentaNeta = 0
            gravadaBruta = 0
            gravadaneta = 0
            gravadaBase = 0
            Base5 = 0
            Base10 = 0
            Iva5 = 0
            Iva10 = 0

            ' Same split as the entry method: exempt at rate 0, base and VAT through the
            ' coefficient at 5 or 10.
            Select Case Iva

                Case 0
                    Precio_Neto = PrecioVentaBruto
                    exentaImporte = Exentabruta

                Case 5

                    Precio_Neto = Math.Round(PrecioVentaBruto / coe, DecimalesSet2, MidpointRounding.AwayFromZero)
                    Base5 = ((PrecioVentaBruto - montoiva) * (cantidad)) / coe

                    Iva5 = ((Exentabruta / coe) * Iva) / 100

                Case 10
                    Precio_Neto = Math.Round(PrecioVentaBruto / coe, DecimalesSet2, MidpointRounding.AwayFromZero)
                    Base10 = ((PrecioVentaBruto - montoiva) * (cantidad)) / coe
                    Iva10 = ((Exentabruta / coe) * Iva) / 100

            End Select

            If Iva <> 0 Then

                gravadaBruta = Importebruto
                gravadaneta = Base5 + Base10 + Iva5 + Iva10
                gravadaBase = Base5 + Base10

            Else
                ' Adds the discount amount back per unit, as the entry method does for exempt
                ' lines.
                exentaBrutoneto = exentaImporte + (Importedescuento * cantidad)
                exentaNeta = exentaImporte
            End If

            TotalIva = Iva5 + Iva10


            '*************************PRECIO VENTA BRUTO + IVA *************************

            Dim subTxtPrecioVentaBrutoNeto As New TxtMoneda.TxtMoneda

            subTxtPrecioVentaBrutoNeto.TxtMonedaDecimales = CType(canDecimales, String)

            preciobrutociva = Math.Round(preciobrutociva, canDecimales, MidpointRounding.AwayFromZero)
            subTxtPrecioVentaBrutoNeto.TextoSQL(CType(preciobrutociva, String))



            '*************************GRAVADA NETA *************************

            Dim subTxtgravada As New TxtMoneda.TxtMoneda


            subTxtgravada.TxtMonedaDecimales = CType(canDecimales, String)

            gravadaneta = Math.Round(gravadaneta, canDecimales, MidpointRounding.AwayFromZero)
            subTxtgravada.TextoSQL(CType(gravadaneta, String))

            '*************************EXENTA NETA *************************

            Dim subTxtExenta As New TxtMoneda.TxtMoneda


            subTxtExenta.TxtMonedaDecimales = CType(canDecimales, String)
            exentaNeta = Math.Round(exentaNeta, canDecimales, MidpointRounding.AwayFromZero)
            subTxtExenta.TextoSQL(CType(exentaNeta, String))


            '*************************EXENTA - GRAVADA bruto *************************

            TxtDetalleExenta.TextoSQL(CType(exentaBrutoneto, String))

            TxtDetalleGravada.TextoSQL(CType(gravadaBruta, String))

            ' Formats the new discounted unit price that replaces precioventabruto in the row.
            Dim subTxtPrecioVentaBrutoNeto2 As New TxtMoneda.TxtMoneda

            subTxtPrecioVentaBrutoNeto2.TxtMonedaDecimales = CType(canDecimales, String)
            subTxtPrecioVentaBrutoNeto2.TextoSQL(CType(Pventalista, String))

            ' Cost plus VAT, e.g. cost 8000 at 10% gives 8800; a discounted price below this asks
            ' the user to confirm.
            Miultimo_Costo = costopromedio + ((costopromedio * Tipoiva) / 100)
            Miultimo_Costo = sentfuncion.Ajuste(Miultimo_Costo, canDecimales)
            If preciobrutociva < Miultimo_Costo Then

                Mensajecosto()

                ' A "NO" or empty answer stops the whole method: earlier rows stay updated, this
                ' and later rows keep old values, and the style refresh and offer message are
                ' skipped.
                If Me.sino = "NO" Or Me.sino = "" Then
                    TxtProductoDescripcion.Text = ""
                    TxtCantidad.Text = ""
                    TxtProducto.Focus()
                    Exit Sub


                End If
            End If


            ' The row's percentage is overwritten with the header value, so the next recalculation
            ' starts from the list price whenever it is nonzero.
            Me.detVentas.Rows(i)("PorDesc") = porcen

            Me.detVentas.Rows(i)("Descuento") = des2
            Me.detVentas.Rows(i)("precioventabrutodec") = preciobrutociva

            Me.detVentas.Rows(i)("precioventanetoiva") = subTxtPrecioVentaBrutoNeto.Text


            Me.detVentas.Rows(i)("GravadaNeta") = subTxtgravada.Text
            Me.detVentas.Rows(i)("GravadaBruta") = TxtDetalleGravada.Text

            Me.detVentas.Rows(i)("baseGravadaIva") = gravadaBase

            Me.detVentas.Rows(i)("Exentabruta") = TxtDetalleExenta.Text
            Me.detVentas.Rows(i)("ExentaNeta") = subTxtExenta.Text


            Me.detVentas.Rows(i)("precioventabruto") = subTxtPrecioVentaBrutoNeto2.Text
            Me.detVentas.Rows(i)("precioventaneto") = Precio_Neto

            Me.detVentas.Rows(i)("iva") = TotalIva

            ' Totals are recomputed after each row, so they are current even if a later row stops
            ' the loop.
            MakeTotales2022()

            ' Clears the scratch boxes reused for the next row.
            TxtDetalleGravada.Text = ""

            TxtDetalleExenta.Text = ""

        Next

        MakeDataStyleConColor()

        ' The offer message is shown only after every row has been recomputed without the
        ' discount.
        If validar = False Then
            Mensaje("No puede otorgar descuentos, hay productos en oferta")
            porcen = 0
            TxtDescuento.Text = ""
            TxtDescuento.Focus()


        Else


        End If

    End Sub
End Class


End Namespace
