' Recomputes every line of the sales quote's detail table when a global discount percentage is
' applied, and writes discounted prices, taxable and exempt amounts and IVA back into each row.
' The percentage comes from TxtMoneda17. A first pass over the rows refuses any positive discount
' when a product's state reads "OFE", and in that case the second pass changes nothing and only
' reports it. Each row is priced, split by its IVA rate, formatted through TxtMoneda instances and
' checked against cost plus IVA, with MakeTotales run after every row and MakeDataStyleConColor
' once at the end. The remaining handlers are empty except the print button.
Option Compare Text

Namespace stock
    Partial Public Class PresupuestoVentaNeto
        Inherits System.Windows.Forms.Form

        Private Sub RecalculoDescuento()
            Dim Precio As Decimal

            Dim sw As Boolean = True
            Dim descuento As Decimal
            Dim poriva As Decimal
            Dim coefiva As Decimal
            Dim preciocompra As Decimal
            Dim Estado As Long
            Dim ImporteDescuento As Decimal
            Dim ImporteDescGlobal As Decimal
            Dim PrecioVentaSinDesc As Decimal
            Dim ExentaConDescuento As Decimal
            Dim PrecioNetoConIva As Decimal
            Dim PrecioNetoConIva1 As Decimal
            Dim PrecioBrutoConIva As Decimal
            Dim PrecioGravadaBruta As Decimal
            Dim PrecioExenta As Decimal
            Dim PrecioCalculo As Decimal
            Dim porivaart As Decimal
            Dim ImporteIvaTotal As Decimal
            Dim PreciobrutoSinDesc As Decimal
            Dim TasaDesDesglosada As Decimal
            Dim CostoAjustado As Decimal
            Dim CostoMasIva As Decimal
            Dim PorDescGlobal As Decimal
            Dim canproducto As Decimal
            Dim codigo As Long
            Dim j As Integer
            Dim ImporteBaseIva As Decimal
            Dim GravadaIva5 As Decimal
            Dim Iva5 As Decimal
            Dim GravadaIva10 As Decimal
            Dim Iva10 As Decimal
            porcen = TxtMoneda17.Text

            ' Only a positive discount is blocked by offer products. The lookup goes from product
            ' code to state code to state number, and is compared with "OFE" without regard to
            ' case because of Option Compare Text.
            If porcen > 0 Then
                For j = 0 To detPresupuestoVentas.Rows.Count - 1
                    codigo = detPresupuestoVentas.Rows(j)("codproducto")
                    Estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codigo, Principal.EmpCodigo, True)
                    If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", Estado, Principal.EmpCodigo, True) = "OFE" Then sw = False
                Next
            End If

            ' When sw is already false, this loop exits on its first pass, so no row is changed
            ' when the discount is refused.
            For j = 0 To detPresupuestoVentas.Rows.Count - 1
                If Not sw Then Exit For
                codigo = detPresupuestoVentas.Rows(j)("codproducto")
                Estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codigo, Principal.EmpCodigo, True)
                If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", Estado, Principal.EmpCodigo, True) = "OFE" Then
                    If porcen > 0 Then
                        sw = False
                        Exit For
                    End If
                End If
                PorDescGlobal = porcen
                descuento = detPresupuestoVentas.Rows(j)("PorDesc")
                canproducto = detPresupuestoVentas.Rows(j)("cantidad")

                coefiva = detPresupuestoVentas.Rows(j)("CoefIva")
                poriva = detPresupuestoVentas.Rows(j)("poriva")
                porivaart = detPresupuestoVentas.Rows(j)("PorIva")
                preciocompra = detPresupuestoVentas.Rows(j)("Costopromedio")
                precioventalista = detPresupuestoVentas.Rows(j)("Precioventalista")
                ImporteDescuento = detPresupuestoVentas.Rows(j)("Precioventalista")

                PrecioVentaSinDesc = 0
                ' This is the global discount per unit, taken from the list price. For example, a
                ' list price of 200 at 10 percent gives 20, so PrecioCalculo is 180 before
                ' AjustarImporte.
                ImporteDescGlobal = Math.Round((precioventalista * PorDescGlobal) / 100, DecimalesSet2, MidpointRounding.AwayFromZero)

                ' Both branches give the list price minus the global discount, because
                ' ImporteDescuento was just loaded with the same list price; the row's own PorDesc
                ' only chooses the branch.
                If PorDescGlobal > 0 Or descuento <> 0 Then
                    PrecioCalculo = Math.Round(precioventalista - ImporteDescGlobal, DecimalesSet2, MidpointRounding.AwayFromZero)
                Else
                    PrecioCalculo = Math.Round(ImporteDescuento - ImporteDescGlobal, DecimalesSet2, MidpointRounding.AwayFromZero)
                End If
                PrecioCalculo = sentFuncion.AjustarImporte(PrecioCalculo)
                ImporteDescuento = PrecioCalculo
                ' This is the line total at the discounted unit price. Because PrecioVentaSinDesc
                ' is zero, ImporteIvaTotal below starts as this same total and is later replaced
                ' by the IVA sum.
                ExentaConDescuento = Math.Round(PrecioCalculo * canproducto, DecimalesSet2, MidpointRounding.AwayFromZero)

                ImporteIvaTotal = Math.Round((((PrecioCalculo) - PrecioVentaSinDesc) * canproducto), DecimalesSet2, MidpointRounding.AwayFromZero)

                preciobrutociva = Math.Round(ImporteDescuento, DecimalesSet2, MidpointRounding.AwayFromZero)

                PreciobrutoSinDesc = 0
                GravadaIva5 = 0
                Iva5 = 0
                GravadaIva10 = 0
                Iva10 = 0
                PrecioBrutoConIva = 0
                ImporteBaseIva = 0
                PrecioGravadaBruta = 0
                PrecioNetoConIva = 0
                PrecioNetoConIva1 = 0
                ' The rate splits the line: 0 keeps the whole amount exempt, while 5 and 10 divide
                ' the IVA-inclusive total by CoefIva. For example, with CoefIva 1.1 and rate 10, a
                ' total of 220 gives gravada 200 and IVA 20. A rate other than these three leaves
                ' gravada and IVA at zero, and PrecioExenta keeps the value from the previous row.
                Select Case poriva
                    Case 0
                        PrecioExenta = ImporteDescuento
                        CostoMasIva = ImporteIvaTotal
                    Case 5
                        PrecioExenta = Math.Round(ImporteDescuento / coefiva, DecimalesSet2, MidpointRounding.AwayFromZero)
                        GravadaIva5 = ((ImporteDescuento - PrecioVentaSinDesc) * canproducto) / coefiva 'cuerpo neto
                        Iva5 = (((ImporteIvaTotal / coefiva) * poriva) / 100) 'Iva
                    Case 10
                        PrecioExenta = Math.Round(ImporteDescuento / coefiva, DecimalesSet2, MidpointRounding.AwayFromZero)
                        GravadaIva10 = ((ImporteDescuento - PrecioVentaSinDesc) * canproducto) / coefiva 'cuerpo neto
                        Iva10 = (((ImporteIvaTotal / coefiva) * poriva) / 100) 'Iva
                End Select

                ' Taxed lines fill the gross, the gravada-plus-IVA and the base amounts. Exempt
                ' lines fill only the two net fields, and the first of those also adds the unit
                ' global discount back.
                If poriva <> 0 Then
                    PrecioGravadaBruta = ExentaConDescuento
                    PrecioBrutoConIva = GravadaIva5 + GravadaIva10 + Iva5 + Iva10
                    ImporteBaseIva = GravadaIva5 + GravadaIva10
                Else
                    PrecioNetoConIva = CostoMasIva + ImporteDescGlobal
                    PrecioNetoConIva1 = CostoMasIva
                End If

                ImporteIvaTotal = Iva5 + Iva10 'IVA Total

                ' Each TxtMoneda instance is used only to format a value to canDecimales places;
                ' its Text is what gets stored in the row.
                Dim x As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
                x.TxtMonedaDecimales = canDecimales
                preciobrutociva = Math.Round(preciobrutociva, canDecimales, MidpointRounding.AwayFromZero)
                x.TextoSQL(preciobrutociva)

                Dim y As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
                y.TxtMonedaDecimales = canDecimales
                PrecioBrutoConIva = Math.Round(PrecioBrutoConIva, canDecimales, MidpointRounding.AwayFromZero)
                y.TextoSQL(PrecioBrutoConIva)

                Dim z As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
                z.TxtMonedaDecimales = canDecimales
                PrecioNetoConIva1 = Math.Round(PrecioNetoConIva1, canDecimales, MidpointRounding.AwayFromZero)
                z.TextoSQL(PrecioNetoConIva1)

                TxtMoneda5.TextoSQL(PrecioNetoConIva)
                TxtMoneda6.TextoSQL(PrecioGravadaBruta)

                Dim w As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
                w.TxtMonedaDecimales = canDecimales

                w.TextoSQL(PrecioCalculo)
                ' The global percentage overwrites the row's own PorDesc, and Descuento is always
                ' stored as zero.
                detPresupuestoVentas.Rows(j)("PorDesc") = porcen
                detPresupuestoVentas.Rows(j)("Descuento") = PreciobrutoSinDesc
                detPresupuestoVentas.Rows(j)("precioventanetoiva") = x.Text
                detPresupuestoVentas.Rows(j)("Gravada") = y.Text
                detPresupuestoVentas.Rows(j)("GravadaBruta") = TxtMoneda6.Text
                detPresupuestoVentas.Rows(j)("baseGravadaIva") = ImporteBaseIva
                detPresupuestoVentas.Rows(j)("Exenta") = z.Text
                detPresupuestoVentas.Rows(j)("Precioventaneto") = PrecioExenta
                detPresupuestoVentas.Rows(j)("Precioventabruto") = w.Text
                detPresupuestoVentas.Rows(j)("Iva") = ImporteIvaTotal
                ' The cost floor is the average cost plus its IVA. For example, a cost of 100 at
                ' PorIva 10 gives 110, so a discounted unit price of 105 would bring up the
                ' prompt.
                CostoAjustado = preciocompra + preciocompra * porivaart / 100
                CostoAjustado = sentFuncion.Ajuste(CostoAjustado, canDecimales)

                If preciobrutociva < CostoAjustado Then
                    mensajecosto()
                    ' sino is read after mensajecosto returns, and because of Option Compare Text
                    ' a value of "no" also stops. A refused discount is set back to zero on every
                    ' row before leaving.
                    If sino = "NO" Or sino = "" Then
                        TextBox10.Text = ""
                        TxtMoneda3.Text = ""
                        ' Setting the field to 0 makes the recursive call run with porcen 0, so
                        ' every row is rewritten at list price, including rows already updated in
                        ' this pass. With porcen at 0 it cannot recurse again.
                        If porcen > 0 Then TxtMoneda17.Text = 0 : RecalculoDescuento()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                ' Totals are recomputed after each row, so they stay current even when a later row
                ' stops the loop.
                MakeTotales()
                TxtMoneda6.Text = ""
                TxtMoneda5.Text = ""

            Next
            MakeDataStyleConColor()

            ' Clearing porcen and the field leaves the rows as they were, since the main loop
            ' changed none of them.
            If Not sw Then
                Mensaje("No puede otorgar descuentos, hay productos en oferta")
                porcen = 0
                TxtMoneda17.Text = ""
                TxtMoneda17.Focus()
            End If

        End Sub

        Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

        End Sub

        Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

        End Sub

        Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

        End Sub

        Private Sub TxtMoneda6_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda6.TextChanged

        End Sub

        Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

        End Sub

        Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

        End Sub

        ''' <summary>
        ''' Editing the discount text does nothing by itself; the recalculation runs only when
        ''' RecalculoDescuento is called.
        ''' </summary>
        Private Sub TxtMoneda17_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda17.TextChanged

        End Sub

        Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

        End Sub

        ''' <summary>
        ''' This is the one handler here that does work: it prints the current quote.
        ''' </summary>
        Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
            ImprimirPresupuesto()
        End Sub

        Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

        End Sub

        Private Sub TextBox4_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

        End Sub

        Private Sub TextBox7_SizeChanged(sender As Object, e As EventArgs) Handles TextBox7.SizeChanged

        End Sub
    End Class
End Namespace
