' Turns the product, quantity, price, discount and tax values typed into the retail sale form into
' one line of the detVentas table. It either overwrites the line chosen for editing or appends a
' new one. Amounts are worked out first from the text boxes and the form-level flags
' ClienteExento, CALCIVA and CALCDESC. Currency-converted costs come next, and then container and
' gift-card text from the filtered views of dtEnvase and dtTDJRegalo is joined into the
' description. EstadoDetalle and Linea, shared with the rest of the form, pick edit or append, and
' MakeTotales runs after every line written.
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When sedeco is nonzero, it replaces the percentage discount with a fixed amount spread over
    ''' the quantity in TxtMoneda3, and it is stored in the SEDECO column of appended lines only.
    ''' CDec throws on blank or non-numeric text, so the boxes read here must hold numbers before
    ''' the call.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal sedeco As Decimal = 0)
        ''nuevo
        Dim canuni As Decimal = CDec(TxtMoneda35.Text)
        Dim cantidadconenvase As Decimal = TxtMoneda35.Tag
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim cantidadconenvasesincero As Decimal = CDec(TxtMoneda33.Text)
        ' With a unit count in TxtMoneda35, the amounts use units times the package size held in
        ' its Tag, e.g. 3 units of 12 give 36. The Cantidad column still stores TxtMoneda3.Text
        ' unchanged.
        If canuni > 0 Then
            cantidad = canuni * cantidadconenvase
        End If
        ''fin nuevo
        Dim Porcentaje As Decimal
        Dim PorcenDescuento As Decimal
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim PrecioVenta As Decimal
        Dim IvaVenta As Decimal
        Dim DescuentoTotal As Decimal
        Dim DescuentoUnitario As Decimal
        Dim PrecioCosto As Decimal
        Dim DivisorIva As Decimal
        Dim PorIva As Decimal
        Dim PorIvaCosto As Decimal
        Dim preciocosto_iva_incluido As Decimal
        Dim precioventaneto As Decimal
        PrecioVenta = CDec(TxtMoneda4.Text)
        PrecioCosto = CDec(TxtMoneda19.Text)
        PorIvaCosto = CDec(TxtMoneda22.Text)
        DivisorIva = CDec(TxtMoneda20.Text)
        PorIva = CDec(TxtMoneda23.Text)
        Dim PrecioCostoMonAlter As Decimal = CDec(TxtMoneda17.Text)
        Dim PrecioVentaMonAlter As Decimal = CDec(TxtMoneda21.Text)

        ' TxtMoneda6 still holds its previous content here and at the Exenta test below, because
        ' it is overwritten only further down. preciocosto_iva_incluido ends up as the divisor
        ' applied to the unit price, and precioventaneto as the tax percent stored in PorIva. An
        ' exempt client gets 0 for both, so its tax is 0.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    preciocosto_iva_incluido = DivisorIva
                    precioventaneto = PrecioCosto
                Else
                    preciocosto_iva_incluido = PorIva
                    precioventaneto = PorIvaCosto
                End If
            Else
                preciocosto_iva_incluido = DivisorIva
                precioventaneto = PrecioCosto
            End If
        Else
            preciocosto_iva_incluido = 0
            precioventaneto = 0
        End If

        If CALCDESC = 1 Then
            PorcenDescuento = PrecioCostoMonAlter
        Else
            PorcenDescuento = PrecioVentaMonAlter
        End If

        ' Porcentaje is the per-unit discount amount: a price of 1000 at 10 percent gives 100, and
        ' 36 units give a DescuentoTotal of 3600.
        Porcentaje = (PrecioVenta * PorcenDescuento) / 100

        DescuentoTotal = ((cantidad * PrecioVenta) * PorcenDescuento) / 100
        DescuentoTotal = Math.Round(DescuentoTotal, canDecimales)

        If sedeco <> 0 Then
            ' The fixed amount is divided by the quantity in TxtMoneda3 and added to the price, so
            ' a zero quantity there throws. With sedeco 360 over 36 units at 1000, the unit price
            ' is 1010.
            DescuentoUnitario = PrecioVenta + (sedeco / CDec(TxtMoneda3.Text)) '30/12/2015
        Else
            DescuentoUnitario = PrecioVenta - Porcentaje
        End If

        ' A text of exactly "0" in TxtMoneda6 marks the line as exempt. Exenta or Gravada is the
        ' undiscounted quantity times price, rounded to canDecimales.
        If TxtMoneda6.Text = "0" Then
            Exenta = Math.Round(cantidad * PrecioVenta, canDecimales)
            Gravada = 0
            IvaVenta = 0
        Else
            Exenta = 0
            Gravada = Math.Round(cantidad * PrecioVenta, canDecimales)

            If ClienteExento <> 1 Then
                ' A zero divisor here would throw. Tracing 900 per unit, divisor 1.1, 10 percent
                ' and 36 units gives about 818.18 per unit and an IvaVenta of about 2945.45.
                DescuentoUnitario = DescuentoUnitario / preciocosto_iva_incluido
            End If

            ' IVA uses the unrounded unit price; rounding happens only on the next step.
            IvaVenta = ((cantidad * DescuentoUnitario) * precioventaneto) / 100

        End If

        DescuentoUnitario = Math.Round(DescuentoUnitario, canDecimales)

        ' Blank cost boxes become "0" so the CDec calls just below do not throw.
        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If

        Dim costo_ult_us As Decimal = CDec(TxtMoneda18.Text)
        Dim costo_prom_us As Decimal = CDec(TxtMoneda31.Text)
        Dim cotizacion As Decimal
        Dim Cantidadduns As Decimal

        ' When the product currency in TextBox10.Tag differs from TextBox6.Tag, both costs are
        ' multiplied by the rate and divided by TxtMoneda1, e.g. 5 x 7000 / 1 = 35000. Only the
        ' last cost is rounded, and a zero divisor throws.
        If TextBox10.Tag <> TextBox6.Tag Then
            cotizacion = CDec(TxtMoneda15.Text)
            Cantidadduns = CDec(TxtMoneda1.Text)
            TxtMoneda18.TextoSQL(Math.Round((costo_ult_us * cotizacion) / Cantidadduns, canDecimales))
            TxtMoneda31.TextoSQL((costo_prom_us * cotizacion) / Cantidadduns)
        End If

        ' From here on, TxtMoneda5 and TxtMoneda6 hold the amounts that the row stores as Exenta
        ' and Gravada.
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)

        Dim detallote As String = ""
        Dim TDJREGALO As String = ""

        ' Only in this state are the views filtered here. Containers use the line being updated or
        ' else the next line number, and gift cards use Linea; otherwise the views keep their
        ' current filter.
        If Not cmdGrabar.Enabled Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & IIf(EstadoDetalle = 2, Linea, detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox9.Tag
            dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
        End If
        ''''''''--------------------------------------------
        If dtEnvase.DefaultView.Count > 0 Then ''hay datos
            Dim CONT As Integer
            ' Each container adds "NumEnvase = Cantidad x Peso", with " (L= lote)" when a lot is
            ' given, joined by " - ", e.g. "E1 = 2 x 10.5 (L= A3) - E2 = 1 x 9".
            For CONT = 0 To dtEnvase.DefaultView.Count - 1
                If Not detallote.Equals("") Then
                    detallote = detallote + " - "
                End If
                detallote = detallote & dtEnvase.DefaultView.Item(CONT)("NumEnvase") & " = " & dtEnvase.DefaultView.Item(CONT)("Cantidad") & " x " & dtEnvase.DefaultView.Item(CONT)("Peso")
                If dtEnvase.DefaultView.Item(CONT)("LOTE") <> "" Then detallote = detallote & " (L= " & dtEnvase.DefaultView.Item(CONT)("LOTE") & ")" 'nuevo
            Next
            ' Clearing the filter here gives the next call the full table again.
            dtEnvase.DefaultView.RowFilter = ""
            ''Peso promedio
            ''------------------------------------------------------------------
            Dim PP, pesoxcajas As Decimal
            ' The average weight divides the quantity in TxtMoneda3 by the package size, e.g. 36 /
            ' 12 = 3, which appends " - PP = 3". For 12-character barcodes whose PESABLE lookup
            ' returns 0, the quantity is first multiplied by the value from the second lookup.
            ' Because And does not short-circuit, the PESABLE lookup runs whatever the barcode
            ' length.
            If cantidadconenvase > 0 Then
                If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0 Then
                    pesoxcajas = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    PP = (CDec(TxtMoneda3.Text) * pesoxcajas) / cantidadconenvase
                Else
                    PP = (CDec(TxtMoneda3.Text)) / cantidadconenvase
                End If
            Else
                PP = 0
            End If
            If PP > 0 Then
                detallote = detallote & " - PP = " & Math.Round(PP, CInt(CANDECIMALESCANTIDAD))
            End If
            ''------------------------------------------------------------------
        End If
        ''''''''------------------
        If dtTDJRegalo.DefaultView.Count > 0 Then
            Dim CONT As Integer
            ' Card numbers are added only while a filter is set, with no separator between them,
            ' e.g. "TDJ = 5TDJ = 7".
            For CONT = 0 To dtTDJRegalo.DefaultView.Count - 1
                If dtTDJRegalo.DefaultView.RowFilter <> "" Then
                    TDJREGALO = TDJREGALO & "TDJ = " & dtTDJRegalo.DefaultView.Item(CONT)("Numtarjeta")
                End If
            Next
            dtTDJRegalo.DefaultView.RowFilter = ""
        End If
        ' Linea is one-based, so the edited row sits at index Linea - 1. Resetting Linea and
        ' EstadoDetalle afterwards makes the next call append. The SEDECO column of an edited row
        ' keeps its old value.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text & vbNewLine & detallote & TDJREGALO
            detVentas.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Linea - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text   ''nuevo
            detVentas.Rows(Linea - 1)("precioventaneto") = DescuentoUnitario
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("PorIva") = precioventaneto
            detVentas.Rows(Linea - 1)("PorDesc") = PorcenDescuento
            detVentas.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Linea - 1)("Descuento") = DescuentoTotal
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = IvaVenta
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Fila As Integer
            ''''''''----------
            Fila = detVentas.Rows.Count + 1
            ' The new row takes Lin = row count + 1, the same number the container filter used for
            ' a line not yet added, so its containers match it. Rows.Add puts it last, at index
            ' Fila - 1.
            Dim drNew As DataRow = Me.detVentas.NewRow()
            drNew("Lin") = Fila
            Me.detVentas.Rows.Add(drNew)
            ''''''''------------
            detVentas.Rows(Fila - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Fila - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Fila - 1)("Descripcion") = TextBox10.Text & vbNewLine & detallote & TDJREGALO
            detVentas.Rows(Fila - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Fila - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Fila - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Fila - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Fila - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Fila - 1)("precioventabruto") = TxtMoneda4.Text   ''nuevo
            detVentas.Rows(Fila - 1)("precioventaneto") = DescuentoUnitario
            detVentas.Rows(Fila - 1)("precioventalista") = precioventalista
            detVentas.Rows(Fila - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Fila - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Fila - 1)("PorIva") = precioventaneto
            detVentas.Rows(Fila - 1)("PorDesc") = PorcenDescuento
            detVentas.Rows(Fila - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Fila - 1)("Descuento") = DescuentoTotal
            detVentas.Rows(Fila - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Fila - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Fila - 1)("Iva") = IvaVenta
            If sedeco <> 0 Then
                detVentas.Rows(Fila - 1)("SEDECO") = sedeco
            Else
                detVentas.Rows(Fila - 1)("SEDECO") = 0
            End If
        End If
        ''
        MakeTotales()
    End Sub
End Class
End Namespace
