' Handles product lookup by barcode, line amounts and document totals, and builds the schedule of
' installments on this form. A scanned barcode loads the product's description, cost, currency and
' tax rate into the line editors. When the product currency differs from the document's, the cost
' is converted. MakeTotales then sums the detail table detCompra into the total boxes. The
' schedule lives in detPaganza inside myDataSet2: GeneraCuotas rebuilds it from a count and a
' first due date, and single installments are added or edited through the number, amount and
' due-date boxes. EstadoDetalle/Linea and EstadoDetalle2/Linea_2 are shared flags, where 0 means
' the next save appends a row and 2 means it overwrites the row at that 1-based line.
Imports MetroFramework.Forms
Imports MetroFramework
Imports MetroFramework.Controls
Imports MetroFramework.Drawing
Imports Funcion
Imports LaMarvin.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient

Namespace stock
Partial Public Class IngresoPTerminado
    Inherits Form

    ''------Totales
    Private Sub MakeTotales()
        ''--------------------------------------------------------------------------
        ''----Descuento
        Dim desc As Decimal = 0
        ' Totals are computed from every row of detCompra. An empty discount box counts as zero,
        ' and the discount is written back through TextoText like the other totals.
        If TxtMoneda10.Text.Length = 0 Then
            desc = 0
        Else
            desc = CDec(TxtMoneda10.Text)
        End If
        ''--------------------------------------------------------------------------
        ''-----Totales
        Dim total1 As Decimal = 0
        Dim total2 As Decimal = 0
        Dim total3 As Decimal = 0
        Dim total4 As Decimal = 0
        ''--------------------------------------------------------------------------
        Dim i As Integer
        ' Rows are counted from 1 and read at i - 1; with no rows the loop is skipped and every
        ' total is zero. Exenta plus Gravada form the subtotal, Iva the tax and cantidad the total
        ' quantity.
        For i = 1 To detCompra.Rows.Count()
            total1 += detCompra.Rows(i - 1)("Exenta")
            total2 += detCompra.Rows(i - 1)("Gravada")
            total3 += detCompra.Rows(i - 1)("Iva")
            total4 += detCompra.Rows(i - 1)("cantidad")
        Next
        ''--------------------------------------------------------------------------
        ''-----Montos
        TxtMoneda10.TextoText(desc)
        TxtMoneda9.TextoText(total1 + total2)
        TxtMoneda7.TextoText(total1)
        TxtMoneda8.TextoText(total2)
        TxtMoneda26.TextoText(total4)
        ' Only the tax sum is rounded to candecimales, and the grand total uses the rounded value:
        ' Exenta 100, Gravada 200, Iva 20.004 with 2 decimals and discount 10 gives 100 + 200 +
        ' 20.00 - 10 = 310.00.
        total3 = Math.Round(total3, candecimales)
        TxtMoneda11.TextoText(total3)
        TxtMoneda12.TextoText(total1 + total2 + total3 - desc)
    End Sub
    ''------------ Evento
    ''Ingreso
    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        ' An empty barcode box is ignored. Dashes become slashes and the text passes through
        ' Cadenas.AllTrim before the lookup, so the lookup and the later comparison with detCompra
        ' codigo use the same text.
        If TextBox9.Text.Length <> 0 Then
            TextBox9.Text = Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = Cadenas.AllTrim(TextBox9.Text.ToString)
            ' The product code is searched by barcode, restricted by company code and to active
            ' products; a result of 0 is treated as no match. The description box is cleared first
            ' so a failed lookup leaves no stale name.
            Dim codProd As Long = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1 ")
            TextBox10.Text = ""
            TextBox10.Tag = 0
            If codProd <> 0 Then
                ''-----------------------------------
                '' Estado de Detalle
                ''Validar si el Producto ya esta Ingresado
                '' 2 = modificar item 
                '' 0 = Agregar item
                If EstadoDetalle = 0 Then TxtMoneda3.Text = 1
                Dim i As Integer
                For i = 1 To detCompra.Rows.Count
                    ' In edit mode the row equal to Linea is the one being edited; it falls to the
                    ' Else branch, where the mode-0 check skips it.
                    If EstadoDetalle = 2 And i <> Linea Then
                        If detCompra.Rows(i - 1)("codigo") = TextBox9.Text Then
                            ''--------------------------------------------------------------------
                            '' Cambiar estado y linea ya que es el mismo producto pero con diferente precio
                            ''--------------------------------------------------------------------
                            EstadoDetalle = 2
                            Linea = i
                            Dim can As Decimal
                            can = detCompra.Rows(i - 1)("Cantidad")
                            Dim cantAnt As Decimal = TxtMoneda3.Text
                            TxtMoneda3.Text = can + cantAnt
                            Exit For
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detCompra.Rows(i - 1)("codigo") = TextBox9.Text Then
                                ''--------------------------------------------------------------------
                                '' Cambiar estado y linea ya que es el mismo producto pero con diferente precio
                                EstadoDetalle = 2
                                Linea = i
                                Dim can As Decimal
                                can = detCompra.Rows(i - 1)("Cantidad")
                                Dim cantAnt As Decimal = TxtMoneda3.Text
                                TxtMoneda3.Text = can + cantAnt
                                Exit For
                            End If
                        End If
                    End If
                Next
                ''-----------------------------------
                Dim ds As New DataSet
                ' The product code is kept in the barcode box's Tag. Old bindings are cleared
                ' before new ones are added, because a control cannot hold two bindings on the
                ' same property.
                TextBox9.Tag = codProd
                ''VACIAR CONTROLES
                TextBox10.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()
                TxtMoneda17.DataBindings.Clear()
                TxtMoneda30.DataBindings.Clear()
                ds.Dispose()
                ds.Clear()
                ' Each binding fills its control from the first row of the product result.
                ' TextBox10.Tag receives the product currency code, which is compared below with
                ' the document currency in TextBox6.Tag.
                ds = sentCompras.Productos_Datos(codProd, Principal.EmpCodigo)
                TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.DESPRODUCTO"))
                TxtMoneda4.DataBindings.Add(New Binding("Text", ds, "Table.ULTIMOCOSTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                TxtMoneda17.DataBindings.Add(New Binding("Text", ds, "Table.PORCENTAJEIVA"))
                TxtMoneda30.DataBindings.Add(New Binding("Text", ds, "Table.COSTOPP"))
                ' CotizacionMonedaProducto must run before the conversion, because it fills
                ' TxtMoneda15 with the rate of the product currency at the date in TextBox5.
                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                ' When the currencies differ, the last cost becomes cost × TxtMoneda15 ÷
                ' TxtMoneda1, rounded to candecimales. For example, cost 10 with TxtMoneda15 at
                ' 7000 and TxtMoneda1 at 1 gives 70000. The result is also kept in ultimoC.
                If (TextBox10.Tag) <> (TextBox6.Tag) Then ''Verificar si las monedas son iguales
                    ''----------------------------
                    Dim ultimo_cosot_recup As Decimal = TxtMoneda4.Text
                    Dim cotizacion_comp As Decimal = TxtMoneda15.Text
                    Dim cotizacion_act As Decimal = TxtMoneda1.Text
                    Dim x As Decimal
                    x = 0
                    x = ultimo_cosot_recup * cotizacion_comp
                    x = Math.Round((x / cotizacion_act), candecimales)
                    ultimoC = x
                    TxtMoneda4.Text = x
                    TxtMoneda4.TextoText(TxtMoneda4.Text)
                End If
                ' COSTOPP goes through the same conversion, rounded by sentFuncion.Ajuste, and the
                ' box is then passed through TextoSQL.
                costopro = TxtMoneda30.Text
                If (TextBox10.Tag) <> (TextBox6.Tag) Then
                    costopro = sentFuncion.Ajuste((costopro * TxtMoneda15.Text) / TxtMoneda1.Text, candecimales)
                End If
                TxtMoneda30.Text = costopro
                TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                ''VACIAR CONTROLES
                TxtMoneda4.DataBindings.Clear()
                ' Unbinding after the values are read keeps later hand edits of cost, amount and
                ' tax rate from flowing back into the product DataSet.
                TxtMoneda6.DataBindings.Clear()
                TxtMoneda17.DataBindings.Clear()
                ''SUMAR FINAL
                TxtMoneda4.TextoText(TxtMoneda4.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TxtMoneda17.TextoText(TxtMoneda17.Text)
                ' Empty quantity or cost count as 0 so the CDec calls don't fail. Quantity × cost
                ' goes to TxtMoneda5 when the tax rate is 0 and to TxtMoneda6 otherwise, and the
                ' other box is zeroed: 3 × 12.50 at rate 10 puts 37.50 in TxtMoneda6 and 0 in
                ' TxtMoneda5.
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim Cantidad As Decimal
                Dim Costo As Decimal
                Cantidad = CDec(TxtMoneda3.Text)
                Costo = CDec(TxtMoneda4.Text)
                If TxtMoneda17.Text = 0 Then
                    TxtMoneda5.TextoText(Cantidad * Costo)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoText(Cantidad * Costo)
                End If
            Else
                ' The barcode is unknown or inactive, so focus returns to the barcode box.
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        End If
    End Sub 'Codigo de Producto Final
    ''' <summary>
    ''' Fills TxtMoneda15 with the Cotizacion1Venta rate for the product currency (TextBox10.Tag) at
    ''' the date in TextBox5. Adding the binding and clearing it at once takes the value from the
    ''' first row and leaves the box unbound.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        ''CARGAR VALORES CONTROLES
        '' EJECUTAR DESDE EL PUNTERO DEL DATASET
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        ''SUMAR FINAL 
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Recomputes the line amount when the cost is edited by hand. It uses the same empty-to-zero
    ''' rule and tax-rate split as the barcode lookup.
    ''' </summary>
    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If
        Dim Cantidad As Decimal
        Dim Costo As Decimal
        Cantidad = CDec(TxtMoneda3.Text)
        Costo = CDec(TxtMoneda4.Text)
        If TxtMoneda17.Text = 0 Then
            TxtMoneda5.TextoText(Cantidad * Costo)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda5.Text = 0
            TxtMoneda6.TextoText(Cantidad * Costo)
        End If
    End Sub
    ''KeyPress
    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        ' Enter moves from the discount box to TxtMoneda11.
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TxtMoneda11.Focus()
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Leaving the discount box recalculates every total, so the grand total reflects the new
    ''' discount.
    ''' </summary>
    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub 'Descuento Final
    ''----------------------------------------------------------------------------------------------------
    '''''''''''''''metodos para form de paganza
    ''----------------------------------------------------------------------------------------------------
    '''''''''detalle de cuota
    Private Sub limpiaFormaPago()
        ' Resets the payment form: the count goes to 0 and the first due date to 30 days after the
        ' date in TextBox5, which must hold a valid date for CDate.
        NumericUpDown1.Value = 0D
        TextBox22.Text = CDate(Me.TextBox5.Text).AddDays(30)
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the single-installment editors (number, amount, due date), leaving the count,
    ''' first date and sum untouched.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' textfocus2 is a trigger: Enter in the due-date box sets it to "linea" and focuses it. On a
    ''' successful save the text becomes "agregarcuotas()". Because the second If is checked in the
    ''' same call, the editors are then cleared at once. A failed validation leaves "linea" and the
    ''' focus where agregarNuevaCuota put it.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    ''----------------------
    Private Function MakeTableFpago()
        ' Creates a fresh, empty detPaganza, replacing any earlier table and its rows. Lin and
        ' Cuota are 64-bit integers, while Importe and Vencimiento hold text, so amounts are
        ' stored in whatever format the amount box produced.
        detPaganza = New DataTable("detPaganza")
        ''--columnas de detpaganza
        Dim lin As New DataColumn("Lin", System.Type.GetType("System.Int64"))
        Dim cuota As New DataColumn("Cuota", System.Type.GetType("System.Int64"))
        Dim importe As New DataColumn("Importe", System.Type.GetType("System.String"))
        Dim vencimiento As New DataColumn("Vencimiento", System.Type.GetType("System.String"))
        ''----add
        detPaganza.Columns.Add(lin)
        detPaganza.Columns.Add(cuota)
        detPaganza.Columns.Add(importe)
        detPaganza.Columns.Add(vencimiento)
    End Function
    ''' <summary>
    ''' Saves the editors into detPaganza. In mode 2 it overwrites row Linea_2 and returns to add
    ''' mode; otherwise it appends a row whose Lin is the row count + 1. Lin therefore matches the
    ''' 1-based row position while rows are only appended.
    ''' </summary>
    Private Function MakeDataSetPaganza()
        ''-------detalle paganza
        Dim importepa As Decimal
        ' Converting the amount text to Decimal fails for non-numeric text before the table is
        ' touched.
        importepa = TxtMoneda13.Text
        ' A DataTable can belong to only one DataSet, so the table is added only when the set
        ' doesn't hold it yet; MakeTableFpago must have run first.
        If (myDataSet2.Tables.Contains("detPaganza")) = False Then
            myDataSet2.Tables.Add(detPaganza)
        End If
        TxtMoneda13.TextoText(TxtMoneda13.Text)
        ''--------------------------------------------------------------------------------------------------------------------------
        ''Cargar Cuota
        If EstadoDetalle2 = 2 Then
            ' Linea_2 is 1-based, taken from the Lin cell in DgCuotas_MouseUp.
            detPaganza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detPaganza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detPaganza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            ''---------------------------------------------------------------------------------------------------------------
            ''Grabar la linea actual
            ''---------------------------------------------------------------------------------------------------------------
            EstadoDetalle2 = 0
        Else
            Dim r2 As DataRow
            Dim lin2 As Integer
            lin2 = detPaganza.Rows.Count + 1
            r2 = detPaganza.NewRow
            ''----------------------------------------------
            r2("Lin") = lin2
            detPaganza.Rows.Add(r2)
            ' An empty installment number defaults to the line number, so the third row gets Cuota
            ' 3.
            detPaganza.Rows(lin2 - 1)("Cuota") = IIf(TxtMoneda16.Text = "", lin2, TxtMoneda16.Text)
            detPaganza.Rows(lin2 - 1)("Importe") = TxtMoneda13.Text
            detPaganza.Rows(lin2 - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function
    ''' <summary>
    ''' Builds the grid style for detPaganza; MappingName must equal the table name for the widths
    ''' and headers to apply. Clearing the grid's styles first avoids a second style with the same
    ''' mapping on repeated calls.
    ''' </summary>
    Private Function MakeDataStylePaganza()
        ''MAKE STYLE
        Dim StyleDT As New DataGridTableStyle
        StyleDT.MappingName = "detPaganza"
        StyleDT.AlternatingBackColor = Color.LightGray
        '' Creamos columnas y las asignamos al estilo de tabla
        Dim ColStyle As New DataGridTextBoxColumn
        ColStyle.MappingName = "Lin"
        ColStyle.HeaderText = "Lin"
        ColStyle.Width = 20
        StyleDT.GridColumnStyles.Add(ColStyle) ''Cabeceras
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Cuota"
        ColStyle.HeaderText = "Cuota"
        ColStyle.Width = 40
        StyleDT.GridColumnStyles.Add(ColStyle) ''Cabeceras
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Importe"
        ColStyle.HeaderText = "Importe"
        ColStyle.Width = 110
        StyleDT.GridColumnStyles.Add(ColStyle) ''Cabeceras
        ColStyle = New DataGridTextBoxColumn
        ColStyle.MappingName = "Vencimiento"
        ColStyle.HeaderText = "Vencimiento"
        ColStyle.Width = 90
        StyleDT.GridColumnStyles.Add(ColStyle) ''Cabeceras
        ''------------------------------------------------------------------------------------------------------------------------
        StyleDT.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(StyleDT)
    End Function
    ''' <summary>
    ''' Prepares the editors for the next installment after a save.
    ''' </summary>
    Private Function agregarcuotas()
        limpiardetallepago()
        TxtMoneda16.Focus()

    End Function
    ''' <summary>
    ''' Loads row Linea_2 into the editors and sets edit mode so the next save overwrites it; it
    ''' differs from CargarLinea2 only by focusing the installment number.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1)("Cuota").ToString
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1)("Importe").ToString
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1)("Vencimiento").ToString
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function
    ''' <summary>
    ''' Each failed check exits without a value, which the caller's If treats as False. The
    ''' installment number is required only when editing, because in add mode it defaults to the
    ''' line number.
    ''' </summary>
    Private Function agregarNuevaCuota()
        ''validar datos
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda16.Focus()
            Exit Function
        End If
        If EstadoDetalle2 = 2 And TxtMoneda16.Text.Length = 0 Then
            Mensaje("Ingrese numero de Cuota")
            TxtMoneda16.Focus()
            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If
        ''armar carga para datagrid
        Call MakeDataSetPaganza()
        Call MakeDataStylePaganza()
        DgCuotas.DataSource = myDataSet2.tables("detPaganza")
        Call MakeTotalesPaganzas()
        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the whole schedule, and the new DataSet and table discard earlier installments. The
    ''' total in TxtMoneda12 is split evenly, with one due date per month from the date in
    ''' TextBox22. A count of 0 gives one installment numbered 0 for the full total, and cuentacuota
    ''' records how many rows were made.
    ''' </summary>
    Private Function GeneraCuotas()
        myDataSet2 = New DataSet
        MakeTableFpago()
        Call limpiardetallepago()
        Dim i As Integer
        Dim numCuotas As Integer = CInt(NumericUpDown1.Value)
        Dim fecha As Date = CDate(TextBox22.Text)
        Dim monto As Decimal
        If numCuotas = 0 Then
            monto = TxtMoneda12.Text
        Else
            ' Each share is rounded to candecimales, so the shares can miss the total by a few
            ' units of the last decimal; the correction below handles that.
            monto = Math.Round((TxtMoneda12.Text) / numCuotas, candecimales)
        End If
        Dim suma As Decimal
        If numCuotas = 0 Then
            ' With numCuotas = 0 this loop runs once, for i = 0.
            For i = 0 To numCuotas
                TxtMoneda16.Text = i
                ' The editors act as scratch fields that MakeDataSetPaganza reads and then clears.
                ' Rows are appended only while EstadoDetalle2 is 0.
                TxtMoneda13.Text = monto
                TextBox25.Text = fecha
                fecha = fecha.AddMonths(1)
                suma = suma + monto
                Call MakeDataSetPaganza()
                Call limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For i = 1 To numCuotas
                TxtMoneda16.Text = i
                TxtMoneda13.Text = monto
                TextBox25.Text = fecha
                fecha = fecha.AddMonths(1)
                suma = suma + monto
                Call MakeDataSetPaganza()
                Call limpiardetallepago()
            Next
            cuentacuota = numCuotas
        End If
        ''--------------------
        If suma > 0 Then
            ' An excess is taken off the last installment, and a shortfall is added to the first.
            ' With 2 decimals, total 100 in 3 gives 33.33 each and sum 99.99, so the first becomes
            ' 33.34. Total 200 gives 66.67 each and sum 200.01, so the last becomes 66.66. The
            ' amount box formats the corrected value before it is stored back.
            Dim totalfac As Decimal = TxtMoneda12.Text
            If suma <> totalfac Then
                If suma > totalfac Then
                    TxtMoneda13.Text = detPaganza.Rows(numCuotas - 1)("Importe") - (suma - totalfac)
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(numCuotas - 1)("Importe") = TxtMoneda13.Text
                Else
                    TxtMoneda13.Text = detPaganza.Rows(0)("Importe") + (totalfac - suma)
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                ' The scratch amount box is blanked, and the sum is recounted from the stored rows
                ' for TxtMoneda14.
                TxtMoneda13.Text = " "
                suma = Nothing
                For i = 1 To numCuotas
                    suma = suma + detPaganza.Rows(i - 1)("Importe")
                Next
            End If
        End If
        Call MakeDataStylePaganza()
        DgCuotas.DataSource = myDataSet2.tables("detPaganza")
        TxtMoneda14.Text = suma
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Function
    ''metodo key press
    Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
        ' Enter in the due-date box hands off to the textfocus2 trigger, which saves the
        ' installment.
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter on the first due date moves to the accept button.
    ''' </summary>
    Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then btAceptar.Focus()
        If Key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Only digits, Enter and Backspace reach the count box; any other key becomes 0 and is
    ''' swallowed. Enter moves to the first due date. NumericUpDown1_Validated is called on every
    ''' key press, with the key event as its argument.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Letras As Object = "0123456789" & Chr(13) & Chr(8)
        If InStr(Letras, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then TextBox22.Focus()
        End If
        If Key = 0 Then e.Handled = True
        NumericUpDown1_Validated(sender, e)
    End Sub
    ''' <summary>
    ''' Clicking a grid row loads that installment for editing: the hit-test row is selected, and
    ''' column 0 (Lin) gives Linea_2. Any exception in this block is caught and ignored.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim Gr As DataGrid
            Gr = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = Gr.HitTest(e.X, e.Y)
            Linea_2 = Me.DgCuotas.Item(hti.Row, 0)
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch ex As Exception
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Loads row Linea_2 into the editors, focuses the amount and sets EstadoDetalle2 to 2, so the
    ''' next save overwrites this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1)("Cuota").ToString
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1)("Importe").ToString
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1)("Vencimiento").ToString
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub
    '''metodos para form de paganza txtmoneda16
    Private Sub txtmoneda16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        ' Enter chains the installment editors from number to amount to due date, whose own Enter
        ' saves the line.
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TxtMoneda13.Focus()
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then Me.TextBox25.Focus()
        If Key = 0 Then e.Handled = True
    End Sub
    ''-------------FIN ---------------------------------------------------------------------------------------------------
    ''-------------------------------------------------------------------------------------------------------------------
End Class
End Namespace
