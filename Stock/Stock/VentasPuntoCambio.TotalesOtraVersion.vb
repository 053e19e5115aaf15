' Keeps the sale's detail grid, its totals and its installment table in step with what the user
' types on this point-of-sale form. A scanned barcode is resolved to a product, merged into an
' existing line with the same code, priced and checked against branch stock, and its line amount
' is put in either the exempt or the taxed field. MakeTotales sums the rows of detVentasPunto and,
' while saving is enabled, pushes the global discount percentage from txtmoneda17 back onto each
' row. It then computes VAT through IvaConDescuento and calls CalcularVuelto last. When TextBox11
' holds 1, VAT is treated as contained in the amounts: it is divided out of prices and subtracted
' from the taxed total.
Imports MetroFramework
Imports Funcion.Cadenas
Imports Funcion.ModCodigos
Imports BD.Sql
Imports Funcion

Imports System.Drawing.Printing 'Imprimir


Imports Stock.sentFuncion
Imports Stock.sentVentas
Imports Microsoft.VisualBasic.DateAndTime
Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

#Region "Formularios y Procedimientos"


    ''' <summary>
    ''' Sums Exenta, Gravada, Iva, Descuento and cantidad over every row into a, b, e, i and l. Row
    ''' discounts are also split into descuentogra or descuentoexe, depending on whether the row's
    ''' Iva is above zero. Both fields are reset first because they are accumulated with +=, so
    ''' without the reset a second call would double them.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0
        Dim a, b, iva, c, e, i, l, o, t As Decimal
        Dim lin As Integer
        lin = detVentasPunto.Rows.Count
        For j = 1 To lin
            ' While saving is enabled, a positive global percentage is stamped onto each row's
            ' PorDesc before that row is summed.
            If Me.cmdGrabar.Enabled Then
                If Val(txtmoneda17.Text) > 0 Then
                    detVentasPunto.Rows(j - 1)("PorDesc") = txtmoneda17.Text
                End If
            End If
            o = detVentasPunto.Rows(j - 1)("Exenta")
            a += o
            o = detVentasPunto.Rows(j - 1)("Gravada")
            b += o
            o = detVentasPunto.Rows(j - 1)("Iva")
            e += o
            If detVentasPunto.Rows(j - 1)("Iva") > 0 Then
                descuentogra += detVentasPunto.Rows(j - 1)("Descuento")
            Else
                descuentoexe += detVentasPunto.Rows(j - 1)("Descuento")
            End If
            o = detVentasPunto.Rows(j - 1)("Descuento")
            i += o
            o = detVentasPunto.Rows(j - 1)("cantidad")
            l += o
            o = 0
        Next
        ' A global percentage replaces the summed row discounts: i becomes that share of exempt
        ' plus taxed, so 5000 exempt and 11000 taxed at 10 % give 1600.
        If Val(txtmoneda17.Text) > 0 Then
            i = (a + b) * CDec(txtmoneda17.Text) / 100
            i = Math.Round(i, canDecimales)
            If Me.cmdGrabar.Enabled Then
                ' Each row's discount and net price are rewritten from the global percentage. A
                ' bruto price of 1100 at 10 % gives a net of 1100 - 110 = 990. If PorIva is 10 and
                ' TextBox11 is 1, that net is then divided by 1.1 to give 900.
                For j = 0 To detVentasPunto.Rows.Count - 1
                    Dim vven As Decimal
                    detVentasPunto.Rows(j)("Descuento") = Math.Round((CDec(detVentasPunto.Rows(j)("Exenta")) + CDec(detVentasPunto.Rows(j)("Gravada"))) * CDec(txtmoneda17.Text) / 100, canDecimales)
                    vven = 0
                    If detVentasPunto.Rows(j)("PorIva") = "0" Then
                        vven = CDec(detVentasPunto.Rows(j)("PrecioVentaBruto")) - (Math.Round(CDec(detVentasPunto.Rows(j)("PrecioVentaBruto")) * CDec(txtmoneda17.Text) / 100, canDecimales))
                    Else
                        vven = CDec(detVentasPunto.Rows(j)("PrecioVentaBruto")) - (Math.Round(CDec(detVentasPunto.Rows(j)("PrecioVentaBruto")) * CDec(txtmoneda17.Text) / 100, canDecimales))
                        If TextBox11.Text = 1 Then
                            vven = Math.Round(vven / ((CDec(detVentasPunto.Rows(j)("PorIva")) / 100) + 1), canDecimales)
                        End If
                    End If
                    detVentasPunto.Rows(j)("PrecioVentaNeto") = vven
                Next
            End If
        End If
        ' The shown totals are, in order, discount, exempt plus taxed, exempt, taxed and total
        ' quantity.
        TxtMoneda10.Text = i
        txtmoneda10.TextoSQL(txtmoneda10.Text)
        o = a + b
        TxtMoneda9.Text = o
        txtmoneda9.TextoSQL(txtmoneda9.Text)
        TxtMoneda7.Text = a
        txtmoneda7.TextoSQL(txtmoneda7.Text)
        TxtMoneda8.Text = b
        txtmoneda8.TextoSQL(txtmoneda8.Text)
        TxtMoneda26.Text = l
        txtmoneda26.TextoSQL(txtmoneda26.Text)
        ' Both branches start from the summed row VAT and, when a global percentage is set,
        ' replace it with IvaConDescuento. They differ only in where rounding is applied.
        If TextBox11.Text = 0 Then
            iva = e
            iva = Math.Round(iva, canDecimales)
            If Val(txtmoneda17.Text) > 0 Then
                Dim desc As Decimal = b * CDec(txtmoneda17.Text) / 100
                desc = Math.Round(desc, canDecimales)
                ' With a discount, VAT is taken from each row's discounted taxed amount at its own
                ' rate, rounded to whole units. For example, 11000 at 10 % with PorIva 10 gives
                ' (11000 - 1100) * 10 / 100 = 990, as the rows' VAT is added to their price.
                iva = IvaConDescuento(CDec(txtmoneda17.Text))
                iva = Math.Round(iva, canDecimales)
            End If
            TxtMoneda11.Text = iva
            t = iva
        Else
            iva = e
            If Val(txtmoneda17.Text) > 0 Then
                Dim desc As Decimal = b * CDec(txtmoneda17.Text) / 100
                desc = Math.Round(desc, canDecimales)
                iva = IvaConDescuento(CDec(txtmoneda17.Text))
                iva = Math.Round(iva, canDecimales)
            End If

            iva = Math.Round(iva, canDecimales)
            TxtMoneda11.Text = iva
            t = iva
        End If
        TxtMoneda11.Text = t
        txtmoneda11.TextoSQL(txtmoneda11.Text)

        iva = Math.Round(iva, canDecimales)
        ' The Tag holds the VAT as text with dots dropped and commas turned into dots, so a value
        ' shown as 1.234,50 becomes 1234.50. This depends on the conversion to String producing a
        ' comma as the decimal separator.
        Dim vmon As String = iva
        vmon = vmon.Replace(".", "")
        vmon = vmon.Replace(",", ".")
        txtmoneda11.Tag = vmon

        ' With VAT included, the taxed amount kept in txtmoneda8.Tag is the base without VAT, so
        ' 11000 taxed with 1000 VAT gives 10000. Otherwise it is the taxed total unchanged.
        If TextBox11.Text = 1 Then
            c = b - iva
        Else
            c = b
        End If
        c = Math.Round(c, canDecimales)
        Dim vmon2 As String = c
        vmon2 = vmon2.Replace(".", "")
        vmon2 = vmon2.Replace(",", ".")
        txtmoneda8.Tag = vmon2
        ' The grand total is exempt plus taxed, minus the discount, minus the amount in
        ' txtmoneda31, which must hold a number for the Decimal conversion. CalcularVuelto runs
        ' last so that it sees the new total.
        Dim ven As Decimal = txtmoneda31.Text
        o = a + b - i - ven
        TxtMoneda12.Text = o
        txtmoneda12.TextoSQL(txtmoneda12.Text)
        CalcularVuelto()
    End Sub
    ''' <summary>
    ''' Rows whose PorIva is zero are skipped. With TextBox11 = 1 the VAT is extracted from the
    ''' discounted amount: 11000 with a 10 % discount and PorIva 10 gives 9900 * 10 / 110 = 900. The
    ''' sum is rounded to whole units whatever canDecimales is.
    ''' </summary>
    Private Function IvaConDescuento(ByVal porDesc As Decimal) As Decimal
        Dim total As Decimal = 0
        For j As Integer = 0 To detVentasPunto.Rows.Count - 1
            Dim g As Decimal = CDec(detVentasPunto.Rows(j)("Gravada"))
            Dim piva As Decimal = CDec(detVentasPunto.Rows(j)("PorIva"))
            If piva > 0 Then
                Dim neto As Decimal = g - Math.Round(g * porDesc / 100, canDecimales)
                total += neto * piva / If(CDec(TextBox11.Text) = 1, 100 + piva, 100)
            End If
        Next
        Return Math.Round(total, 0)
    End Function
    ''' <summary>
    ''' Runs when the barcode field is left. Dashes become slashes and the text is trimmed before
    ''' the lookup, which matches only active products of the company; a codPro of 0 means no match.
    ''' </summary>
    Private Sub TextBox9_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox9.Validated
        Dim codPro As Long
        Dim Producto As DataSet
        Dim Existencia As DataSet
        Dim lin As Integer

        If Me.TextBox9.Text <> "" Then
            Me.TextBox9.Text = Reemplazar(Me.TextBox9.Text.ToString, "-", "/")
            Me.TextBox9.Text = AllTrim(Me.TextBox9.Text.ToString)
            codPro = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If codPro <> 0 Then
                ' The limit warning only informs, and adding goes on. It fires for a new line when
                ' the grid already holds 12 rows with a global discount, or 13 rows without one.
                If ((detVentasPunto.Rows.Count = 12 And txtmoneda17.Text > 0) Or (detVentasPunto.Rows.Count = 13 And txtmoneda17.Text = 0)) And EstadoDetalle = 0 Then
                    Mensaje("Ha llegado al lìmite de lineas para emitir FACTURA," & vbCrLf & " si continua debe emitir TICKET !!!")
                End If

                Dim vcan, vcant As Decimal
                If EstadoDetalle = 0 Then
                    Dim cantidad As Decimal = 1
                    TxtMoneda3.Text = cantidad
                    txtmoneda3.TextoSQL(txtmoneda3.Text)
                End If

                lin = detVentasPunto.Rows.Count

                ' Looks for an existing row with the same code, with Linea counted from 1. When
                ' one is found, the form switches to editing that row (EstadoDetalle 2) and the
                ' quantity field becomes old plus entered, so 3 already sold plus 1 gives 4. While
                ' a row is already being edited, that row itself is skipped so its own quantity is
                ' not added twice.
                For i As Integer = 1 To lin
                    If EstadoDetalle = 2 And i <> Linea Then
                        If detVentasPunto.Rows(i - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = i
                            vcan = detVentasPunto.Rows(i - 1)("Cantidad")
                            vcant = TxtMoneda3.Text
                            TxtMoneda3.Text = vcan + vcant
                            Exit For
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detVentasPunto.Rows(i - 1)("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Linea = i
                                vcan = detVentasPunto.Rows(i - 1)("Cantidad")
                                vcant = TxtMoneda3.Text
                                TxtMoneda3.Text = vcan + vcant
                                Exit For
                            End If
                        End If
                    End If

                Next
                Producto = New DataSet
                Existencia = New DataSet
                TextBox9.Tag = codPro

                Producto.Dispose()
                Producto.Clear()
                ' Product data is fetched with TextBox17.Tag, tipocliente and TextBox6.Tag. It is
                ' copied into the description, currency, cost, VAT and discount fields through
                ' bindings that are surrounded by LimpiarDatabindsMoneda and LimpiarDatabinds
                ' calls.
                Producto = sentVentasPunto.Productos_Datos(codPro, EmpCodigo, TextBox17.Tag, tipocliente, TextBox6.Tag)

                LimpiarDatabindsMoneda()

                LimpiarDatabinds()
                TextBox10.DataBindings.Add(New Binding("Text", Producto, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", Producto, "Table.CODMONEDA"))
                txtmoneda18.DataBindings.Add(New Binding("Text", Producto, "Table.ULTIMOCOSTO"))
                txtmoneda19.DataBindings.Add(New Binding("Text", Producto, "Table.PORCENTAJEIVA"))
                txtmoneda20.DataBindings.Add(New Binding("Text", Producto, "Table.COHEFICIENTEIVA"))
                txtmoneda21.DataBindings.Add(New Binding("Text", Producto, "Table.PORCENTAJEDESCUENTO"))
                txtmoneda33.DataBindings.Add(New Binding("Text", Producto, "Table.COSTOPROMEDIO"))
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                DecimalCotizacionProducto()

                txtmoneda18.TextoSQL(txtmoneda18.Text)
                txtmoneda19.TextoSQL(txtmoneda19.Text)
                txtmoneda20.TextoSQL(txtmoneda20.Text)
                txtmoneda21.TextoSQL(txtmoneda21.Text)
                txtmoneda33.TextoSQL(txtmoneda33.Text)
                TxtMoneda4.Text = 0
                ' Code 999 is priced by hand, so the price field is unlocked and focused. Any
                ' other code gets a price here. Customers whose type is CPER pay COSTOPP, falling
                ' back to ULTIMOCOSTO when that is zero; other customers get the price from
                ' SugerirPrecio.
                If Me.TextBox9.Text <> "999" Then
                    If sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, EmpCodigo) = "CPER" Then
                        Dim precio As Decimal = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", codPro, EmpCodigo)
                        If precio = 0 Then
                            precio = sentFuncion.TraeImporte("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", codPro, EmpCodigo)
                        End If
                        precio = Math.Round(precio, canDecimales)
                        TxtMoneda4.Text = precio
                    Else
                        SugerirPrecio(codPro)
                    End If

                Else
                    TxtMoneda4.Enabled = True
                    TxtMoneda4.ReadOnly = False
                    TxtMoneda4.Focus()
                End If
                ' precioventalista keeps this price as the floor for the ModificaPrecio = 2 check
                ' below and in txtmoneda4_Validated.
                precioventalista = TxtMoneda4.Text
                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                ' With VAT included and a non-CPER customer, the price is multiplied by the
                ' coefficient in txtmoneda20 and rounded to whole units, so 1000 * 1.1 gives 1100.
                If TextBox11.Text = 1 And sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, EmpCodigo) <> "CPER" Then
                    Dim preciov As Decimal = CDec(TxtMoneda4.Text)
                    Dim preciobruto As Decimal
                    Dim coheficiente As Decimal
                    If CALCIVA = 0 Then
                        coheficiente = CDec(txtmoneda19.Text)
                    Else
                        coheficiente = CDec(txtmoneda22.Text)
                    End If
                    preciobruto = Math.Round(preciov * txtmoneda20.Text, 0)
                    txtmoneda4.TextoSQL(preciobruto)
                End If

                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If

                Dim temp As String = "999"

                ' Checks stock at the current branch. With StockNegativo = 0, a missing branch
                ' row, a zero existence or a quantity above the existence shows an error and calls
                ' agregarNuevoDetalle. When StockNegativo is not 0, no message is shown.
                dr = sentVentasPunto.Producto_Sucursal(TextBox9.Tag, SucCodigo)

                Dim exist, exist2 As Decimal
                exist2 = TxtMoneda3.Text
                If dr.HasRows = True Then
                    Do While dr.Read
                        exist = dr("cantidad")
                        If exist = 0 And StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")

                        Else
                            If exist2 > exist And StockNegativo = 0 Then
                                men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            End If
                        End If
                    Loop
                Else
                    If StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        agregarNuevoDetalle()
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                    End If
                End If
                dr.Close()
                If Me.cmdGrabar.Enabled Then
                    ' The line amount is computed only in save or save-modification mode. Blank
                    ' fields count as 0, and under ModificaPrecio = 2 a price below
                    ' precioventalista is reset to it. The amount goes to TxtMoneda5 when the VAT
                    ' percentage in txtmoneda19 is 0 and to TxtMoneda6 otherwise, with the other
                    ' field zeroed; 3 units at 250 with VAT put 750 in TxtMoneda6.
                    If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                        If TxtMoneda3.Text.Length = 0 Then
                            TxtMoneda3.Text = 0
                        End If
                        If TxtMoneda4.Text.Length = 0 Then
                            TxtMoneda4.Text = 0
                        End If
                        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                        Dim precio As Decimal = CDec(TxtMoneda4.Text)
                        If ModificaPrecio = 2 Then
                            If precio < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.Text = precioventalista
                                precio = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If
                        If txtmoneda19.Text = 0 Then
                            TxtMoneda5.TextoText(cantidad * precio)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoText(cantidad * precio)
                        End If
                    End If
                End If
            Else
                ' An unknown barcode clears the detail entry and keeps focus on the barcode field.
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If

        Else
            ' An empty barcode ends item entry. If rows exist, focus goes to the collection button
            ' when it is enabled, TextBox13 is zero and no payment rows exist; otherwise it goes
            ' to saving. With no rows, focus stays on the barcode field.
            limpiarDetalle()
            If detVentasPunto.Rows.Count <> 0 Then
                If cmdCobro.Enabled = True And Val(TextBox13.Text) = 0 And dtFormaCobro.Rows.Count = 0 Then
                    cmdCobro.Focus()
                Else
                    Me.cmdGrabar.Focus()

                End If
            Else
                TextBox9.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the line amount after a manual price change, using the same price floor and
    ''' exempt/taxed split as the barcode handler, then keeps TxtMoneda1 as cotizacionMP. The
    ''' quantity must already hold a number, since it is converted without a blank check.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda4.Validated


        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

                If TxtMoneda32.Text.Length = 0 Then
                    TxtMoneda32.Text = 0
                End If
                Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                Dim precio As Decimal = CDec(TxtMoneda4.Text)
                Dim dif As Decimal = CDec(TxtMoneda32.Text)

                If ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                If txtmoneda19.Text = 0 Then

                    TxtMoneda5.TextoSQL(cantidad * precio)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantidad * precio)
                End If
                cotizacionMP = TxtMoneda1.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to the VAT field; a key whose code is 0 is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Kascii As Short = Asc(e.KeyChar)
        If Kascii = 13 Then
            TxtMoneda11.Focus()
        End If
        If Kascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Leaving the discount field recalculates every total.
    ''' </summary>
    Private Sub txtmoneda10_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Clears every payment entry field, resets the counter to 0 and puts focus on it.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        NumericUpDown1.Focus()

    End Sub
    ''' <summary>
    ''' Clears only the installment number, amount and due date, leaving the rest of the payment
    ''' entry as it is.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' Uses its own text as a step marker. When the text reads linea, agregarNuevaCuota runs and
    ''' the text is set to the second marker. That makes the next If true in the same call, so
    ''' agregarcuotas follows at once and focus ends on TxtMoneda16.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Replaces detCobranza with a new, empty table in which Lin and Cuota are Long while Importe
    ''' and Vencimiento are kept as text.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim linea As New DataColumn("Lin", GetType(Long))
        Dim cuota As New DataColumn("Cuota", GetType(Long))
        Dim importe As New DataColumn("Importe", GetType(String))
        Dim vencimiento As New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(linea)
        detCobranza.Columns.Add(cuota)
        detCobranza.Columns.Add(importe)
        detCobranza.Columns.Add(vencimiento)

    End Function
    ''' <summary>
    ''' The Contains check adds the table to myDataSet2 only once, because adding a second table
    ''' with the same name throws. When EstadoDetalle2 equals NuevaLinea, row Linea_2 (counted from
    ''' 1) is overwritten and both markers are reset to 0. Otherwise a row is appended with Lin =
    ''' count + 1, and that same number is used as Cuota when none was typed, so with two rows
    ''' already present the new row gets Lin 3 and Cuota 3.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If

        If EstadoDetalle2 = NuevaLinea Then
            ' In this branch TxtMoneda16 must hold a number, because it is converted to Int64
            ' without a blank check.
            detCobranza.Rows(Linea_2 - 1)("Cuota") = CType(TxtMoneda16.Text, Int64)
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = CType(TextBox25.Text, String)
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim numberOfRows As Integer
            Dim detr As DataRow
            numberOfRows = detCobranza.Rows.Count + 1
            detr = detCobranza.NewRow()
            detr("Lin") = CType(numberOfRows, Int64)
            detCobranza.Rows.Add(detr)
            detCobranza.Rows(numberOfRows - 1)("Cuota") = If(TxtMoneda16.Text = "", numberOfRows, CType(TxtMoneda16.Text, Int64))
            detCobranza.Rows(numberOfRows - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(numberOfRows - 1)("Vencimiento") = CType(TextBox25.Text, String)


        End If

    End Function
#End Region

End Class
End Namespace
