' Computes the totals of an import purchase, spreads them over the purchase lines as prorated
' costs, and keeps the table of payment installments. MakeTotales adds up the exempt, taxed, VAT
' and quantity columns of detCompra and writes them to the money boxes. It also writes the invoice
' total net of the discount in TxtMoneda10 to TxtMoneda12. MakeTotalesGastos adds up
' detGastoCompra into TxtMoneda25 and reads TxtMoneda12, so MakeTotales must run before it. Both
' scale each line's costobruto by the ratio of grand total to invoice total, where the
' afectatotalProrrateo flag set by txtmoneda10_Validated decides whether the discount lowers that
' grand total, and both convert the result to the product's currency. Option Compare Text makes
' string comparisons here, such as the "SI" answer check, case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Imports Stock.Convertidor
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes every purchase total from detCompra and rewrites costoprorrateado and
    ''' costoprorrateadoMonedaProducto on each row.
    ''' </summary>
    Private Sub MakeTotales()
        Dim countp As Integer
        Dim total, Vtotal, total2, total6, TotCantidad, Total5 As Decimal
        Dim imp As Decimal
        Dim Subtotal As Decimal
        Dim TotalDec As String
        Dim TotalCosto As Decimal
        Dim TotalCostoDec As String

        Dim DetallesCantidad, DetallesExentas, DetallesGravadas, DetallesIva As Decimal
        Dim decimales As Integer
        Dim cantdecimales As String
        ' Each row must hold numeric Exenta, Gravada, Iva and cantidad values, because CDec throws
        ' on DBNull.
        For countp = 1 To detCompra.Rows.Count
            DetallesExentas = CDec(detCompra.Rows(countp - 1).Item("Exenta"))
            total2 = total2 + DetallesExentas
            DetallesGravadas = CDec(detCompra.Rows(countp - 1).Item("Gravada"))
            Total5 = Total5 + DetallesGravadas
            DetallesIva = CDec(detCompra.Rows(countp - 1).Item("Iva"))
            total6 = total6 + DetallesIva
            DetallesCantidad = CDec(detCompra.Rows(countp - 1).Item("cantidad"))
            TotCantidad = TotCantidad + DetallesCantidad
            DetallesExentas = 0
            DetallesGravadas = 0
            DetallesIva = 0
            DetallesCantidad = 0

        Next
        ' TxtMoneda10 must already hold a number; txtmoneda10_Validated turns an empty box into 0
        ' before it calls this method.
        Vtotal = TxtMoneda10.Text
        ' The subtotal shown in TxtMoneda9 is exempt plus taxed, without VAT.
        Subtotal = total2 + Total5
        TxtMoneda9.Text = Subtotal
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        '###################NUEVOS
        TxtMoneda7.Text = total2
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = Total5
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        '###################
        TxtMoneda26.Text = TotCantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        ' TxtMoneda11 is always shown as 0 here, so imp adds nothing to the totals below.
        TxtMoneda11.Text = 0
        imp = 0.0
        TxtMoneda11.Text = imp
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        ' The VAT total is rounded to candecimales, and its culture-formatted text is changed to a
        ' dot-decimal string for the Tag. For example, 1234.567 with two decimals under a
        ' comma-decimal culture becomes "1234,57", then "1234.57".
        total6 = Math.Round(total6, candecimales)
        TotalCostoDec = total6
        TotalCostoDec = TotalCostoDec.Replace(".", "")
        TotalCostoDec = TotalCostoDec.Replace(",", ".")
        TxtMoneda11.Tag = TotalCostoDec

        ' Net taxed amount is taxed minus VAT, kept in TxtMoneda8.Tag in the same dot-decimal
        ' form.
        TotalCosto = Total5 - total6
        TotalCosto = Math.Round(TotalCosto, candecimales)
        TotalDec = TotalCosto
        TotalDec = TotalDec.Replace(".", "")
        TotalDec = TotalDec.Replace(",", ".")

        TxtMoneda8.Tag = TotalDec

        ' Invoice total after discount, for example exempt 100 + taxed 900 + 0 − discount 50 =
        ' 950.
        total = total2 + Total5 + imp - Vtotal
        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        Dim totaltotal As Decimal
        Dim totalAux As Decimal
        Dim totalAux2 As Decimal
        Dim totalAux3 As Decimal
        Dim factor2 As Decimal
        Dim totaltotal2 As Decimal
        ' TxtMoneda25 holds the expense total written by MakeTotalesGastos.
        totaltotal = TxtMoneda25.Text
        ' With the flag set, the discount lowers the amount to prorate: 950 + expenses 200 = 1150.
        ' Without it, the discount is ignored: 100 + 900 + 200 = 1200.
        If afectatotalProrrateo = True Then
            TxtMoneda27.Text = total + totaltotal
            totalAux = total + totaltotal
        Else
            TxtMoneda27.Text = total2 + Total5 + imp + totaltotal
            totalAux = total2 + Total5 + imp + totaltotal
        End If
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        ' The factor is rounded to 4 decimals. A zero total leaves the factor at 1.
        If total <> 0 Then
            ' With the figures above, 1150 / 950 = 1.21052… gives 1.2105, and 1200 / 950 gives
            ' 1.2632.
            factor2 = Math.Round(totalAux / total, 4)
        Else
            factor2 = 1
        End If

        ' The second pass needs the final factor, so it can't be merged into the summing loop.
        ' MakeTotalesGastos repeats this loop and must stay in step with it.
        For countp = 1 To detCompra.Rows.Count
            ' TextBox10.Tag is reused to hold the row product's currency code, replacing whatever
            ' the product entry boxes had put there.
            TextBox10.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", detCompra.Rows(countp - 1).Item("CODPRODUCTO"), Principal.EmpCodigo, True)
            cantdecimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True)
            ' A currency whose DECIMALES is "0" gets whole-number converted costs; any other value
            ' gives 5 decimals.
            If cantdecimales = "0" Then
                decimales = 0
            Else
                decimales = 5
            End If
            totalAux2 = detCompra.Rows(countp - 1).Item("costobruto")
            ' The prorated cost follows the form-wide candecimales, not the per-product decimales,
            ' for example 10 × 1.2105 = 12.105.
            If candecimales > 0 Then
                totalAux2 = Math.Round(totalAux2 * factor2, 5)
            Else
                totalAux2 = Math.Round(totalAux2 * factor2, 0)
            End If
            detCompra.Rows(countp - 1).Item("costoprorrateado") = totalAux2
            totalAux3 = totalAux2
            ' This is called before the conversion reads the rates in TxtMoneda1 and TxtMoneda15.
            CotizacionMonedaProducto()
            ' When the product currency differs from the purchase currency in TextBox6.Tag, the
            ' cost is multiplied by TxtMoneda1 and divided by TxtMoneda15. For example, 12.105 × 2
            ' / 4 = 6.0525. Otherwise it is copied unchanged.
            If TextBox10.Tag <> TextBox6.Tag Then
                Dim cotizacion, maticotiza As Decimal

                cotizacion = CDec(TxtMoneda1.Text)
                maticotiza = CDec(TxtMoneda15.Text)
                totaltotal2 = Math.Round((totalAux3 * cotizacion) / maticotiza, decimales)
                detCompra.Rows(countp - 1).Item("costoprorrateadoMonedaProducto") = totaltotal2
            Else
                totaltotal2 = totalAux3
                detCompra.Rows(countp - 1).Item("costoprorrateadoMonedaProducto") = totaltotal2
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sums the purchase expenses, recomputes the grand total and reprorates every line, starting
    ''' from the invoice total MakeTotales left in TxtMoneda12.
    ''' </summary>
    Private Sub MakeTotalesGastos()
        Dim countp As Integer
        Dim total, total2, gastoCompra, tot, factor, total5, totaltotal As Decimal
        Dim Importe As Decimal
        For countp = 1 To detGastoCompra.Rows.Count
            Importe = CDec(detGastoCompra.Rows(countp - 1).Item("Importe"))
            total = total + Importe
        Next

        TxtMoneda25.Text = total
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        ' TxtMoneda12 must be nonzero for the factor below, since Decimal division by zero throws.
        tot = CDec(TxtMoneda12.Text)
        TxtMoneda27.Text = tot + total
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        ' This keeps the CDec below from failing on an empty discount box.
        If TxtMoneda10.Text = "" Then
            TxtMoneda10.Text = 0
        End If
        ' TxtMoneda12 is already net of the discount, so when the flag is off the discount is
        ' added back. For example, 950 + 50 + expenses 200 = 1200, against 1150 with the flag on,
        ' which matches MakeTotales.
        If afectatotalProrrateo = True Then
            gastoCompra = CDec(TxtMoneda12.Text)
        Else
            gastoCompra = CDec(TxtMoneda12.Text)
            total5 = CDec(TxtMoneda10.Text)
            gastoCompra = gastoCompra + total5
        End If
        TxtMoneda27.Text = gastoCompra + total
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        totaltotal = gastoCompra + total
        ' Same 4-decimal ratio as in MakeTotales, for example 1150 / 950 gives 1.2105.
        factor = Math.Round(totaltotal / tot, 4)
        Dim decimales As Integer
        Dim cantdecimales As String
        Dim totalAux2, costoprorrateado As Decimal
        Dim totalAux3, total2Prorrateo As Decimal

        ' Same per-line proration and currency conversion as the second loop of MakeTotales.
        For countp = 1 To detCompra.Rows.Count
            TextBox10.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", detCompra.Rows(countp - 1).Item("CODPRODUCTO"), Principal.EmpCodigo, True)
            cantdecimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True)
            If cantdecimales = "0" Then
                decimales = 0
            Else
                decimales = 5
            End If

            totalAux2 = detCompra.Rows(countp - 1).Item("costobruto")
            If candecimales > 0 Then
                totalAux2 = Math.Round(totalAux2 * factor, 5)
            Else
                totalAux2 = Math.Round(totalAux2 * factor, 0)
            End If
            detCompra.Rows(countp - 1).Item("costoprorrateado") = totalAux2
            totalAux3 = totalAux2
            CotizacionMonedaProducto()
            If TextBox10.Tag <> TextBox6.Tag Then
                Dim cotizacion, maticotiza As Decimal
                cotizacion = CDec(TxtMoneda1.Text)
                maticotiza = CDec(TxtMoneda15.Text)
                total2Prorrateo = Math.Round((totalAux3 * cotizacion) / maticotiza, decimales)
                detCompra.Rows(countp - 1).Item("costoprorrateadoMonedaProducto") = total2Prorrateo
            Else
                total2Prorrateo = totalAux3
                detCompra.Rows(countp - 1).Item("costoprorrateadoMonedaProducto") = total2Prorrateo
            End If

        Next
    End Sub

    ''' <summary>
    ''' Looks up the typed barcode, loads the product's data into the entry boxes, converts its
    ''' costs to the purchase currency and fills the line amount. An empty barcode instead finishes
    ''' the line entry.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim codarti As Long
        Dim Gravada As Decimal
        Dim Iva As Decimal
        If TextBox9.Text <> "" Then
            ' CODPRODUCTO is found by CODIGOBARRA, and 0 means no product matched.
            codarti = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            If codarti <> 0 Then
                ' When EstadoDetalle is 0, the quantity box is preset to 1.
                If EstadoDetalle = 0 Then
                    Dim factor As Decimal = 1
                    TxtMoneda3.Text = factor
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If

                ' A duplicate is rejected only when EstadoDetalle is 0, so reloading a product
                ' already on a row is allowed in the other state. The entry boxes are cleared
                ' before leaving.
                For i = 1 To detCompra.Rows.Count
                    If detCompra.Rows(i - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 Then
                        Mensaje("Este producto ya fue ingresado")
                        TextBox9.Text = ""
                        TextBox10.Text = ""
                        TxtMoneda3.Text = ""
                        TxtMoneda4.Text = ""
                        TxtMoneda5.Text = ""
                        TxtMoneda6.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Next
                Dim discont As Long

                'datos del producto
                discont = sentFuncion.Validar_Tabla("DISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                ' A discontinued product only raises a warning, and entry goes on.
                If discont = 1 Then
                    MessageBox.Show("Este producto está discontinuado desde " & sentFuncion.Obtener_Fecha("FECHADISCONTINUADO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo), "Producto Discontinuado")
                End If
                Dim ds2 As New DataSet
                TextBox9.Tag = codarti
                '####################################################################################################################
                ds2.Dispose()
                ds2.Clear()
                ds2 = sentCompras.Productos_Datos(codarti, Principal.EmpCodigo)
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()

                Me.activotxt.DataBindings.Clear()

                ' These bindings read DESPRODUCTO, ULTIMOCOSTO, CODMONEDA, PORCENTAJEIVA,
                ' COHEFICIENTEIVA, PRODUCTOACTIVO and COSTOPP from ds2's Table.
                TextBox10.DataBindings.Add(New Binding("Text", ds2, "Table.DESPRODUCTO"))
                TxtMoneda4.DataBindings.Add(New Binding("Text", ds2, "Table.ULTIMOCOSTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", ds2, "Table.CODMONEDA"))
                TxtMoneda17.DataBindings.Add(New Binding("Text", ds2, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", ds2, "Table.COHEFICIENTEIVA"))
                TextBox19.DataBindings.Add(New Binding("Tag", ds2, "Table.PRODUCTOACTIVO"))
                TxtMoneda30.DataBindings.Add(New Binding("Text", ds2, "Table.COSTOPP"))

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                DecimalCotizacionProducto()
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                ' A PRODUCTOACTIVO of 0 stops entry. Only the barcode is cleared; the other boxes
                ' keep the loaded values.
                If TextBox19.Tag = 0 Then
                    Mensaje("Este producto ya está INACTIVO...")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If

                ' codmoneda is set to the purchase currency before the rates are refreshed.
                codmoneda = TextBox6.Tag
                Dim valor2 As Decimal
                CotizacionMonedaProducto()
                ' The last cost is converted the opposite way to the proration loops: cost ×
                ' TxtMoneda15 / TxtMoneda1, for example 40 × 4 / 2 = 80, with no rounding. The
                ' result is also kept in ultimoC.
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim costoActual, cotizacion, maticotiza As Decimal
                    costoActual = TxtMoneda4.Text
                    maticotiza = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    valor2 = Nothing
                    valor2 = costoActual * maticotiza
                    valor2 = valor2 / cotizacion
                    ultimoC = valor2
                    TxtMoneda4.Text = valor2
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If



                ' The average cost COSTOPP is converted the same way, but rounded through
                ' sentFuncion.Ajuste to candecimales.
                costopro = CDec(TxtMoneda30.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    costopro = sentFuncion.Ajuste(costopro * TxtMoneda15.Text / TxtMoneda1.Text, candecimales)
                End If
                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)


                Dim ultimocost, porcentajeiva, costoconiva As Decimal
                ultimocost = CDec(TxtMoneda4.Text)
                porcentajeiva = CDec(TxtMoneda17.Text)

                '####################################################################################################################
                If candecimales > 0 Then
                    ' The VAT part is rounded on its own before it is added. For example, 80 at
                    ' 21% gives 80 + 16.8 = 96.8, while with candecimales 0 the 16.8 rounds to 17,
                    ' giving 97.
                    costoconiva = ultimocost + Math.Round(ultimocost * porcentajeiva / 100, 5)
                Else
                    costoconiva = ultimocost + Math.Round(ultimocost * porcentajeiva / 100, candecimales)
                End If
                TxtMoneda4.TextoSQL(costoconiva)
                ' This runs only when saving is enabled and a quantity exists. Quantity × cost
                ' goes to the exempt box TxtMoneda5 when the VAT percent is 0, otherwise to the
                ' taxed box TxtMoneda6, and the other box is zeroed. For example, 3 × 97 = 291 in
                ' TxtMoneda6.
                If Me.cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then
                    Dim cantidad2, costo2 As Decimal
                    cantidad2 = CDec(TxtMoneda3.Text)
                    costo2 = CDec(TxtMoneda4.Text)
                    If CDbl(TxtMoneda17.Text) = 0 Then
                        TxtMoneda5.TextoSQL(cantidad2 * costo2)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(cantidad2 * costo2)
                    End If
                End If
            Else
                ' agregarNuevoDetalle runs before the not-found message.
                agregarNuevoDetalle()

                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
            '#########################################################################################################
            '#########################################################################################################
        Else
            ' An empty barcode ends the line entry and moves focus to the save button.
            agregarNuevoDetalle()

            Me.cmdGrabar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the line amount whenever the cost box is left, with the same exempt or taxed
    ''' split used after a product lookup. Empty quantity or cost counts as 0.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If
        Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim costo As Decimal = CDec(TxtMoneda4.Text)
        If CDbl(TxtMoneda17.Text) = 0 Then
            TxtMoneda5.TextoSQL(Cantidad * costo)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda5.Text = 0
            TxtMoneda6.TextoSQL(Cantidad * costo)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to TxtMoneda11, and a null character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Normalizes the discount, asks whether a positive discount should lower the total to prorate,
    ''' then always recomputes the totals.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        If TxtMoneda10.Text = "" Then
            TxtMoneda10.Text = 0
        End If
        ' The text is converted to a number for this comparison. A zero discount leaves
        ' afectatotalProrrateo as it was.
        If TxtMoneda10.Text > 0 Then
            afectatotalProrrateo = True
            Dim frm As New frmMensajeSiNo
            frm.TextBox19.Focus()
            frm.Text = "ADVERTENCIA "
            frm.Label35.Text = "DESCUENTOS OBTENIDOS"
            frm.Label1.Text = "Desea afectar con este descuento al total a prorratear para el costo? "
            frm.ShowDialog()
            ' Only the answer "SI", ignoring surrounding spaces and case, keeps the flag on. Any
            ' other answer turns it off.
            If frm.TextBox19.Text.Trim.ToUpper = "SI" Then
                afectatotalProrrateo = True
                Label38.Text = "Descuento SI afecta a costo prorrateado"
            Else
                afectatotalProrrateo = False
                Label38.Text = "Descuento NO afecta a costo prorrateado"
            End If
            frm.Dispose()
        End If
        MakeTotales()
    End Sub
#Region "FUNCION"
    ''' <summary>
    ''' Clears only the installment entry boxes; the rows already in detPaganza are kept.
    ''' </summary>
    Private Sub limpiaFormaPago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' Also empties detPaganza and unbinds and unstyles the installment grid.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        detPaganza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' The box text works as a command token. "linea" tries to save the entered installment, and on
    ''' success the text becomes "agregarcuotas()", so the second check in this same call clears the
    ''' entry boxes for the next installment. On failure the token is cleared.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            Else
                textfocus2.Text = ""
            End If
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Creates a new, empty detPaganza in the form field. Importe and Vencimiento are strings,
    ''' stored as typed.
    ''' </summary>
    Private Function MakeTableFpago()
        detPaganza = New DataTable("detPaganza")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Cuota As New DataColumn("Cuota", GetType(Long))
        Dim Importe As New DataColumn("Importe", GetType(String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))
        detPaganza.Columns.Add(Lin)
        detPaganza.Columns.Add(Cuota)
        detPaganza.Columns.Add(Importe)
        detPaganza.Columns.Add(Vencimiento)

    End Function
    ''' <summary>
    ''' Adds detPaganza to myDataSet2 once by name, then saves the entry boxes as a row.
    ''' </summary>
    Private Function MakeDataSetPaganza()

        If myDataSet2.Tables.Contains("detPaganza") = False Then
            myDataSet2.Tables.Add(detPaganza)
        End If

        ' EstadoDetalle2 = 2 is the edit state set by cargardetalle2. Row Linea_2 (1-based) is
        ' overwritten, and both values are reset so the next save appends.
        If EstadoDetalle2 = 2 Then
            detPaganza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detPaganza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim fila2 As Integer
            ' A new row gets Lin = row count + 1, so with two rows it gets Lin 3 and sits at index
            ' 2.
            fila2 = detPaganza.Rows.Count + 1
            Dim miFila2 As DataRow
            miFila2 = detPaganza.NewRow()
            miFila2("Lin") = fila2
            detPaganza.Rows.Add(miFila2)
            detPaganza.Rows(fila2 - 1).Item("Cuota") = TxtMoneda16.Text
            detPaganza.Rows(fila2 - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(fila2 - 1).Item("Vencimiento") = TextBox25.Text
        End If

    End Function


    ''' <summary>
    ''' Styles the read-only installment grid. The MappingName must match the table name for the
    ''' style to apply, and Lin is kept hidden with width 0.
    ''' </summary>
    Private Function MakeDataStylePaganza()
        Dim TableStyle1 As New DataGridTableStyle
        With TableStyle1
            .MappingName = "detPaganza"
            .AlternatingBackColor = Color.LightGray

            Dim TextCol3 As New DataGridTextBoxColumn
            With TextCol3
                .MappingName = "Lin"
                .HeaderText = ""
                .Width = 0
            End With
            TableStyle1.GridColumnStyles.Add(TextCol3)

            Dim TextCol4 As New DataGridTextBoxColumn
            With TextCol4
                .MappingName = "Cuota"
                .HeaderText = "Cuota"
                .Width = 50
            End With
            TableStyle1.GridColumnStyles.Add(TextCol4)

            Dim TextCol5 As New DataGridTextBoxColumn
            With TextCol5
                .MappingName = "Importe"
                .HeaderText = "Importe"
                .Width = 100
            End With
            TableStyle1.GridColumnStyles.Add(TextCol5)


            Dim TextCol6 As New DataGridTextBoxColumn
            With TextCol6
                .MappingName = "Vencimiento"
                .HeaderText = "Vencimiento"
                .Width = 100
            End With
            TableStyle1.GridColumnStyles.Add(TextCol6)

            .SelectionBackColor = Color.PaleGreen

        End With

        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyle1)

    End Function

    Private Function agregarcuotas()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads installment Linea_2 (1-based) into the entry boxes and switches to edit state, so the
    ''' next save overwrites that row.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Requires an amount and a due date but not an installment number, then saves the row, rebinds
    ''' the grid and recomputes the installment totals. On a validation failure it leaves with
    ''' Nothing, which textfocus2_GotFocus reads as False.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda16.Focus()
            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If

        MakeDataSetPaganza()
        MakeDataStylePaganza()
        DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
        MakeTotalesPaganzas()
        Return True
    End Function

#End Region


End Class
End Namespace
