' Builds or updates one line of the devolucionNeta detail table from the values typed on the form.
' Each method reads the item's quantity, price, discount and tax boxes, picks the rates from the
' CALCIVA and CALCDESC flags and the client's exempt setting, and works out the discount, net
' price, exempt or taxed amount and IVA. MakeDataSet_Anticipo also takes off the advance share set
' on the sale this return is linked to. Both then either overwrite the row picked by Linea when
' EstadoDetalle is 2, or append a new row. Finally each calls its own totals routine.
Imports System.Windows.Forms

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Follows the same steps as MakeDataSet, and also computes AnticipoPorPrecioItem and
    ''' MontoAnticipo. It deducts MontoAnticipo from whichever amount the line carries and stores
    ''' both values in the row.
    ''' </summary>
    Private Sub MakeDataSet_Anticipo()
        Dim CantidadVenta = CDec(TxtMoneda3.Text)
        Dim PrecioVentaBruto = CDec(TxtMoneda4.Text)
        Dim GravadaBruta As Decimal
        Dim PrecioNetoII As Decimal = CDec(TxtMoneda4.Text)
        Dim Iva As Decimal
        ' The undiscounted price is kept in preciobrutosiva before TxtMoneda4 is overwritten
        ' further down. The row's precioventabruto column still gets the price as typed.
        preciobrutosiva = CDec(TxtMoneda4.Text)
        Dim Gravada As Decimal = CDec(TxtMoneda6.Text)
        Dim Exenta As Decimal = CDec(TxtMoneda5.Text)
        Dim PrecioNeto As Decimal = Nothing
        Dim UltimoCosto As Decimal = CDec(TxtMoneda18.Text)
        Dim Costopromedio As Decimal = CDec(TxtMoneda14.Text)


        Dim Descuento As Decimal
        Dim PorIva As Decimal
        Dim CantidadCompras As Decimal
        Dim Porcenotro1 As Decimal = CDec(TxtMoneda19.Text)
        Dim Porcenotro2 As Decimal = CDec(TxtMoneda20.Text)
        Dim PorcenIva As Decimal


        Dim PorcentajeDescuento1 As Decimal = CDec(TxtMoneda17.Text)
        Dim PorcentajeDescuento2 As Decimal = CDec(TxtMoneda21.Text)
        Dim Porcenotro3 As Decimal = CDec(TxtMoneda22.Text)
        Dim Porcenotro4 As Decimal = CDec(TxtMoneda23.Text)
        Dim PorcentajeDescuento As Decimal
        Dim PreciovtaNetoDesc As Decimal
        Dim AnticipoPorPrecioItem As Decimal
        AnticipoPorPrecioItem = Nothing

        ' Rate choice. With CALCIVA = 1, an exempt client gets both rates at zero. Otherwise the
        ' line's own kind picks the pair: exempt (Gravada box zero) uses TxtMoneda20/19, taxed
        ' uses TxtMoneda23/22. With CALCIVA off, the 20/19 pair is always used.
        If CALCIVA = 1 Then
            ' Validar_Tabla is compared with 1 to treat the client held in TextBox2.Tag as exempt.
            ' Any other result falls through to the line-based choice.
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = 1 Then
                PorIva = Nothing
                PorcenIva = Nothing
            Else

                ' A zero in the Gravada box marks the line as exempt. The same test picks the
                ' exempt or taxed branch of the amounts below.
                If TxtMoneda6.Text = 0 Then
                    PorIva = Porcenotro2
                    PorcenIva = Porcenotro1
                Else
                    PorIva = Porcenotro4
                    PorcenIva = Porcenotro3
                End If
            End If
        Else
            PorIva = Porcenotro2
            PorcenIva = Porcenotro1
        End If

        ' A Decimal compared with Nothing is a test for zero. With CALCDESC = 1, a zero
        ' TxtMoneda17 falls back to TxtMoneda21, so the second percentage only applies when the
        ' first is 0.
        If CALCDESC = 1 Then
            PorcentajeDescuento = PorcentajeDescuento1
            If PorcentajeDescuento = Nothing Then
                PorcentajeDescuento = PorcentajeDescuento2
            End If
        Else
            PorcentajeDescuento = PorcentajeDescuento2
        End If
        ' Per-unit discount rounded to candecimales. Example: price 1000 with 10% and 0 decimals
        ' gives 100.
        Descuento = Math.Round(((PrecioVentaBruto * PorcentajeDescuento) / 100), candecimales)
        ' Line-level discount for the row's Descuento column: the per-unit discount passed through
        ' Ajuste, times the quantity, then rounded. Example: quantity 2 gives 2 × 100 = 200.
        PreciovtaNetoDesc = Math.Round(CantidadVenta * (sentFuncion.Ajuste((PrecioVentaBruto * PorcentajeDescuento) / 100, candecimales)), candecimales)

        ' Example: 1000 - 100 = 900, then passed through Ajuste at candecimales.
        precionetociva = PrecioVentaBruto - Descuento
        precionetociva = sentFuncion.Ajuste(precionetociva, candecimales)
        ' From here TxtMoneda4 holds the discounted price. Any later read of this box, including a
        ' second run on the same form state, sees 900 and not 1000.
        TxtMoneda4.Text = precionetociva
        If TxtMoneda6.Text = 0 Then
            ' On an exempt line Exenta is quantity × the undiscounted price, and Iva stays zero.
            ' PrecioNeto still gets the discounted price for the row.
            Exenta = CantidadVenta * (PrecioVentaBruto) 'cambios aqui
            Gravada = Nothing
            Iva = Nothing
            If PrecioNeto = Nothing Then
                PrecioNeto = PrecioVentaBruto - Descuento
            End If
        Else
            Exenta = Nothing
            ' Taxed line: Gravada is quantity × discounted price through Ajuste, e.g. 2 × 900 =
            ' 1800. GravadaBruta keeps the undiscounted 2 × 1000 = 2000.
            Gravada = sentFuncion.Ajuste(CantidadVenta * (PrecioVentaBruto - Descuento), candecimales)
            GravadaBruta = CantidadVenta * (PrecioVentaBruto) 'cambios aqui
            If PrecioNeto = Nothing Then
                PrecioNeto = PrecioVentaBruto - Descuento
            End If
            ' When PorIva is zero, as for an exempt client, the division and the IVA are skipped.
            ' PrecioNeto stays at the discounted price and Iva stays 0.
            If Not Val(PorIva) = "0" Then
                ' PorIva works as a divisor that takes the tax out of the price. Example: 900 /
                ' 1.1 rounds to 818 with 0 decimals.
                PrecioNeto = Math.Round(PrecioNeto / PorIva, candecimales)
            End If
            If Not Val(PorIva) = "0" Then
                ' IVA is computed on the tax-free unit price times the quantity. Example: 2 × 818
                ' × 10 / 100 = 163.6, rounded to 164.
                Iva = CantidadVenta * (PrecioNeto) * (PorcenIva) / 100
                Iva = Math.Round(Iva, candecimales)
            End If
        End If
        ' detDevolucion is added to myDataSet only the first time, so repeated calls never
        ' register it twice.
        If myDataSet.Tables.Contains("detDevolucion") = False Then
            myDataSet.Tables.Add(detDevolucion)
        End If
        ' The advance is based on the discounted unit price, rounded half away from zero rather
        ' than by Math.Round's default midpoint rule.
        Dim XdAntic As Decimal = precionetociva
        AnticipoPorPrecioItem = Math.Round(XdAntic, candecimales, MidpointRounding.AwayFromZero)
        Dim codVentaDevolucion As Long = CLng(TextBox7.Tag)
        ' The advance percentage is read from the VENTAS row of the sale linked to the return in
        ' TextBox7.Tag. The invariant-culture ToString keeps the id free of group separators. The
        ' result has periods turned into commas before CDec parses it with the current culture.
        Dim porcentajeanticipo As Decimal = CDec(sentFuncion.Descripcion_Tabla("PORCENTAJEANTICIPO", "VENTAS", "CODVENTA = (SELECT CODVENTA_ASOC FROM VENTAS WHERE CODVENTA = " & codVentaDevolucion.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")------", 1, EmpCodigo).Replace(".", ","))
        ' The percentage becomes a fraction: 30 becomes 0.3.
        Dim ConvtPporcentajeanticipo As Decimal = (porcentajeanticipo) / 100

        ' Per-unit advance. Example: 900 × 0.3 = 270.
        AnticipoPorPrecioItem = ((AnticipoPorPrecioItem) * (ConvtPporcentajeanticipo))
        AnticipoPorPrecioItem = Math.Round(AnticipoPorPrecioItem, candecimales, MidpointRounding.AwayFromZero)

        ' Advance for the whole line: quantity 2 × 270 = 540. On the taxed example, Gravada then
        ' drops from 1800 to 1260.
        Dim MontoAnticipo As Decimal = Math.Round(((CantidadVenta) * (AnticipoPorPrecioItem)), candecimales, MidpointRounding.AwayFromZero)


        ' The advance share is deducted from Gravada, or from Exenta on an exempt-only line. Iva above
        ' was already worked out from the full discounted price and is not reduced.
        If Gravada = Nothing Then
            Exenta = (Exenta) - (MontoAnticipo)
        Else
            Gravada = (Gravada) - (MontoAnticipo)
        End If

        ' The rows below read Exenta, Gravada, UltimoCosto and Costopromedio back from these
        ' boxes. They therefore store what TextoSQL leaves in the boxes, not the local variables.
        TxtMoneda18.TextoSQL(UltimoCosto)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        TxtMoneda14.TextoSQL(Costopromedio)

        ' EstadoDetalle 2 means an existing line is being edited. Linea is 1-based, so row Linea -
        ' 1 is overwritten in place.
        If EstadoDetalle = 2 Then
            detDevolucion.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Linea - 1).Item("precioventabruto") = preciobrutosiva
            detDevolucion.Rows(Linea - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1).Item("precioventaneto") = PrecioNeto 'cambios aqui
            detDevolucion.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1).Item("GravadaBruta") = GravadaBruta
            detDevolucion.Rows(Linea - 1).Item("Iva") = Iva
            detDevolucion.Rows(Linea - 1).Item("PorIva") = PorcenIva
            detDevolucion.Rows(Linea - 1).Item("PorDesc") = PorcentajeDescuento
            detDevolucion.Rows(Linea - 1).Item("Descuento") = PreciovtaNetoDesc
            detDevolucion.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1).Item("Eliminado") = 0
            ' Three separate product lookups by the barcode in TextBox9, one for each of the
            ' commission, product and currency columns.
            detDevolucion.Rows(Linea - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1).Item("AnticipoPorPrecioItem") = AnticipoPorPrecioItem
            detDevolucion.Rows(Linea - 1).Item("MONTOANTICIPO") = MontoAnticipo
            ' Clearing Linea and EstadoDetalle after an edit makes the next call append instead of
            ' overwriting the same row again.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Registronuevo As DataRow
            ' Lin is numbered as count + 1. The new row is then addressed as index count, which
            ' assumes Rows.Add places it last.
            Dim nordnroitem As Integer = detDevolucion.Rows.Count + 1
            Registronuevo = detDevolucion.NewRow
            Registronuevo("Lin") = nordnroitem
            detDevolucion.Rows.Add(Registronuevo)
            detDevolucion.Rows(nordnroitem - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(nordnroitem - 1).Item("precioventabruto") = preciobrutosiva
            detDevolucion.Rows(nordnroitem - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            detDevolucion.Rows(nordnroitem - 1).Item("precioventaneto") = PrecioNeto 'cambios aqui
            detDevolucion.Rows(nordnroitem - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(nordnroitem - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(nordnroitem - 1).Item("GravadaBruta") = GravadaBruta
            detDevolucion.Rows(nordnroitem - 1).Item("Iva") = Iva
            detDevolucion.Rows(nordnroitem - 1).Item("PorIva") = PorcenIva
            detDevolucion.Rows(nordnroitem - 1).Item("PorDesc") = PorcentajeDescuento
            detDevolucion.Rows(nordnroitem - 1).Item("Descuento") = PreciovtaNetoDesc
            detDevolucion.Rows(nordnroitem - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Eliminado") = 0
            detDevolucion.Rows(nordnroitem - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(nordnroitem - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(nordnroitem - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(nordnroitem - 1).Item("AnticipoPorPrecioItem") = AnticipoPorPrecioItem
            detDevolucion.Rows(nordnroitem - 1).Item("MONTOANTICIPO") = MontoAnticipo
        End If
        ' Runs only after the row is written, so the totals routine sees the new or edited line.
        Call MakeTotales_Anticipo()
    End Sub

    ''' <summary>
    ''' Same calculation and row handling as MakeDataSet_Anticipo, but with no advance lookup or
    ''' deduction. Exenta and Gravada keep their full values, and the row gets no advance columns.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim CantidadVenta As Decimal = CDec(TxtMoneda3.Text)
        Dim PrecioVentaBruto As Decimal = CDec(TxtMoneda4.Text)
        Dim GravadaBruta As Decimal
        Dim PrecioNetoII As Decimal = CDec(TxtMoneda4.Text)
        Dim Iva As Decimal
        preciobrutosiva = CDec(TxtMoneda4.Text)
        Dim Gravada As Decimal = CDec(TxtMoneda6.Text)
        Dim Exenta As Decimal = CDec(TxtMoneda5.Text)
        Dim PrecioNeto As Decimal = Nothing
        Dim UltimoCosto As Decimal = CDec(TxtMoneda18.Text)
        Dim Costopromedio As Decimal = CDec(TxtMoneda14.Text)


        Dim Descuento As Decimal
        Dim PorIva As Decimal
        Dim CantidadCompras As Decimal
        Dim Porcenotro1 As Decimal = CDec(TxtMoneda19.Text)
        Dim Porcenotro2 As Decimal = CDec(TxtMoneda20.Text)
        Dim PorcenIva As Decimal


        Dim PorcentajeDescuento1 As Decimal = CDec(TxtMoneda17.Text)
        Dim PorcentajeDescuento2 As Decimal = CDec(TxtMoneda21.Text)
        Dim Porcenotro3 As Decimal = CDec(TxtMoneda22.Text)
        Dim Porcenotro4 As Decimal = CDec(TxtMoneda23.Text)
        Dim PorcentajeDescuento As Decimal
        Dim PreciovtaNetoDesc As Decimal

        ' Same rate selection as the advance variant: exempt client gives zero rates, and
        ' otherwise the Gravada box picks the exempt or taxed pair.
        If CALCIVA = 1 Then
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = 1 Then
                PorIva = Nothing
                PorcenIva = Nothing
            Else
                If TxtMoneda6.Text = 0 Then
                    PorIva = Porcenotro2
                    PorcenIva = Porcenotro1
                Else
                    PorIva = Porcenotro4
                    PorcenIva = Porcenotro3
                End If
            End If
        Else
            PorIva = Porcenotro2
            PorcenIva = Porcenotro1
        End If
        If CALCDESC = 1 Then
            PorcentajeDescuento = PorcentajeDescuento1
            If PorcentajeDescuento = Nothing Then
                PorcentajeDescuento = PorcentajeDescuento2
            End If
        Else
            PorcentajeDescuento = PorcentajeDescuento2
        End If
        ' Example: price 1000 at 10% gives a discount of 100 and a net of 900. That 900 is then
        ' written back into TxtMoneda4.
        Descuento = Math.Round(((PrecioVentaBruto * PorcentajeDescuento) / 100), candecimales)
        PreciovtaNetoDesc = Math.Round(CantidadVenta * (sentFuncion.Ajuste((PrecioVentaBruto * PorcentajeDescuento) / 100, candecimales)), candecimales)
        precionetociva = PrecioVentaBruto - Descuento
        precionetociva = sentFuncion.Ajuste(precionetociva, candecimales)
        TxtMoneda4.Text = precionetociva
        If TxtMoneda6.Text = 0 Then
            Exenta = CantidadVenta * (PrecioVentaBruto) 'cambios aqui
            Gravada = Nothing
            Iva = Nothing
            If PrecioNeto = Nothing Then
                PrecioNeto = PrecioVentaBruto - Descuento
            End If
        Else
            Exenta = Nothing
            Gravada = sentFuncion.Ajuste(CantidadVenta * (PrecioVentaBruto - Descuento), candecimales)
            GravadaBruta = CantidadVenta * (PrecioVentaBruto) 'cambios aqui
            If PrecioNeto = Nothing Then
                PrecioNeto = PrecioVentaBruto - Descuento
            End If
            ' With PorIva 1.1 and PorcenIva 10, the net price 900 becomes 818 and the IVA on 2
            ' units becomes 164. With PorIva zero, both steps are skipped.
            If Not Val(PorIva) = "0" Then
                PrecioNeto = Math.Round(PrecioNeto / PorIva, candecimales)
            End If
            If Not Val(PorIva) = "0" Then
                Iva = CantidadVenta * (PrecioNeto) * (PorcenIva) / 100
                Iva = Math.Round(Iva, candecimales)
            End If
        End If
        ' The table joins myDataSet once, on the first call of either method.
        If myDataSet.Tables.Contains("detDevolucion") = False Then
            myDataSet.Tables.Add(detDevolucion)
        End If

        ' The Exenta and Gravada columns below come from these boxes after TextoSQL, so here they
        ' carry the undeducted amounts.
        TxtMoneda18.TextoSQL(UltimoCosto)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        TxtMoneda14.TextoSQL(Costopromedio)

        ' Edit mode overwrites row Linea - 1 with the same columns as a new row, minus the advance
        ' columns.
        If EstadoDetalle = 2 Then
            detDevolucion.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Linea - 1).Item("precioventabruto") = preciobrutosiva
            detDevolucion.Rows(Linea - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1).Item("precioventaneto") = PrecioNeto 'cambios aqui
            detDevolucion.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1).Item("GravadaBruta") = GravadaBruta
            detDevolucion.Rows(Linea - 1).Item("Iva") = Iva
            detDevolucion.Rows(Linea - 1).Item("PorIva") = PorcenIva
            detDevolucion.Rows(Linea - 1).Item("PorDesc") = PorcentajeDescuento
            detDevolucion.Rows(Linea - 1).Item("Descuento") = PreciovtaNetoDesc
            detDevolucion.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1).Item("Eliminado") = 0
            detDevolucion.Rows(Linea - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            ' Resetting both values returns the form to append mode for the next line.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Registronuevo As DataRow
            ' The new row's Lin is one past the current count, and its fields are then filled by
            ' that position.
            Dim nordnroitem As Integer = detDevolucion.Rows.Count + 1
            Registronuevo = detDevolucion.NewRow
            Registronuevo("Lin") = nordnroitem
            detDevolucion.Rows.Add(Registronuevo)
            detDevolucion.Rows(nordnroitem - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(nordnroitem - 1).Item("precioventabruto") = preciobrutosiva
            detDevolucion.Rows(nordnroitem - 1).Item("precioventanetoiva") = TxtMoneda4.Text
            detDevolucion.Rows(nordnroitem - 1).Item("precioventaneto") = PrecioNeto 'cambios aqui
            detDevolucion.Rows(nordnroitem - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(nordnroitem - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(nordnroitem - 1).Item("GravadaBruta") = GravadaBruta
            detDevolucion.Rows(nordnroitem - 1).Item("Iva") = Iva
            detDevolucion.Rows(nordnroitem - 1).Item("PorIva") = PorcenIva
            detDevolucion.Rows(nordnroitem - 1).Item("PorDesc") = PorcentajeDescuento
            detDevolucion.Rows(nordnroitem - 1).Item("Descuento") = PreciovtaNetoDesc
            detDevolucion.Rows(nordnroitem - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(nordnroitem - 1).Item("Eliminado") = 0
            detDevolucion.Rows(nordnroitem - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(nordnroitem - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(nordnroitem - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If
        ' Runs after the row is in place so that MakeTotales sees it.
        Call MakeTotales()
    End Sub
End Class
End Namespace
