' Turns the product entry boxes of a sales form into one detail row of the detVentas table,
' working out the tax coefficient, discount, taxed and exempt amounts and costs from the box
' contents. Both methods read the same inputs and choose the tax rate and discount percentage in
' the same way. MakeDataSet2022 rounds with sentfuncion.Ajuste, while MakeDataSetVistaSetbk rounds
' with Math.Round away from zero and splits the tax by the percentage in iva2. Each one overwrites
' the row chosen by Me.Linea when EstadoDetalle is 2, or otherwise appends a row, and then calls
' MakeTotales2022; both write results back into TxtDetalleGravada, TxtDetalleExenta and the two
' cost boxes.
Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

#Region " Codigo generado por el Diseñador de Windows Forms "

    'Data

#End Region

#Region "Funciones"

#Region "PRUEBA NUEVA FUNCION CALCULOS TOTAL"
    ''' <summary>
    ''' Reads quantity, price, discount, tax settings and costs from the form's boxes, derives the
    ''' line amounts and stores them in detVentas. Every box read with CDec must hold a number, or
    ''' the conversion throws before any row is touched; TxtDetalleGravada in particular must
    ''' already hold a value because it selects the branch below.
    ''' </summary>
    Private Sub MakeDataSet2022()

        'Funcion para insertar en la grilla datos

        Dim canvent As Decimal = CDec(TxtCantidad.Text)
        Dim precvent As Decimal = CDec(TxtProductoPrecio.Text)

        Dim vmoeda1 As Decimal

        Dim var_GravadaBrutaDet As Decimal = CDec(TxtDetalleGravada.Text)   'Con Iva
        Dim var_GravadaBaseIva As Decimal
        Dim var_ExentaNeta As Decimal
        Dim variGrabaIva As Decimal
        Dim var_GravadaNetaDet As Decimal
        Dim var_productoGravada As Decimal
        Dim var_productosExenta As Decimal
        Dim var_productosIva As Decimal

        ' ultimocosto is a form-level field, so the last cost read here, possibly divided by the
        ' coefficient further down, stays visible to other methods after the call.
        ultimocosto = CDec(TxtMoneda18.Text)
        Dim valorcosto As Decimal = CDec(TxtMoneda30.Text)

        Dim nvoValorDescuento As Decimal
        Dim nvoValorProductoGravado As Decimal
        Dim nvoValorProductoExento As Decimal
        Dim nvoValorProductoIva As Decimal
        Dim iva As Decimal
        Dim iva2 As Decimal
        Dim precioneto As Decimal

        Dim productoSinIva As Decimal = CDec(TxtMoneda19.Text)
        Dim productoConIva As Decimal = CDec(TxtMoneda20.Text)
        Dim porcentajedescuento As Decimal
        Dim nvoValorDescuento2 As Decimal
        Dim var_Descuento As Decimal = CDec(TxtDescuento.Text)
        ' TxtMoneda21 is the fallback discount percentage; TxtMoneda22 and TxtMoneda23 feed iva2
        ' and iva when TxtDetalleGravada is non-zero.
        variGrabaIva = CDec(TxtMoneda21.Text)
        nvoValorProductoGravado = CDec(TxtMoneda22.Text)
        nvoValorProductoExento = CDec(TxtMoneda23.Text)

        ' iva is the coefficient stored as CoefIva and used as a divisor, iva2 the percentage
        ' stored as PorIva. With CALCIVA 1 an exempt client forces both to 0; otherwise they come
        ' from TxtMoneda20/19 when TxtDetalleGravada is 0, or from TxtMoneda23/22 when it is not.
        ' With CALCIVA other than 1 the client and box are ignored and TxtMoneda20/19 are used.
        If CDbl(Principal.CALCIVA) = 1 Then
            If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, Principal.EmpCodigo, True) = 1 Then
                iva = 0
                iva2 = 0
            Else

                If CDbl(TxtDetalleGravada.Text) = 0 Then
                    iva = productoConIva
                    iva2 = productoSinIva
                Else
                    iva = nvoValorProductoExento
                    iva2 = nvoValorProductoGravado
                End If

            End If
        Else
            iva = productoConIva
            iva2 = productoSinIva
        End If

        ' CALCDESC 1 takes the percentage typed in TxtDescuento; any other value takes it from
        ' TxtMoneda21.
        If CDbl(Principal.CALCDESC) = 1 Then
            porcentajedescuento = var_Descuento
        Else
            porcentajedescuento = variGrabaIva
        End If

        ' Gross line amount before discount, kept unrounded until the rounding block below.
        vmoeda1 = (canvent * precvent)

        ' Discount is worked out per unit and adjusted before it is multiplied by quantity, so the
        ' line discount is a multiple of the adjusted unit discount: price 12000 at 5% gives 600
        ' per unit, and quantity 3 gives 1800.
        nvoValorDescuento = ((precvent * porcentajedescuento) / 100)
        nvoValorDescuento = sentfuncion.Ajuste(nvoValorDescuento, DecimalesSet2)

        nvoValorDescuento2 = (nvoValorDescuento * canvent)

        precioneto = sentfuncion.Ajuste(precvent - nvoValorDescuento, DecimalesSet2)
        ' preciobrutociva is a form-level field holding the discounted unit price with tax; it is
        ' stored in precioventabrutodec and, formatted, in precioventanetoiva.
        preciobrutociva = sentfuncion.Ajuste(precvent - nvoValorDescuento, DecimalesSet2)
        ' A TxtMoneda instance used only to format a value with canDecimales; its Text is what
        ' goes into the row, and it is not added to any form here.
        Dim PrecioVentaNetoIva As New TxtMoneda.TxtMoneda
        PrecioVentaNetoIva.TxtMonedaDecimales = canDecimales
        PrecioVentaNetoIva.TextoSQL(preciobrutociva)

        ' Discounted line total including tax: the base for the tax split in the taxed branch and
        ' the exempt net amount otherwise.
        nvoValorProductoIva = (precioneto * canvent)

        ' TxtDetalleGravada is both the selector and an output. 0 (or a zero coefficient) sends
        ' the line to the exempt side and anything else to the taxed side. The box is then overwritten with
        ' var_productosExenta, which is 0 on the exempt side and the gross amount on the taxed
        ' side. A taxed line with quantity or price 0 therefore comes back as exempt on the next
        ' call.
        If CDbl(TxtDetalleGravada.Text) = 0 OrElse iva = 0 Then
            ' On the exempt side the variable named var_productoGravada carries the gross amount,
            ' which later goes into TxtDetalleExenta and the Exentabruta column.
            var_productoGravada = vmoeda1
            var_ExentaNeta = nvoValorProductoIva
            var_productosExenta = 0
            var_productosIva = 0
            var_GravadaNetaDet = 0
        Else
            ' On the taxed side var_productosExenta carries the gross amount for
            ' TxtDetalleGravada, and var_productosIva carries the discounted total for the
            ' GravadaNeta column.
            var_productoGravada = 0
            var_productosExenta = vmoeda1
            var_productosIva = sentfuncion.Ajuste(((precvent - nvoValorDescuento) * canvent), DecimalesSet2)
            ' Only retail sales (TxtTipoventa 1) turn precioneto into a price net of tax; for any
            ' other sale type precioneto stays the discounted price with tax.
            If CDbl(TxtTipoventa.Text) = 1 Then ' Se ingresa solo si es minorista 
                precioneto = (precioneto / iva)
                ' When the net price comes out at exactly 1 and the user may open the PRECIO DE
                ' VENTA menu option, precioneto is divided by the coefficient once more and both
                ' costs are divided too, at 5 decimals. Principal.ModuloCodigo stays set to that
                ' name afterwards.
                If precioneto = 1 Then
                    Principal.ModuloCodigo = "PRECIO DE VENTA"

                    If sentfuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) Then

                        precioneto = sentfuncion.Ajuste(precioneto / iva, 5)
                        ultimocosto = sentfuncion.Ajuste(ultimocosto / iva, 5)
                        valorcosto = sentfuncion.Ajuste(valorcosto / iva, 5)
                    End If
                End If
            End If

            ' Tax contained in the discounted total: with total 22000 and coefficient 1.1, 22000 /
            ' 1.1 = 20000 and the tax is 2000. The branch condition rules out iva = 0, so the
            ' division is defined.
            var_GravadaNetaDet = (nvoValorProductoIva - (nvoValorProductoIva / iva))

            ' Same division, adjusted, giving the taxed base stored in baseGravadaIva; it stays 0
            ' on the exempt side.
            var_GravadaBaseIva = sentfuncion.Ajuste(((precvent - nvoValorDescuento) * canvent) / iva, DecimalesSet2)

        End If


        'Redondear a guaranies los calculos...
        vmoeda1 = sentfuncion.Ajuste(vmoeda1, DecimalesSet2)
        nvoValorDescuento = sentfuncion.Ajuste(nvoValorDescuento, DecimalesSet2)
        nvoValorDescuento2 = sentfuncion.Ajuste(nvoValorDescuento2, DecimalesSet2)
        precioneto = sentfuncion.Ajuste(precioneto, DecimalesSet2)
        var_productoGravada = sentfuncion.Ajuste(var_productoGravada, DecimalesSet2)
        var_productosExenta = sentfuncion.Ajuste(var_productosExenta, DecimalesSet2)
        var_productosIva = sentfuncion.Ajuste(var_productosIva, DecimalesSet2)
        ' Tax and totals are adjusted separately after the unrounded arithmetic, so base plus tax
        ' can differ from var_productosIva by a rounding step.
        var_GravadaNetaDet = sentfuncion.Ajuste(var_GravadaNetaDet, DecimalesSet2)
        nvoValorProductoIva = sentfuncion.Ajuste(nvoValorProductoIva, DecimalesSet2)

        ' Costs are written back so that the retail adjustment shows in the boxes, and the
        ' UltimoCosto and Costopromedio columns are read from these boxes.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda30.Text = valorcosto

        '----------------------------------
        Dim TxtGrabadaNeta As New TxtMoneda.TxtMoneda
        TxtGrabadaNeta.TxtMonedaDecimales = canDecimales
        TxtGrabadaNeta.TextoSQL(var_productosIva)

        Dim TxtExentanetaNet As New TxtMoneda.TxtMoneda
        TxtExentanetaNet.TxtMonedaDecimales = canDecimales
        TxtExentanetaNet.TextoSQL(var_ExentaNeta)

        ' The result boxes are overwritten here. TxtDetalleGravada as read below, and by the next
        ' call, therefore holds the gross taxed amount or 0.
        TxtDetalleExenta.TextoSQL(var_productoGravada)
        TxtDetalleGravada.TextoSQL(var_productosExenta)


        ' EstadoDetalle 2 means an existing line is being edited. Me.Linea is the 1-based line
        ' number, so row Linea - 1 is replaced in place.
        If EstadoDetalle = 2 Then

            detVentas.Rows(Me.Linea - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(Me.Linea - 1).Item("Descripcion") = TxtProductoDescripcion.Text

            detVentas.Rows(Me.Linea - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(Me.Linea - 1).Item("precioventabrutodec") = preciobrutociva
            detVentas.Rows(Me.Linea - 1).Item("precioventanetoiva") = PrecioVentaNetoIva.Text
            detVentas.Rows(Me.Linea - 1).Item("GravadaNeta") = TxtGrabadaNeta.Text
            detVentas.Rows(Me.Linea - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(Me.Linea - 1).Item("baseGravadaIva") = var_GravadaBaseIva

            detVentas.Rows(Me.Linea - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(Me.Linea - 1).Item("Descuento") = nvoValorDescuento2
            detVentas.Rows(Me.Linea - 1).Item("precioventaneto") = precioneto
            detVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(Me.Linea - 1).Item("ExentaNeta") = TxtExentanetaNet.Text

            detVentas.Rows(Me.Linea - 1).Item("Iva") = var_GravadaNetaDet

            detVentas.Rows(Me.Linea - 1).Item("PorIva") = iva2
            detVentas.Rows(Me.Linea - 1).Item("CoefIva") = iva
            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = porcentajedescuento
            detVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0


            ' Commission percentage, product code and currency code are looked up by barcode in
            ' PRODUCTOS for the current company, which makes three lookups for each line.
            detVentas.Rows(Me.Linea - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(Me.Linea - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(Me.Linea - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(Me.Linea - 1).Item("FACTURAR") = "NO"

            'agregar aqui
            ultimaLinea = Me.Linea - 1
            'hasta aqui

            Me.Linea = 0
            ' Resetting Linea and EstadoDetalle makes the next call append instead of overwrite;
            ' ultimaLinea keeps the 0-based index of the edited row.
            EstadoDetalle = 0

        Else

            Dim row As DataRow
            Dim nuevoRegistro As Integer
            ' Lin is one past the current row count, and DataRowCollection.Add appends at the end,
            ' so index nuevoRegistro - 1 is the row just added. Lin matches the row position only
            ' while rows are appended and not removed.
            nuevoRegistro = detVentas.Rows.Count + 1
            row = detVentas.NewRow
            row.Item("Lin") = nuevoRegistro
            detVentas.Rows.Add(row)

            detVentas.Rows(nuevoRegistro - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(nuevoRegistro - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(nuevoRegistro - 1).Item("precioventabrutodec") = preciobrutociva
            detVentas.Rows(nuevoRegistro - 1).Item("precioventanetoiva") = PrecioVentaNetoIva.Text
            detVentas.Rows(nuevoRegistro - 1).Item("GravadaNeta") = TxtGrabadaNeta.Text
            detVentas.Rows(nuevoRegistro - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(nuevoRegistro - 1).Item("baseGravadaIva") = var_GravadaBaseIva

            detVentas.Rows(nuevoRegistro - 1).Item("Descuento") = nvoValorDescuento2
            detVentas.Rows(nuevoRegistro - 1).Item("precioventaneto") = precioneto
            detVentas.Rows(nuevoRegistro - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(nuevoRegistro - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(nuevoRegistro - 1).Item("ExentaNeta") = TxtExentanetaNet.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Iva") = var_GravadaNetaDet

            detVentas.Rows(nuevoRegistro - 1).Item("PorIva") = iva2
            detVentas.Rows(nuevoRegistro - 1).Item("CoefIva") = iva
            detVentas.Rows(nuevoRegistro - 1).Item("PorDesc") = porcentajedescuento
            detVentas.Rows(nuevoRegistro - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Eliminado") = 0


            detVentas.Rows(nuevoRegistro - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(nuevoRegistro - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(nuevoRegistro - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(nuevoRegistro - 1).Item("FACTURAR") = "NO"
            ultimaLinea = 0

        End If
        ' Totals are recalculated after every added or edited line.
        MakeTotales2022()
    End Sub
#End Region

    ''' <summary>
    ''' Variant that rounds with Math.Round away from zero and splits the tax according to the
    ''' percentage in iva2; the row it writes matches MakeDataSet2022 plus an Observacion column.
    ''' </summary>
    Private Sub MakeDataSetVistaSetbk()

        Dim canvent As Decimal = CDec(TxtCantidad.Text)
        Dim precvent As Decimal = CDec(TxtProductoPrecio.Text)
        Dim var_GravadaBrutaDet As Decimal = CDec(TxtDetalleGravada.Text)   'Con Iva
        Dim var_GravadaBaseIva As Decimal
        Dim var_ExentaNeta As Decimal
        Dim variGrabaIva As Decimal
        Dim var_GravadaNetaDet As Decimal
        Dim var_productoGravada As Decimal
        Dim var_productosExenta As Decimal
        Dim var_productosIva As Decimal

        ultimocosto = CDec(TxtMoneda18.Text)
        Dim valorcosto As Decimal = CDec(TxtMoneda30.Text)

        Dim nvoValorProductoGravado As Decimal
        Dim nvoValorProductoExento As Decimal
        Dim iva As Decimal
        Dim iva2 As Decimal

        Dim productoSinIva As Decimal = CDec(TxtMoneda19.Text)
        Dim productoConIva As Decimal = CDec(TxtMoneda20.Text)
        Dim porcentajedescuento As Decimal
        Dim nvoValorDescuento2 As Decimal
        Dim var_Descuento As Decimal = CDec(TxtDescuento.Text)
        variGrabaIva = CDec(TxtMoneda21.Text)
        nvoValorProductoGravado = CDec(TxtMoneda22.Text)
        nvoValorProductoExento = CDec(TxtMoneda23.Text)

        ' Same choice of coefficient and percentage as MakeDataSet2022. iva2 then selects the case
        ' below, and only 0, 5 or 10 set a price or amount there.
        If CDbl(Principal.CALCIVA) = 1 Then
            If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, Principal.EmpCodigo, True) = 1 Then
                iva = 0
                iva2 = 0
            Else

                If CDbl(TxtDetalleGravada.Text) = 0 Then
                    iva = productoConIva
                    iva2 = productoSinIva
                Else
                    iva = nvoValorProductoExento
                    iva2 = nvoValorProductoGravado
                End If

            End If
        Else
            iva = productoConIva
            iva2 = productoSinIva
        End If

        If CDbl(Principal.CALCDESC) = 1 Then
            porcentajedescuento = var_Descuento
        Else
            porcentajedescuento = variGrabaIva
        End If

        '***********************************************
        '------------------------------------
        Dim precioBrutoVenta As Decimal = precvent
        Dim canti As Decimal = canvent
        Dim porcentajeIva10 As Decimal = iva
        Dim BaseGravada As Decimal
        Dim BaseExenta As Decimal

        Dim NvoDescuento As Decimal

        Dim MontoIva10 As Decimal
        Dim MontoIva5 As Decimal

        Dim PrecioNeto As Decimal
        Dim GravadaNeta5 As Decimal
        Dim DescuentoIva As Decimal = 0
        Dim GravadaNeta As Decimal

        '*******************
        'Totales
        NvoDescuento = Math.Round((precvent * porcentajedescuento / 100), DecimalesSet2, MidpointRounding.AwayFromZero) 'nuevoDescuento
        ' Gross line amount before discount; for taxed lines it is what ends up in
        ' TxtDetalleGravada.
        BaseGravada = Math.Round((precvent * canti), DecimalesSet2, MidpointRounding.AwayFromZero)
        ' DescuentoIva is 0 here, so DescuentoIva2 is the discounted line total including tax,
        ' rounded.
        Dim DescuentoIva2 As Decimal = Math.Round(((precioBrutoVenta - NvoDescuento - DescuentoIva) * canti), DecimalesSet2, MidpointRounding.AwayFromZero)
        preciobrutociva = Math.Round((precioBrutoVenta - NvoDescuento), DecimalesSet2, MidpointRounding.AwayFromZero)
        nvoValorDescuento2 = Math.Round((NvoDescuento * canti), DecimalesSet2, MidpointRounding.AwayFromZero)


        '*******Productos Oper

        Select Case iva2
            ' Exempt case: there is no division, the net price equals the discounted price and the
            ' whole discounted total is the exempt base.
            Case 0
                PrecioNeto = Math.Round((precioBrutoVenta - NvoDescuento), DecimalesSet2, MidpointRounding.AwayFromZero)
                BaseExenta = DescuentoIva2

            Case 5
                ' 5% case: base and tax are each rounded. GravadaNeta5 uses Math.Round without a
                ' mode, which is banker's rounding, unlike the away-from-zero calls around it.
                PrecioNeto = Math.Round(((precioBrutoVenta - NvoDescuento) / iva), DecimalesSet2, MidpointRounding.AwayFromZero) 'neto 
                GravadaNeta5 = Math.Round(DescuentoIva2 / porcentajeIva10, DecimalesSet2)
                MontoIva5 = Math.Round((DescuentoIva2 / porcentajeIva10 * iva2 / 100), DecimalesSet2, MidpointRounding.AwayFromZero)

            Case 10
                ' 10% case, where GravadaNeta and MontoIva10 stay unrounded. Price 11000, quantity
                ' 2, no discount and coefficient 1.1 give total 22000, base 20000, tax 20000 × 10
                ' / 100 = 2000 and net price 10000.
                PrecioNeto = Math.Round(((precioBrutoVenta - NvoDescuento) / iva), DecimalesSet2, MidpointRounding.AwayFromZero) 'neto
                GravadaNeta = ((precioBrutoVenta - NvoDescuento - DescuentoIva) * canti) / porcentajeIva10
                MontoIva10 = (DescuentoIva2 / porcentajeIva10 * iva2 / 100)
        End Select

        ' Any non-zero iva2 counts as taxed, including a value that matched no case, in which case
        ' base, tax and PrecioNeto stay 0.
        If iva2 <> 0 Then
            If CDbl(TxtTipoventa.Text) = 1 Then ' Se ingresa solo si es minorista 
                ' Unlike MakeDataSet2022, a net price of exactly 1 with the PRECIO DE VENTA
                ' permission only divides the two costs by the coefficient; PrecioNeto is left as
                ' it is.
                If PrecioNeto = 1 Then
                    Principal.ModuloCodigo = "PRECIO DE VENTA"

                    If sentfuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) Then
                        ultimocosto = sentfuncion.Ajuste(ultimocosto / iva, 5)
                        valorcosto = sentfuncion.Ajuste(valorcosto / iva, 5)
                    End If
                End If
            End If
            var_productosExenta = BaseGravada
            ' Taxed total rebuilt from base plus tax, so it can differ slightly from DescuentoIva2
            ' because the parts are rounded separately: in the example above, 20000 + 2000 =
            ' 22000.
            var_productosIva = GravadaNeta5 + GravadaNeta + MontoIva5 + MontoIva10
            var_GravadaBaseIva = GravadaNeta5 + GravadaNeta
        Else
            ' Exempt gross is rebuilt as the discounted total plus the line discount, both
            ' rounded, rather than taken from price × quantity.
            var_productoGravada = BaseExenta + nvoValorDescuento2
            var_ExentaNeta = BaseExenta
        End If
        ' Tax amount of whichever rate applied; 0 for exempt lines.
        var_GravadaNetaDet = MontoIva5 + MontoIva10

        '-----------------------
        'Se encontro la metodologia de como pasar a Separadores de miles (venta PUNTO DE VENTA)

        Dim PrecioVentaNetoIva As New TxtMoneda.TxtMoneda
        PrecioVentaNetoIva.TxtMonedaDecimales = canDecimales
        ' preciobrutociva is rounded again to the display decimals canDecimales, and the field
        ' keeps that value after the call.
        preciobrutociva = Math.Round(preciobrutociva, canDecimales, MidpointRounding.AwayFromZero)
        PrecioVentaNetoIva.TextoSQL(preciobrutociva)

        TxtMoneda18.Text = ultimocosto 'Ultimo Costo
        TxtMoneda30.Text = valorcosto

        Dim TxtGrabadaNeta As New TxtMoneda.TxtMoneda
        TxtGrabadaNeta.TxtMonedaDecimales = canDecimales
        ' Rounded to canDecimales, so the GravadaNeta and ExentaNeta columns use display
        ' precision, while baseGravadaIva and Iva keep DecimalesSet2 or unrounded values.
        var_productosIva = Math.Round(var_productosIva, canDecimales, MidpointRounding.AwayFromZero)
        TxtGrabadaNeta.TextoSQL(var_productosIva)

        Dim TxtExentanetaNet As New TxtMoneda.TxtMoneda
        TxtExentanetaNet.TxtMonedaDecimales = canDecimales
        var_ExentaNeta = Math.Round(var_ExentaNeta, canDecimales, MidpointRounding.AwayFromZero)
        TxtExentanetaNet.TextoSQL(var_ExentaNeta)

        TxtDetalleExenta.TextoSQL(var_productoGravada)
        TxtDetalleGravada.TextoSQL(var_productosExenta)
        '-------------------------------------

        If EstadoDetalle = 2 Then

            ' Edit path as in MakeDataSet2022, writing to the row at the 1-based Me.Linea.
            detVentas.Rows(Me.Linea - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(Me.Linea - 1).Item("Descripcion") = TxtProductoDescripcion.Text


            detVentas.Rows(Me.Linea - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(Me.Linea - 1).Item("precioventabrutodec") = preciobrutociva
            detVentas.Rows(Me.Linea - 1).Item("precioventanetoiva") = PrecioVentaNetoIva.Text
            detVentas.Rows(Me.Linea - 1).Item("GravadaNeta") = TxtGrabadaNeta.Text
            detVentas.Rows(Me.Linea - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(Me.Linea - 1).Item("baseGravadaIva") = var_GravadaBaseIva

            detVentas.Rows(Me.Linea - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(Me.Linea - 1).Item("Descuento") = nvoValorDescuento2
            detVentas.Rows(Me.Linea - 1).Item("precioventaneto") = PrecioNeto
            detVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(Me.Linea - 1).Item("ExentaNeta") = TxtExentanetaNet.Text
            detVentas.Rows(Me.Linea - 1).Item("Iva") = var_GravadaNetaDet


            detVentas.Rows(Me.Linea - 1).Item("PorIva") = iva2
            detVentas.Rows(Me.Linea - 1).Item("CoefIva") = iva
            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = porcentajedescuento
            detVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0


            detVentas.Rows(Me.Linea - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(Me.Linea - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(Me.Linea - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(Me.Linea - 1).Item("FACTURAR") = "NO"

            ' Only this variant stores the trimmed observation text, on both the edit and the
            ' append path.
            detVentas.Rows(Me.Linea - 1).Item("Observacion") = TxtObservacion.Text.Trim
            'agregar aqui
            ultimaLinea = Me.Linea - 1
            'hasta aqui

            Me.Linea = 0
            ' Reset so the next call appends; ultimaLinea keeps the 0-based index of the edited
            ' row.
            EstadoDetalle = 0

        Else

            Dim row As DataRow
            Dim nuevoRegistro As Integer
            ' New line numbered one past the current row count; the row is added first and then
            ' filled through its index.
            nuevoRegistro = detVentas.Rows.Count + 1
            row = detVentas.NewRow
            row.Item("Lin") = nuevoRegistro
            detVentas.Rows.Add(row)

            detVentas.Rows(nuevoRegistro - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(nuevoRegistro - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(nuevoRegistro - 1).Item("precioventabrutodec") = preciobrutociva
            detVentas.Rows(nuevoRegistro - 1).Item("precioventanetoiva") = PrecioVentaNetoIva.Text
            detVentas.Rows(nuevoRegistro - 1).Item("GravadaNeta") = TxtGrabadaNeta.Text
            detVentas.Rows(nuevoRegistro - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(nuevoRegistro - 1).Item("baseGravadaIva") = var_GravadaBaseIva

            detVentas.Rows(nuevoRegistro - 1).Item("Descuento") = nvoValorDescuento2
            detVentas.Rows(nuevoRegistro - 1).Item("precioventaneto") = PrecioNeto
            detVentas.Rows(nuevoRegistro - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(nuevoRegistro - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(nuevoRegistro - 1).Item("ExentaNeta") = TxtExentanetaNet.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Iva") = var_GravadaNetaDet

            detVentas.Rows(nuevoRegistro - 1).Item("PorIva") = iva2
            detVentas.Rows(nuevoRegistro - 1).Item("CoefIva") = iva
            detVentas.Rows(nuevoRegistro - 1).Item("PorDesc") = porcentajedescuento
            detVentas.Rows(nuevoRegistro - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(nuevoRegistro - 1).Item("Eliminado") = 0

            detVentas.Rows(nuevoRegistro - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(nuevoRegistro - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(nuevoRegistro - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, Principal.EmpCodigo, True)
            detVentas.Rows(nuevoRegistro - 1).Item("FACTURAR") = "NO"
            detVentas.Rows(nuevoRegistro - 1).Item("Observacion") = TxtObservacion.Text.Trim
            ultimaLinea = 0

        End If
        ' Totals are recalculated after every added or edited line.
        MakeTotales2022()
    End Sub
#End Region

End Class
End Namespace
