' Computes the totals of a return document from its detail rows and validates a product code typed
' for a new or edited return line against the sale being returned. MakeTotales_Anticipo sums the
' detDevolucion columns and writes exempt, taxed, tax, discount, advance and grand totals into the
' currency boxes. TextBox9_Validated looks the product up by barcode and applies several checks.
' It binds the product's data, converts costs into the document currency, and matches the product
' against detVentas to fill quantity, price and amount boxes. The two methods share form state
' such as detDevolucion, detVentas, EstadoDetalle, Linea and the sale-derived fields, and Option
' Compare Text makes the string comparisons below case-insensitive.
Option Compare Text
Imports System.Data.OleDb
Imports MetroFramework
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports System.Drawing.Printing
Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every total from scratch on each call, so it must run again after any row of
    ''' detDevolucion is added, edited or removed.
    ''' </summary>
    Private Sub MakeTotales_Anticipo()
        Dim exento As Decimal
        Dim total As Decimal
        Dim subtotal As Decimal
        Dim impuesto As Decimal
        Dim descuentos As Decimal
        Dim temporal, montoanticipo As Decimal
        Dim precioanticipo As Decimal
        Dim canpro As Decimal
        Dim I As Int32
        Dim fin As Int32
        montoanticipo = 0
        fin = detDevolucion.Rows.Count()
        ' Rows are read by index I - 1, so an empty table skips the loop and every sum stays 0.
        For I = 1 To fin
            temporal = detDevolucion.Rows(I - 1).Item("Exenta")
            exento = exento + temporal
            temporal = detDevolucion.Rows(I - 1).Item("GravadaBruta")
            subtotal = subtotal + temporal
            temporal = detDevolucion.Rows(I - 1).Item("Iva")
            impuesto = impuesto + temporal
            temporal = detDevolucion.Rows(I - 1).Item("Descuento")
            descuentos = descuentos + temporal
            temporal = 0
            temporal = detDevolucion.Rows(I - 1).Item("MontoAnticipo")
            montoanticipo = montoanticipo + temporal
            temporal = detDevolucion.Rows(I - 1).Item("cantidad")
            canpro = canpro + temporal
            Dim cuprom, preciotot As Decimal
            cuprom = detDevolucion.Rows(I - 1).Item("costopromedio")
            ' At this point temporal still holds the row's quantity, so this is average cost times
            ' quantity; for example, cost 12.5 times quantity 4 adds 50 to precioanticipo.
            preciotot = cuprom * temporal
            precioanticipo = precioanticipo + preciotot

            temporal = 0
        Next

        ' An empty extra-discount box is set to 0 so that the numeric conversions below do not
        ' fail on an empty string.
        If TxtMoneda16.Text = "" Then
            TxtMoneda16.Text = 0
        End If
        ' A nonzero extra discount from TxtMoneda16 is added to the summed line discounts, so the
        ' value written to TxtMoneda10 afterwards includes it.
        If Val(TxtMoneda16.Text) <> 0 Then
            Dim dto, tot As Decimal
            dto = TxtMoneda16.Text
            tot = TxtMoneda12.Text
            TxtMoneda10.Text = descuentos + dto
            descuentos = descuentos + dto
            TxtMoneda16.Text = dto
            TxtMoneda16.TextoSQL(TxtMoneda16.Text)
        End If
        TxtMoneda10.Text = descuentos
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        ' The base is exempt plus taxed gross minus advances, rounded to the box's own decimal
        ' count with halves away from zero; for example, 10.125 with 2 decimals becomes 10.13.
        temporal = exento + subtotal
        temporal = temporal - montoanticipo
        TxtMoneda9.Text = Math.Round(temporal, TxtMoneda9.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        'Exenta
        TxtMoneda7.Text = exento
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        'Subtotal
        If subtotal <> 0 Then
            ' The tax is recomputed from the discounted gross only when there is a taxed subtotal;
            ' otherwise the sum of the row Iva values is kept. For example, subtotal 1100 with
            ' discounts 0 gives 1100 - 1100 / 1.1 = 100 before Ajuste.
            impuesto = sentFuncion.Ajuste((subtotal - descuentos) - ((subtotal - descuentos) / 1.1), candecimales)
        End If
        TxtTotalAnticipo.Text = montoanticipo

        ' Continuing the example, subtotal 1100, tax 100 and advance 50 give 950.
        total = subtotal - impuesto - montoanticipo
        TxtMoneda8.Text = total
        TxtMoneda8.Tag = total
        TxtMoneda8.TextoSQL(CStr(TxtMoneda8.Tag))

        TxtMoneda8.Text = subtotal
        TxtMoneda26.Text = canpro
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        'MONTO IVA
        TxtMoneda11.Text = impuesto
        TxtMoneda11.Tag = impuesto
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        'Iva Retenido
        Dim ivaretenido As Decimal
        ivaretenido = 0
        TxtMoneda11.Text = ivaretenido
        'TOTAL 
        temporal = exento + subtotal + ivaretenido
        temporal = temporal - descuentos
        temporal = temporal - montoanticipo
        TxtMoneda12.Text = temporal
        TxtMoneda12.Text = Math.Round(temporal, TxtMoneda12.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' TxtMoneda13 receives the sum of average cost times quantity over all rows.
        TxtMoneda13.Text = precioanticipo
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)

        'redondeamos los decimales que necesitamos
        TxtTotalAnticipo.Text = Math.Round(CDec(TxtTotalAnticipo.Text), TxtTotalAnticipo.TxtMonedaDecimales, MidpointRounding.AwayFromZero)
        TxtTotalAnticipo.TextoSQL(TxtTotalAnticipo.Text)
    End Sub

    ''' <summary>
    ''' Runs when the product code box passes validation and loses focus. Each early Exit Sub leaves
    ''' the line unfilled, so later steps depend on every earlier check having passed.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        ' An empty code does nothing at all.
        If TextBox9.Text <> "" Then
            Dim codigo As Long
            ' Resolves the typed barcode to a product code for the current company; 0 means no
            ' match and sends control to the final Else branch.
            codigo = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            If codigo <> 0 Then
                'Para controlar el numero de lyneas de detalle
                If detDevolucion.Rows.Count = 20 And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle" & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                'Para controlar si hay descuentos concedidos
                If sentFuncion.Validar_Tabla("LIBERADO", "PRODUCTOS", "CODPRODUCTO", codigo, Principal.EmpCodigo, True) = 1 Then
                    descuentoConcedido = 1
                Else
                    descuentoConcedido = 0
                End If

                'Verificar que solo se carguen productos incobrables
                'en los comprobantes de tipo incobrable
                If sentFuncion.Validar_Tabla("NC_INC", "PRODUCTOS", "CODPRODUCTO", codigo, Principal.EmpCodigo, True) = 1 Then
                    If sentFuncion.Validar_Tabla("INCOBRABLE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True) = 0 Then
                        MsgBox("Comprobante debe de ser incobrable para cargar este producto...", MsgBoxStyle.Information)
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If


                If detDevolucion.Rows.Count = 20 And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "** 20 líneas de detalle" & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                Dim tam, I As Integer
                tam = detDevolucion.Rows.Count()
                ' Duplicate check. In mode 2 the row being edited (Linea, 1-based like I) is
                ' skipped, so re-entering its own code is allowed. Mode 0 checks every row, and
                ' any other mode does no check.
                For I = 1 To tam
                    If (EstadoDetalle = 2 And I <> Linea) Then
                        If detDevolucion.Rows(I - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Este producto ya fue ingresado")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detDevolucion.Rows(I - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Este producto ya fue ingresado")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                Dim canmovpro As Decimal

                ' A new line starts with quantity 1.
                If EstadoDetalle = 0 Then
                    canmovpro = 1
                    TxtMoneda3.Text = canmovpro
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                Dim valores As New DataSet
                TextBox9.Tag = codigo
                'Verificamos la fecha del ultimo inventario...
                ultimoinventario = ""
                ' An empty result means no inventory date was found for the product and
                ' TextBox11.Tag, and then the date check is skipped.
                ultimoinventario = sentFuncion.fechaUltimoInventario(TextBox9.Tag, TextBox11.Tag)
                If ultimoinventario <> "" Then
                    If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                        Mensaje("Fecha de comprobante menor a fecha de ultimo inventario...!")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                ' The first line cannot be entered until a price type box is checked. After that,
                ' both boxes are disabled so the price type stays fixed for the rest of the
                ' document.
                If detDevolucion.Rows.Count = 0 And CheckBox1.Checked = False And CheckBox2.Checked = False Then
                    Mensaje("Debe indicar el tipo de Precio a utilizar (Mayorista o Detalle)...!")
                    TextBox9.Focus()
                    Exit Sub
                Else
                    CheckBox1.Enabled = False
                    CheckBox2.Enabled = False
                End If
                valores.Dispose()
                valores.Clear()
                valores = sentDevolucion.Productos_Datos(codigo, Principal.EmpCodigo)
                ' Existing bindings are cleared first, since binding the same property of a
                ' control twice raises an ArgumentException.
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                activotxt.DataBindings.Clear()
                ' The bindings read from the table named Table in the returned DataSet, so each
                ' box shows the first product row.
                TextBox10.DataBindings.Add(New Binding("Text", valores, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", valores, "Table.CODMONEDA"))

                TxtMoneda18.DataBindings.Add(New Binding("Text", valores, "Table.ULTIMOCOSTO"))

                TxtMoneda19.DataBindings.Add(New Binding("Text", valores, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", valores, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", valores, "Table.PORCENTAJEDESCUENTO"))
                TxtMoneda14.DataBindings.Add(New Binding("Text", valores, "Table.COSTOPROMEDIO"))

                TextBox19.DataBindings.Add(New Binding("tag", valores, "Table.PRODUCTOACTIVO"))
                ' An inactive product clears the code and stops the handler.
                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                DecimalCotizacionProducto()

                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.Text = 0
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                ultimoPrecio = 0
                ' When no previous sale price is found (0), SugerirPrecio fills TxtMoneda4 and
                ' ultimoPrecio is read back from it.
                ultimoPrecio = sentFuncion.UltimoPrecioVenta(TextBox9.Tag, TextBox2.Tag, TextBox6.Tag, Principal.EmpCodigo, candecimales, TxtMoneda1.TxtMonedaBase, CheckBox1.Checked)
                If ultimoPrecio = 0 Then
                    SugerirPrecio(codigo, TxtMoneda20.Text)
                    ultimoPrecio = TxtMoneda4.Text
                Else
                    TxtMoneda4.Text = ultimoPrecio
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If

                precioventalista = TxtMoneda4.Text

                ' codmoneda is set to the document currency before CotizacionMonedaProducto runs.
                ' TextBox10.Tag holds the product's currency and TextBox6.Tag holds the
                ' document's.
                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim dim18, dim14, dim11, dim1, [dim] As Decimal
                    dim18 = CDec(TxtMoneda18.Text)
                    dim14 = CDec(TxtMoneda14.Text)
                    dim11 = TxtMoneda15.Text
                    dim1 = TxtMoneda1.Text
                    [dim] = 0
                    [dim] = dim18 * dim11
                    [dim] = [dim] / dim1

                    dim18 = [dim]

                    [dim] = 0
                    [dim] = dim14 * dim11
                    [dim] = [dim] / dim1
                    dim14 = [dim]
                End If

                Dim dim18ajus, dim14ajus As Decimal

                ' When the two currencies differ, the last cost becomes cost times TxtMoneda15
                ' divided by TxtMoneda1, adjusted to candecimales; for example, 10 times 7 divided
                ' by 2 gives 35. The average cost below follows the same rule.
                dim18ajus = CDec(TxtMoneda18.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    dim18ajus = sentFuncion.Ajuste((dim18ajus * CDbl(TxtMoneda15.Text)) / CDbl(TxtMoneda1.Text), candecimales)
                End If

                TxtMoneda18.Text = dim18ajus

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)


                dim14ajus = CDec(TxtMoneda14.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    dim14ajus = sentFuncion.Ajuste((dim14ajus * CDbl(TxtMoneda15.Text)) / CDbl(TxtMoneda1.Text), candecimales)
                End If

                TxtMoneda14.Text = dim14ajus

                TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                ' The sale-derived fields are reset so that a product not found in the sale leaves
                ' them at 0 for the checks that follow.
                canventa = 0
                prebruventa = 0
                prenetventa = 0
                prelisventa = 0
                cosventa = 0
                ivaventa = 0
                descventa = 0
                porcomiventa = 0
                canDevuelta = 0
                encontro = 0
                Dim tamvent As Integer
                tamvent = detVentas.Rows.Count
                ' Takes the first sale row for the product. The quantity still returnable is the
                ' sold quantity minus what has already been returned, for example 5 sold and 2
                ' returned leave 3.
                For I = 1 To tamvent
                    If CType(codigo, Long) = detVentas.Rows(I - 1).Item("codproducto") Then
                        encontro = 1
                        canventa = CType(detVentas.Rows(I - 1).Item("cantidad"), Decimal)
                        Dim cantidadyadevuelta As Double
                        ' The quantity of the product already returned from this sale (0 when none).
                        cantidadyadevuelta = sentDevolucion.cantidad_devuelta(existeVenta, TextBox9.Tag)

                        canventa = canventa - cantidadyadevuelta

                        ' IgnorarValidacionesPorModulo lets a product that was already fully
                        ' returned through.
                        If IgnorarValidacionesPorModulo = False Then
                            If canventa = 0 Then
                                Mensaje("Este producto ya fue completamente devuelto")
                                LimpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If

                        prebruventa = detVentas.Rows(I - 1).Item("precioventabruto")
                        prenetventa = detVentas.Rows(I - 1).Item("precioventaneto")
                        prelisventa = detVentas.Rows(I - 1).Item("precioventalista")
                        cosventa = detVentas.Rows(I - 1).Item("ultimocosto")
                        ivaventa = detVentas.Rows(I - 1).Item("poriva")
                        descventa = detVentas.Rows(I - 1).Item("pordesc")
                        porcomiventa = detVentas.Rows(I - 1).Item("precioventalista")
                        NetoConIva = 0
                        ' NetoConIva is the gross price minus its rounded discount; for example,
                        ' 200 at 10 percent gives 200 - 20 = 180.
                        NetoConIva = prebruventa - Math.Round((prebruventa * descventa) / 100, candecimales)

                        Exit For
                    End If
                Next


                ' A line is accepted when the product was found in the sale, has a granted
                ' discount, or validations are ignored. The price and discount then come from the
                ' sale row.
                If encontro = 1 Or descuentoConcedido = 1 Or IgnorarValidacionesPorModulo = True Then
                    If canventa > 0 Or descuentoConcedido = 1 Or IgnorarValidacionesPorModulo = True Then
                        TxtMoneda3.Text = 0
                        TxtMoneda4.Text = prebruventa

                        ultimoPrecio = prebruventa

                        ' The sale's IVA percentage decides whether the amount goes to the exempt
                        ' box (TxtMoneda5) or the taxed box (TxtMoneda6).
                        If ivaventa = 0 Then
                            TxtMoneda5.Text = prebruventa * canventa
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.Text = prebruventa * canventa
                        End If
                        TxtMoneda17.Text = descventa
                        TxtMoneda18.Text = cosventa
                        ' With a granted discount, the IVA percentage bound from the product is
                        ' kept instead of the sale's.
                        If descuentoConcedido = 0 Then
                            TxtMoneda19.Text = ivaventa

                        End If


                        TxtMoneda21.Text = descventa
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    Else
                        Mensaje("Este producto ya fue completamente devuelto")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    ' A product not found in the sale is allowed only when the sale has no detail
                    ' rows at all. Otherwise the line is rejected.
                    If detVentas.Rows.Count = 0 Then
                        codmoneda = TextBox6.Tag
                        CotizacionMonedaProducto()
                        If TextBox10.Tag <> TextBox6.Tag Then
                            Dim dim4, dim15, dim11, [dim] As Decimal
                            dim4 = CDec(TxtMoneda4.Text)
                            dim15 = CDec(TxtMoneda15.Text)
                            dim11 = TxtMoneda1.Text
                            [dim] = 0
                            [dim] = dim4 * dim15
                            [dim] = [dim] / dim11
                        End If
                    Else
                        Mensaje("Este producto no se encuentra en la venta especificada...!")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If

                End If

                ' The quantity check runs for products found in the sale or for the literal code
                ' "11210". An empty quantity defaults to 1.
                If encontro = 1 Or TextBox9.Text.Trim() = "11210" Then
                    If TxtMoneda3.Text.Length = 0 Then
                        Dim canmopro As Decimal
                        canmopro = 1
                        TxtMoneda3.Text = canmopro
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If


                    Dim canpaso As Decimal
                    canpaso = CDec(TxtMoneda3.Text)
                    ' A quantity above the remaining balance only warns and moves focus to the
                    ' quantity box. It does not stop the handler, so the amounts below are still
                    ' computed.
                    If canpaso > canventa Then
                        Mensaje("La cantidad ingresada es mayor al saldo")
                        TxtMoneda3.Focus()

                    End If

                End If


                ' An empty price is set to 0 so the Decimal conversion below succeeds.
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim cantidad, precio As Decimal
                cantidad = TxtMoneda3.Text
                precio = TxtMoneda4.Text
                ' The line amount is quantity times price, placed in the exempt box when the IVA
                ' percentage is 0 and in the taxed box otherwise; for example, 3 times 180 gives
                ' 540.
                If TxtMoneda19.Text = 0 Then

                    TxtMoneda5.TextoText(cantidad * precio)
                    TxtMoneda6.Text = 0
                Else

                    TxtMoneda6.TextoText(cantidad * precio)
                    TxtMoneda5.Text = 0
                End If
                Dim salidadescripcion As String
                ' When Label20 shows the same description as the document type numbered in
                ' TextBox3, this checks for undelivered quantities of the product on the
                ' referenced sale and reports any nonzero count.
                salidadescripcion = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
                If Label20.Text = salidadescripcion Then
                    canpendiente = ""
                    canpendiente = sentEntregaMercaderia.Entrega_Ventas(TextBox9.Tag, existeVenta)
                    If canpendiente <> 0 Then
                        Mensaje("Esta factura tiene pendiente: " & CDbl(canpendiente) & " productos")
                    End If
                End If
            Else
                ' The barcode matched no product, so the detail is cleared and focus returns to
                ' the code box.
                Mensaje("El codigo de producto no existe")
                LimpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub

End Class
End Namespace
