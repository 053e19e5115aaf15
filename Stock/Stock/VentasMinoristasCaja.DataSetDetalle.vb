' Turns the values entered on the retail cash-sale form into one row of the detVentas table,
' either by overwriting the line being edited or by appending a new one. MakeDataSet reads
' quantity, price, tax and discount inputs from the form's text boxes. It picks the tax and
' discount percentages from the client and Principal settings and derives the exempt, taxed, net
' and tax amounts. It converts costs when the product currency differs from the sale currency and
' appends packaging and gift-card details to the description. It then calls MakeTotales, so totals
' are recomputed only after the row has been written.
Imports Funcion
Imports BD
Imports System.Math

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' sedeco is a line amount spread over the quantity in TxtMoneda3 and added to the unit price;
    ''' zero means none, and only new rows store it in the SEDECO column.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal sedeco As Decimal = 0)
        Dim pc, pfc, pb, cb, iv, pi, sin As Decimal
        Dim cantidad, bruto, descuento, descuento1, excento, exento, gravada, iva, costomoneda, costopromedio As Decimal
        cb = TxtMoneda35.Text
        pc = TxtMoneda35.Tag
        cantidad = TxtMoneda3.Text
        pb = TxtMoneda33.Text 'antes TxtMoneda4.Text
        ' When a minimum quantity is entered, it is multiplied by the per-package count kept in
        ' the Tag. For example, 3 packages × 12 gives cantidad 36, which replaces the typed
        ' quantity in the amount calculations.
        If cb > 0 Then
            cantidad = cb * pc
        End If
        bruto = TxtMoneda4.Text
        Dim iva1, iva2, porciva1, porciva2, FactorIva, PorcentajeIva, PorcentajeDescuento, neto As Decimal
        iva1 = TxtMoneda19.Text 'Viene del Producto
        porciva1 = TxtMoneda22.Text
        iva2 = TxtMoneda20.Text
        porciva2 = TxtMoneda23.Text
        descuento1 = TxtMoneda17.Text 'Viene del Cliente
        excento = TxtMoneda21.Text
        ' An exempt client gets zero tax factor and percentage. Otherwise, with CALCIVA = 1 the
        ' pair used depends on whether the taxed field currently reads "0", and with any other
        ' CALCIVA the first pair is used.
        If ClienteExento <> 1 Then
            If Principal.CALCIVA = 1 Then
                ' TxtMoneda6 is read here as the taxed amount left from earlier input, before it
                ' is overwritten further down with the new gravada value.
                If TxtMoneda6.Text = "0" Then
                    FactorIva = iva2
                    PorcentajeIva = iva1
                Else
                    FactorIva = porciva2
                    PorcentajeIva = porciva1
                End If
            Else
                FactorIva = iva2
                PorcentajeIva = iva1
            End If
        Else
            FactorIva = 0
            PorcentajeIva = 0
        End If
        If Principal.CALCDESC = 1 Then
            PorcentajeDescuento = descuento1
        Else
            PorcentajeDescuento = excento
        End If
        ' descuento is a per-unit amount, while sin is the rounded discount for the whole line.
        ' For example, bruto 110, 10% and cantidad 2 give descuento 11 and sin 22.
        descuento = bruto * PorcentajeDescuento / 100
        sin = (Math.Round(cantidad * bruto * PorcentajeDescuento / 100, canDecimales))
        If sedeco <> 0 Then
            ' This divides by the typed quantity in TxtMoneda3, not by the package-derived
            ' cantidad, so a zero there raises a division error when sedeco is set.
            neto = bruto + (sedeco / CDec(TxtMoneda3.Text))
        Else
            neto = bruto - descuento
        End If

        ' precio base en caso de precio bruto
        If TxtMoneda6.Text = "0" Then
            exento = Math.Round(cantidad * bruto, canDecimales)
            gravada = 0
            iva = 0
        Else
            exento = 0
            gravada = Math.Round(cantidad * bruto, canDecimales)
            If ClienteExento <> 1 Then
                ' FactorIva is only divided by for non-exempt clients, because exempt clients
                ' leave it at 0.
                neto = neto / FactorIva
            End If
            ' iva is not rounded here, unlike exento, gravada and neto.
            iva = cantidad * neto * PorcentajeIva / 100
        End If
        neto = Math.Round(neto, canDecimales)
        ' Blank cost fields are set to "0" first so the Decimal conversions below do not fail.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"
        costomoneda = TxtMoneda18.Text
        costopromedio = TxtMoneda31.Text
        ' The Tags hold the product's and the sale's currency codes. Costs are rescaled by the
        ' product rate over the sale rate, so a cost of 10 at rate 7000 against a sale rate of 1
        ' becomes 70000, and the converted values are written back to the fields saved below.
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim cotizacion, CotizacionVenta As Decimal
            cotizacion = TxtMoneda15.Text
            CotizacionVenta = TxtMoneda1.Text
            costomoneda = Math.Round((costomoneda * cotizacion) / CotizacionVenta, canDecimales)
            costopromedio = (costopromedio * cotizacion) / CotizacionVenta
            TxtMoneda18.TextoSQL(costomoneda)
            TxtMoneda31.TextoSQL(costopromedio)
        End If
        TxtMoneda5.TextoSQL(exento)
        TxtMoneda6.TextoSQL(gravada)
        Dim LoteVentas As String = ""
        ' Filters are set only while cmdGrabar is disabled; otherwise the views keep their current
        ' filter. Packaging rows match the line being updated or else the next line number, and
        ' gift card rows match Linea.
        If cmdGrabar.Enabled = False Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & IIf(EstadoDetalle = 2, Linea, detVentas.Rows.Count + 1) & " and CodProducto = " & Me.TextBox9.Tag
            dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & Me.TextBox9.Tag
        End If
        Dim i, r As Integer
        Dim NumTDJ As String
        ' Each packaging row adds "number = quantity x weight", plus the lot when present, joined
        ' with " - ". The filter is cleared afterwards so later calls see the full table.
        If dtEnvase.DefaultView.Count > 0 Then
            Dim pp As Decimal
            For i = 0 To dtEnvase.DefaultView.Count - 1
                If Not LoteVentas.Equals("") Then LoteVentas = LoteVentas & " - "
                LoteVentas = LoteVentas & dtEnvase.DefaultView(i).Item("NumEnvase") & " = " & dtEnvase.DefaultView(i).Item("Cantidad") & " x " & dtEnvase.DefaultView(i).Item("Peso")
                If dtEnvase.DefaultView(i).Item("LOTE") <> "" Then LoteVentas = LoteVentas & " (L= " & dtEnvase.DefaultView(i).Item("LOTE") & ")"
            Next
            dtEnvase.DefaultView.RowFilter = ""

            ' pp is added to the description only when it is positive, so a per-package count of
            ' zero skips it.
            If pc > 0 Then
                ' A 12-character barcode on a product whose PESABLE lookup returns 0 scales the
                ' quantity by a per-product value read from PRODUCTOS before dividing by the
                ' package count.
                If (TextBox9.Text.Length = 12) And (Principal.funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo) = 0) Then
                    Dim pesomaximo As Decimal = Principal.funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)
                    pp = (CDec(TxtMoneda3.Text) * pesomaximo) / pc
                Else
                    pp = CDec(TxtMoneda3.Text) / pc
                End If
            Else
                pp = 0
            End If
            If pp > 0 Then LoteVentas = LoteVentas & " - PP = " & Math.Round(pp, CInt(Principal.CANDECIMALESCANTIDAD))
        End If
        ' Gift-card numbers are concatenated with no separator, and only while a filter is active;
        ' the filter is then cleared.
        If dtTDJRegalo.DefaultView.Count > 0 Then
            For r = 0 To dtTDJRegalo.DefaultView.Count - 1
                If dtTDJRegalo.DefaultView.RowFilter <> "" Then
                    NumTDJ = NumTDJ & "TDJ = " & dtTDJRegalo.DefaultView(r).Item("Numtarjeta")
                End If
            Next r
            dtTDJRegalo.DefaultView.RowFilter = ""
        End If
        ' EstadoDetalle 2 means an edit. Linea is 1-based, so row Linea - 1 is rewritten and both
        ' markers are reset to 0 so the next call appends.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text & vbCrLf & LoteVentas & NumTDJ
            detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Linea - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = neto
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = PorcentajeIva
            detVentas.Rows(Linea - 1).Item("PorDesc") = PorcentajeDescuento
            detVentas.Rows(Linea - 1).Item("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1).Item("Descuento") = sin
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = iva
            Linea = 0
            EstadoDetalle = 0
        Else
            ' The new row's index II - 1 equals Lin only if rows are never removed out of order,
            ' because it is derived from the row count.
            Dim II As Integer = detVentas.Rows.Count + 1
            Dim row1 As DataRow = detVentas.NewRow()
            row1("Lin") = II
            detVentas.Rows.Add(row1)
            detVentas.Rows(II - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(II - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(II - 1).Item("Descripcion") = TextBox10.Text & vbCrLf & LoteVentas & NumTDJ
            detVentas.Rows(II - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(II - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(II - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(II - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(II - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(II - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(II - 1).Item("precioventaneto") = neto
            detVentas.Rows(II - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(II - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(II - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(II - 1).Item("PorIva") = PorcentajeIva
            detVentas.Rows(II - 1).Item("PorDesc") = PorcentajeDescuento
            detVentas.Rows(II - 1).Item("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            detVentas.Rows(II - 1).Item("Descuento") = sin
            detVentas.Rows(II - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(II - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(II - 1).Item("Iva") = iva
            If sedeco <> 0 Then
                detVentas.Rows(II - 1).Item("SEDECO") = sedeco
            Else
                detVentas.Rows(II - 1).Item("SEDECO") = 0
            End If
        End If

        ' MakeTotales runs after either branch, so it sees the row just written.
        MakeTotales()
    End Sub


End Class
End Namespace
