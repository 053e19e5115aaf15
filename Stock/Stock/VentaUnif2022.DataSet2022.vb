' Turns the product line being entered on the sale form into a row of the detVentas table. It
' works out the exempt and taxed amounts, VAT, discount and net prices from the form's text boxes,
' then calls MakeTotales2022. Both methods choose the VAT coefficient and rate the same way, from
' an exempt client, a zero taxed amount or the CALCIVA setting. From there they split:
' MakeDataSet2022 adjusts values through sentfuncion.Ajuste and takes VAT out of the discounted
' total, while MakeDataSetVistaSetbk uses Math.Round and builds the taxed figures for rate 0, 5 or
' 10. Row placement follows shared form state: EstadoDetalle equal to 2 rewrites row Linea - 1,
' otherwise a row is appended, and Linea, EstadoDetalle and ultimaLinea are reset afterwards.
Imports Funcion, System.Data.SqlClient
Imports TxtMoneda
Imports System.Net.Mail
Imports MetroFramework
Imports System.Drawing.Color

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ' Tablas del pedido

    Private Sub MakeDataSet2022()
        ' Every CDec here needs numeric text in its box, or the conversion throws before any row
        ' is touched. TxtDetalleGravada is overwritten further down, so at this point its text
        ' must still be the incoming taxed amount; the exemption checks below also read that old
        ' text.
        Dim Cantidad As Decimal = CDec(TxtCantidad.Text)
        Dim PrecioVentaBruto As Decimal = CDec(TxtProductoPrecio.Text)
        Dim DetalleExenta As Decimal
        Dim DetalleExentaNeta As Decimal
        Dim DetalleGravada As Decimal = CDec(TxtDetalleGravada.Text)
        Dim DetalleGravadaNeta As Decimal
        ' ultimocosto is not declared in this method, so it is the form-level field that
        ' UltimoCosto also names, since VB ignores case. Changes made to it below therefore
        ' persist after the call.
        ultimocosto = CDec(TxtMoneda18.Text)
        Dim BaseGravadaIva As Decimal
        Dim CostoPromedio As Decimal = CDec(TxtMoneda30.Text)
        Dim Descuento As Decimal
        Dim PrecioVentaNeto As Decimal
        Dim TotalNeto As Decimal
        Dim Iva As Decimal

        Dim PrecioIva As Decimal = CDec(TxtMoneda19.Text)
        Dim PrecioNeto As Decimal = CDec(TxtMoneda20.Text)
        Dim PorIva As Decimal
        Dim CoefIva As Decimal
        Dim PorDescuento As Decimal = CDec(TxtDescuento.Text)
        Dim DescuentoUnitario As Decimal
        Dim DescuentoTotal As Decimal
        Dim PrecioDescuentoTotal As Decimal

        DescuentoUnitario = CDec(TxtMoneda21.Text)
        PrecioDescuentoTotal = CDec(TxtMoneda22.Text)

        ' PorIva starts as the TxtMoneda23 value only so the taxed branch below can move it into
        ' CoefIva; in that branch the rate itself comes from TxtMoneda22.
        PorIva = CDec(TxtMoneda23.Text)

        ' Picks the VAT divisor and rate. An exempt client (CLIENTEEXENTO equal to 1, looked up by
        ' the code in TxtCliente.Tag) forces both to 0. A zero taxed amount, or CALCIVA other than
        ' 1, takes TxtMoneda20 and TxtMoneda19. Otherwise it takes TxtMoneda23 and TxtMoneda22.
        If CALCIVA = 1 Then
            If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo, True) = 1 Then
                CoefIva = 0
                PorIva = 0
            Else
                If CDbl(TxtDetalleGravada.Text) = 0 Then
                    CoefIva = PrecioNeto
                    PorIva = PrecioIva
                Else
                    CoefIva = PorIva
                    PorIva = PrecioDescuentoTotal
                End If
            End If
        Else
            CoefIva = PrecioNeto
            PorIva = PrecioIva
        End If

        ' PorDescuento ends up as a percentage either way: it comes from TxtDescuento when
        ' CALCDESC is 1, else from TxtMoneda21. The TxtMoneda21 value is then treated as a percent
        ' in the unit discount below.
        If CDbl(CALCDESC) = 1 Then
            PorDescuento = PorDescuento
        Else
            PorDescuento = DescuentoUnitario
        End If

        'Acá vamos a calcular todo.
        'Lo que conocemos es: NumeroFac, Producto, PrecioBruto, Cantidad, Importe, Descuento, PorDescuento
        'Lo que tenemos que calcular es: Exenta, Iva, Neto(sacando el iva), PrecioVentaNeto(Neto Sin Descuento)
        'UltimoCosto
        'Ahora vamos a calcular antes de dimensionar
        Descuento = Cantidad * PrecioVentaBruto

        ' Descuento, set just above, holds the gross line amount (quantity times price), not a
        ' discount, and later becomes the gross exempt or taxed value. Example: 2 units at 110
        ' with 10 percent give a unit discount of 11, a total discount of 22, a net unit price of
        ' 99, a net total of 198 and a gross of 220.
        DescuentoUnitario = PrecioVentaBruto * PorDescuento / 100
        ' The unit discount passes through sentfuncion.Ajuste with DecimalesSet2 before it is
        ' reused, so the total discount and net price build on the adjusted value.
        DescuentoUnitario = sentfuncion.Ajuste(DescuentoUnitario, DecimalesSet2)

        DescuentoTotal = DescuentoUnitario * Cantidad

        PrecioVentaNeto = sentfuncion.Ajuste(PrecioVentaBruto - DescuentoUnitario, DecimalesSet2)
        ' preciobrutociva is a form-level field holding the discounted unit price with VAT still
        ' inside. It is stored in precioventabrutodec and, through the TxtMoneda below, in
        ' precioventanetoiva.
        preciobrutociva = sentfuncion.Ajuste(PrecioVentaBruto - DescuentoUnitario, DecimalesSet2)

        ' This TxtMoneda exists only to carry the value with canDecimales places; its Text is what
        ' goes into the row.
        Dim precioVentaNetoIva = New TxtMoneda.TxtMoneda
        precioVentaNetoIva.TxtMonedaDecimales = canDecimales
        precioVentaNetoIva.TextoSQL(preciobrutociva)

        ' TotalNeto multiplies the discounted unit price before any division by CoefIva, so it
        ' still includes VAT.
        TotalNeto = PrecioVentaNeto * Cantidad
        'Ahora vamos a sacar precio exento y precio gravado
        If CDbl(TxtDetalleGravada.Text) = 0 OrElse CoefIva = 0 Then
            ' A zero taxed amount or a zero coefficient makes the whole line exempt: the gross
            ' goes to exenta, the discounted total to ExentaNeta, and VAT is 0.
            DetalleExenta = Descuento
            DetalleExentaNeta = TotalNeto
            DetalleGravada = 0
            DetalleGravadaNeta = 0
            Iva = 0
        Else
            ' Reaching this branch means both the taxed amount and CoefIva are nonzero, so the
            ' divisions by CoefIva below always have a nonzero divisor.
            DetalleExenta = 0
            DetalleGravada = Descuento
            ' GravadaNeta keeps VAT inside: in the example it is 99 times 2, giving 198.
            DetalleGravadaNeta = sentfuncion.Ajuste((PrecioVentaBruto - DescuentoUnitario) * Cantidad, DecimalesSet2)
            'Vamos a verificar el tipoventa, si es 1, lo vamos a dividir por lista plus la consulta y si es contado...
            If CDbl(TxtTipoventa.Text) = 1 Then
                ' For TipoVenta 1 the unit price is taken out of VAT by dividing by CoefIva, for
                ' example 99 / 1.1 = 90. Price and costs are adjusted to 5 places only when that
                ' quotient is exactly 1 and the user passes the PRECIO DE VENTA menu check.
                PrecioVentaNeto = PrecioVentaNeto / CoefIva
                If PrecioVentaNeto = 1 Then
                    ModuloCodigo = "PRECIO DE VENTA"
                    If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) Then
                        PrecioVentaNeto = sentfuncion.Ajuste(PrecioVentaNeto, 5)
                        UltimoCosto = sentfuncion.Ajuste(UltimoCosto / CoefIva, 5)
                        CostoPromedio = sentfuncion.Ajuste(CostoPromedio / CoefIva, 5)
                    End If
                End If
            End If
            'Aquí se calcula el iva.
            Iva = TotalNeto - (TotalNeto / CoefIva)
            ' Iva, just above, is the VAT contained in the total: 198 - 198 / 1.1 = 18.
            ' BaseGravadaIva is the same total without VAT, 180, and stays 0 on the exempt path.
            BaseGravadaIva = ((PrecioVentaBruto - DescuentoUnitario) * Cantidad) / CoefIva
            BaseGravadaIva = sentfuncion.Ajuste(BaseGravadaIva, DecimalesSet2)
        End If

        ' A final pass adjusts the results to DecimalesSet2. Iva and the base were derived from
        ' unadjusted quotients, so they are adjusted only here.
        Descuento = sentfuncion.Ajuste(Descuento, DecimalesSet2)
        DescuentoUnitario = sentfuncion.Ajuste(DescuentoUnitario, DecimalesSet2)
        DescuentoTotal = sentfuncion.Ajuste(DescuentoTotal, DecimalesSet2)
        PrecioVentaNeto = sentfuncion.Ajuste(PrecioVentaNeto, DecimalesSet2)
        DetalleExenta = sentfuncion.Ajuste(DetalleExenta, DecimalesSet2)
        DetalleGravada = sentfuncion.Ajuste(DetalleGravada, DecimalesSet2)
        DetalleGravadaNeta = sentfuncion.Ajuste(DetalleGravadaNeta, DecimalesSet2)
        Iva = sentfuncion.Ajuste(Iva, DecimalesSet2)
        TotalNeto = sentfuncion.Ajuste(TotalNeto, DecimalesSet2)

        ' Costs go back into their boxes before the row is filled, because the row copies
        ' UltimoCosto and Costopromedio from TxtMoneda18 and TxtMoneda30, not from the locals.
        TxtMoneda18.Text = UltimoCosto
        TxtMoneda30.Text = CostoPromedio

        'Ahora vamos a crear un nuevo dataset
        'Antes hay que prender la bandera de nuevo producto o editar producto o eliminar producto"
        Dim TxtDetallegravadaNeta = New TxtMoneda.TxtMoneda
        TxtDetallegravadaNeta.TxtMonedaDecimales = canDecimales
        TxtDetallegravadaNeta.TextoSQL(DetalleGravadaNeta)

        Dim TxtDetalleExentaNeta = New TxtMoneda.TxtMoneda
        TxtDetalleExentaNeta.TxtMonedaDecimales = canDecimales
        TxtDetalleExentaNeta.TextoSQL(DetalleExentaNeta)

        'Deberíamos pasar de Dec a TxtMoneda para que corra bien el Grilla_Cargar_Ventas

        'Pag 8 línea 700
        TxtDetalleExenta.TextoSQL(DetalleExenta)
        ' After these calls TxtDetalleExenta and TxtDetalleGravada hold the computed gross
        ' amounts. The row's Exentabruta and GravadaBruta read this new text, so these calls must
        ' come before the row writes.
        TxtDetalleGravada.TextoSQL(DetalleGravada)
        ' EstadoDetalle 2 edits the row the user picked; Linea is 1-based, hence Linea - 1.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(Linea - 1).Item("precioventabrutodec") = preciobrutociva 'Este campo va a capturar el precio neto sin iva para que siempre sea Neto a secas. 
            detVentas.Rows(Linea - 1).Item("precioventanetoiva") = precioVentaNetoIva.Text
            detVentas.Rows(Linea - 1).Item("GravadaNeta") = TxtDetallegravadaNeta.Text
            detVentas.Rows(Linea - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(Linea - 1).Item("baseGravadaIva") = BaseGravadaIva
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(Linea - 1).Item("Descuento") = DescuentoTotal
            detVentas.Rows(Linea - 1).Item("precioventaneto") = PrecioVentaNeto
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(Linea - 1).Item("ExentaNeta") = TxtDetalleExentaNeta.Text
            detVentas.Rows(Linea - 1).Item("Iva") = Iva
            detVentas.Rows(Linea - 1).Item("PorIva") = PorIva
            detVentas.Rows(Linea - 1).Item("CoefIva") = CoefIva
            detVentas.Rows(Linea - 1).Item("PorDesc") = PorDescuento
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1).Item("Eliminado") = 0
            ' Commission, product code and currency are each fetched with a separate lookup in
            ' PRODUCTOS, by the barcode in TxtProducto and the company in EmpCodigo.
            detVentas.Rows(Linea - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1).Item("FACTURAR") = "NO"

            ' Remembers the edited index and clears Linea and EstadoDetalle, so the next call
            ' appends unless the edit state is set again.
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim contador As Integer
            Dim fila As DataRow

            ' The new row gets Lin = Count + 1 and is added before its columns are written.
            ' Rows(contador - 1) then addresses it, which holds while Add places it last.
            contador = detVentas.Rows.Count + 1 'La línea a crear
            fila = detVentas.NewRow()
            fila.Item("Lin") = contador
            detVentas.Rows.Add(fila)

            'Ahora escribimos en la nueva fila que ya existe

            detVentas.Rows(contador - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(contador - 1).Item("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(contador - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(contador - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(contador - 1).Item("precioventabrutodec") = preciobrutociva 'Este campo va a capturar el precio neto sin iva para que siempre sea Neto a secas.
            detVentas.Rows(contador - 1).Item("precioventanetoiva") = precioVentaNetoIva.Text
            detVentas.Rows(contador - 1).Item("GravadaNeta") = TxtDetallegravadaNeta.Text
            detVentas.Rows(contador - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(contador - 1).Item("baseGravadaIva") = BaseGravadaIva
            detVentas.Rows(contador - 1).Item("Descuento") = DescuentoTotal
            detVentas.Rows(contador - 1).Item("precioventaneto") = PrecioVentaNeto
            detVentas.Rows(contador - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(contador - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(contador - 1).Item("ExentaNeta") = TxtDetalleExentaNeta.Text
            detVentas.Rows(contador - 1).Item("Iva") = Iva
            detVentas.Rows(contador - 1).Item("PorIva") = PorIva
            detVentas.Rows(contador - 1).Item("CoefIva") = CoefIva
            detVentas.Rows(contador - 1).Item("PorDesc") = PorDescuento
            detVentas.Rows(contador - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(contador - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(contador - 1).Item("Eliminado") = 0
            detVentas.Rows(contador - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(contador - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(contador - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(contador - 1).Item("FACTURAR") = "NO"
            ' ultimaLinea is 0 after an append, versus the edited index after an update.
            ultimaLinea = 0

        End If

        ' MakeTotales2022 runs only after the row has been written or updated.
        MakeTotales2022()
    End Sub

    Private Sub MakeDataSetVistaSetbk()
        ' Reads the same boxes and picks CoefIva, PorIva and PorDescuento with the same code as
        ' MakeDataSet2022. It then rounds with Math.Round and builds the taxed figures from the
        ' VAT rate rather than from the taxed amount.
        Dim Cantidad As Decimal = CDec(TxtCantidad.Text)
        Dim PrecioVentaBruto As Decimal = CDec(TxtProductoPrecio.Text)
        Dim DetalleExenta As Decimal
        Dim DetalleGravada As Decimal = CDec(TxtDetalleGravada.Text)
        Dim DetalleGravadaNeta As Decimal
        ultimocosto = CDec(TxtMoneda18.Text)
        Dim BaseGravadaIva As Decimal
        Dim CostoPromedio As Decimal = CDec(TxtMoneda30.Text)
        Dim Iva As Decimal
        Dim Valor_DetalleExenta As Decimal
        Dim Valor_DetalleGravada As Decimal

        Dim PrecioIva As Decimal = CDec(TxtMoneda19.Text)
        Dim PrecioNeto As Decimal = CDec(TxtMoneda20.Text)
        Dim PorIva As Decimal
        Dim CoefIva As Decimal
        Dim PorDescuento As Decimal = CDec(TxtDescuento.Text)
        Dim DescuentoUnitario As Decimal
        Dim PrecioDescuentoTotal As Decimal

        DescuentoUnitario = CDec(TxtMoneda21.Text)
        PrecioDescuentoTotal = CDec(TxtMoneda22.Text)

        PorIva = CDec(TxtMoneda23.Text)

        If CALCIVA = 1 Then
            If sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, EmpCodigo, True) = 1 Then
                CoefIva = 0
                PorIva = 0
            Else
                If CDbl(TxtDetalleGravada.Text) = 0 Then
                    CoefIva = PrecioNeto
                    PorIva = PrecioIva
                Else
                    CoefIva = PorIva
                    PorIva = PrecioDescuentoTotal
                End If
            End If
        Else
            CoefIva = PrecioNeto
            PorIva = PrecioIva
        End If
        If CDbl(CALCDESC) = 1 Then
            PorDescuento = PorDescuento
        Else
            PorDescuento = DescuentoUnitario
        End If

        'Acá vamos a calcular todo.
        'Lo que conocemos es: NumeroFac, Producto, PrecioBruto, Cantidad, Importe, Descuento, PorDescuento
        'Lo que tenemos que calcular es: Exenta, Iva, Neto(sacando el iva), PrecioVentaNeto(Neto Sin Descuento)
        'UltimoCosto
        'Ahora vamos a calcular antes de dimensionar
        Dim Valor_CantidadVendida As Decimal
        Dim ValorDescuento1, Valor_DescuentoTotal1, Valor_PrecioNeto As Decimal
        Dim PrecioNetoIva As Decimal
        Dim PrecioUnitario, PrecioDescuentoTotal1 As Decimal
        Dim ValorTotalIva1, ValorIva_DescuentoTotal1, ValorDescuentoTotalSinIva1 As Decimal
        Dim CoefVar7, CoefVar8, CoefVar9, CoefVar10 As Decimal

        PrecioUnitario = PrecioVentaBruto
        Valor_CantidadVendida = Cantidad
        ' ValorTotalIva1 is just CoefIva under another name; the rate cases divide by it.
        ValorTotalIva1 = CoefIva

        ' Despite its name, PrecioNetoIva is the unit discount, and ValorDescuento1 is the gross
        ' line amount. Example with price 110, 10 percent, 2 units and 2 decimals: PrecioNetoIva
        ' 11, ValorDescuento1 220, Valor_DescuentoTotal1 198, preciobrutociva 99,
        ' PrecioDescuentoTotal1 22.
        PrecioNetoIva = System.Math.Round((PrecioVentaBruto * PorDescuento / 100), DecimalesSet2, MidpointRounding.AwayFromZero)
        ValorDescuento1 = System.Math.Round(PrecioVentaBruto * Valor_CantidadVendida, DecimalesSet2, MidpointRounding.AwayFromZero)
        Valor_DescuentoTotal1 = System.Math.Round(((PrecioUnitario - PrecioNetoIva) - ValorDescuentoTotalSinIva1) * Valor_CantidadVendida, DecimalesSet2, MidpointRounding.AwayFromZero)
        preciobrutociva = System.Math.Round(PrecioUnitario - PrecioNetoIva, DecimalesSet2, MidpointRounding.AwayFromZero)
        PrecioDescuentoTotal1 = System.Math.Round((PrecioNetoIva * Valor_CantidadVendida), DecimalesSet2, MidpointRounding.AwayFromZero)

        ' The case is chosen by the rate value itself, so it must be exactly 0, 5 or 10. Any other
        ' value matches no case and leaves Valor_PrecioNeto and all four CoefVar terms at 0.
        Select Case PorIva
            Case 0
                'IVA EXENTO Y GRAVADO 10
                Valor_PrecioNeto = System.Math.Round((PrecioUnitario - PrecioNetoIva), DecimalesSet2, MidpointRounding.AwayFromZero)
                ValorIva_DescuentoTotal1 = Valor_DescuentoTotal1

            Case 5
                'IVA EXENTO Y GRAVADO 5
                Valor_PrecioNeto = System.Math.Round(((PrecioUnitario - PrecioNetoIva) / CoefIva), DecimalesSet2, MidpointRounding.AwayFromZero)
                ' Rate 5 rounds the base (CoefVar7) and its VAT (CoefVar8) to DecimalesSet2.
                ' CoefVar7 uses the default midpoint rule and CoefVar8 uses AwayFromZero. With 198
                ' and CoefIva 1.05, the base is 188.57 and the VAT is 9.43.
                CoefVar7 = System.Math.Round((Valor_DescuentoTotal1 / ValorTotalIva1), DecimalesSet2)

                CoefVar8 = System.Math.Round((((Valor_DescuentoTotal1 / ValorTotalIva1) * PorIva) / 100), DecimalesSet2, MidpointRounding.AwayFromZero)

            Case 10
                'IVA GRAVADO 10
                Valor_PrecioNeto = System.Math.Round(((PrecioUnitario - PrecioNetoIva) / CoefIva), DecimalesSet2, MidpointRounding.AwayFromZero)
                ' Rate 10 keeps the base (CoefVar9) and VAT (CoefVar10) unrounded. With 198 and
                ' CoefIva 1.1 they are 180 and 18, and Valor_PrecioNeto is 99 / 1.1 = 90.
                CoefVar9 = ((((PrecioUnitario - PrecioNetoIva) - ValorDescuentoTotalSinIva1) * Valor_CantidadVendida) / ValorTotalIva1)
                CoefVar10 = ((Valor_DescuentoTotal1 / ValorTotalIva1) * PorIva) / 100
        End Select

        ' Only the pair for the matched rate is nonzero, so summing all four CoefVar terms gives
        ' base plus VAT for whichever rate applied.
        If PorIva <> 0 Then
            If CDbl(TxtTipoventa.Text) = 1 Then
                ' As in MakeDataSet2022, costs are divided by CoefIva only when the net unit price
                ' is exactly 1 and the menu check passes.
                If Valor_PrecioNeto = 1 Then
                    ModuloCodigo = "PRECIO DE VENTA"
                    If sentfuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) Then
                        UltimoCosto = sentfuncion.Ajuste(UltimoCosto / CoefIva, 5)
                        CostoPromedio = sentfuncion.Ajuste(CostoPromedio / CoefIva, 5)
                    End If
                End If
            End If

            ' GravadaBruta gets the gross amount, 220. GravadaNeta is base plus VAT (198 in the
            ' example), and baseGravadaIva is the base alone (180).
            Valor_DetalleGravada = ValorDescuento1
            DetalleGravadaNeta = CoefVar7 + CoefVar9 + CoefVar8 + CoefVar10
            BaseGravadaIva = CoefVar7 + CoefVar9

        Else
            ' On the exempt rate, Exentabruta is net plus discount, giving back the gross 220, and
            ' ExentaNeta gets the net 198. Iva below stays 0 because CoefVar8 and CoefVar10 are
            ' set only in the taxed cases.
            Valor_DetalleExenta = ValorIva_DescuentoTotal1 + PrecioDescuentoTotal1
            DetalleExenta = ValorIva_DescuentoTotal1
        End If
        Iva = CoefVar8 + CoefVar10
        '*************************************** TERMINA ASIGNAR VALORES ***************************************


        Dim PrecioVentaNetoIva = New TxtMoneda.TxtMoneda
        PrecioVentaNetoIva.TxtMonedaDecimales = canDecimales
        ' preciobrutociva is rounded again, this time to canDecimales, before it is formatted and
        ' stored in the row.
        preciobrutociva = Math.Round(preciobrutociva, canDecimales, MidpointRounding.AwayFromZero)
        PrecioVentaNetoIva.TextoSQL(preciobrutociva)

        TxtMoneda18.Text = UltimoCosto
        TxtMoneda30.Text = CostoPromedio

        'Ahora vamos a crear un nuevo dataset
        'Antes hay que prender la bandera de nuevo producto o editar producto o eliminar producto"
        Dim TxtDetallegravadaNeta = New TxtMoneda.TxtMoneda
        TxtDetallegravadaNeta.TxtMonedaDecimales = canDecimales
        ' GravadaNeta is rounded to canDecimales, while baseGravadaIva and Iva go into the row as
        ' computed above.
        DetalleGravadaNeta = Math.Round(DetalleGravadaNeta, canDecimales, MidpointRounding.AwayFromZero)
        TxtDetallegravadaNeta.TextoSQL(DetalleGravadaNeta)

        Dim TxtDetalleExentaNeta = New TxtMoneda.TxtMoneda
        TxtDetalleExentaNeta.TxtMonedaDecimales = canDecimales
        DetalleExenta = Math.Round(DetalleExenta, canDecimales, MidpointRounding.AwayFromZero)
        ' ExentaNeta is built from DetalleExenta here, while Exentabruta takes Valor_DetalleExenta
        ' through the form box below.
        TxtDetalleExentaNeta.TextoSQL(DetalleExenta)

        'Deberíamos pasar de Dec a TxtMoneda para que corra bien el Grilla_Cargar_Ventas

        'Pag 8 línea 700
        TxtDetalleExenta.TextoSQL(Valor_DetalleExenta)
        TxtDetalleGravada.TextoSQL(Valor_DetalleGravada)
        ' Same update-or-append as MakeDataSet2022, with three differences: Descuento stores the
        ' total discount PrecioDescuentoTotal1, precioventaneto stores Valor_PrecioNeto, and
        ' Observacion stores the trimmed note.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(Linea - 1).Item("precioventabrutodec") = preciobrutociva 'Este campo va a capturar el precio neto sin iva para que siempre sea Neto a secas. 
            detVentas.Rows(Linea - 1).Item("precioventanetoiva") = PrecioVentaNetoIva.Text
            detVentas.Rows(Linea - 1).Item("GravadaNeta") = TxtDetallegravadaNeta.Text
            detVentas.Rows(Linea - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(Linea - 1).Item("baseGravadaIva") = BaseGravadaIva
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(Linea - 1).Item("Descuento") = PrecioDescuentoTotal1
            detVentas.Rows(Linea - 1).Item("precioventaneto") = Valor_PrecioNeto
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(Linea - 1).Item("ExentaNeta") = TxtDetalleExentaNeta.Text
            detVentas.Rows(Linea - 1).Item("Iva") = Iva
            detVentas.Rows(Linea - 1).Item("PorIva") = PorIva
            detVentas.Rows(Linea - 1).Item("CoefIva") = CoefIva
            detVentas.Rows(Linea - 1).Item("PorDesc") = PorDescuento
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Linea - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(Linea - 1).Item("FACTURAR") = "NO"
            detVentas.Rows(Linea - 1).Item("Observacion") = TxtObservacion.Text.Trim

            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim contador As Integer
            Dim fila As DataRow

            ' As in MakeDataSet2022, indexing the appended row relies on Add placing it last.
            contador = detVentas.Rows.Count + 1 'La línea a crear
            fila = detVentas.NewRow()
            fila.Item("Lin") = contador
            detVentas.Rows.Add(fila)

            'Ahora escribimos en la nueva fila que ya existe
            detVentas.Rows(contador - 1).Item("Codigo") = TxtProducto.Text
            detVentas.Rows(contador - 1).Item("Descripcion") = TxtProductoDescripcion.Text
            detVentas.Rows(contador - 1).Item("Cantidad") = TxtCantidad.Text
            detVentas.Rows(contador - 1).Item("precioventabruto") = TxtProductoPrecio.Text
            detVentas.Rows(contador - 1).Item("precioventabrutodec") = preciobrutociva 'Este campo va a capturar el precio neto sin iva para que siempre sea Neto a secas.
            detVentas.Rows(contador - 1).Item("precioventanetoiva") = PrecioVentaNetoIva.Text
            detVentas.Rows(contador - 1).Item("GravadaNeta") = TxtDetallegravadaNeta.Text
            detVentas.Rows(contador - 1).Item("GravadaBruta") = TxtDetalleGravada.Text
            detVentas.Rows(contador - 1).Item("baseGravadaIva") = BaseGravadaIva
            detVentas.Rows(contador - 1).Item("Descuento") = PrecioDescuentoTotal1
            detVentas.Rows(contador - 1).Item("precioventaneto") = Valor_PrecioNeto
            detVentas.Rows(contador - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(contador - 1).Item("Exentabruta") = TxtDetalleExenta.Text
            detVentas.Rows(contador - 1).Item("ExentaNeta") = TxtDetalleExentaNeta.Text
            detVentas.Rows(contador - 1).Item("Iva") = Iva
            detVentas.Rows(contador - 1).Item("PorIva") = PorIva
            detVentas.Rows(contador - 1).Item("CoefIva") = CoefIva
            detVentas.Rows(contador - 1).Item("PorDesc") = PorDescuento
            detVentas.Rows(contador - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(contador - 1).Item("Costopromedio") = TxtMoneda30.Text
            detVentas.Rows(contador - 1).Item("Eliminado") = 0
            detVentas.Rows(contador - 1).Item("Porcencomi") = sentfuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(contador - 1).Item("CodProducto") = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(contador - 1).Item("CodMoneda") = sentfuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TxtProducto.Text, EmpCodigo, True)
            detVentas.Rows(contador - 1).Item("FACTURAR") = "NO"
            detVentas.Rows(contador - 1).Item("Observacion") = TxtObservacion.Text.Trim
            ultimaLinea = 0

        End If

        ' Totals are recomputed only after this row is in place.
        MakeTotales2022()
    End Sub

End Class
End Namespace
