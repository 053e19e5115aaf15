' Adds product lines to the sale and builds the installment schedule for this point-of-sale form.
' A validated barcode is looked up and the product's data is loaded into the amount boxes. The
' handler then sets a price, checks the product's stock at the branch, and writes the line
' subtotal. Installments live in the detCobranza table inside myDataSet2. GeneraCuotas rebuilds
' that table from a count, a total and a first due date. Manual entry goes from Enter in TextBox25
' through textfocus2 into agregarNuevaCuota. The pairs EstadoDetalle/Linea and
' EstadoDetalle2/Linea_2 record whether the next write edits an existing 1-based row (state 2) or
' adds a new one (state 0).
Imports Funcion.Cadenas
Imports Funcion.Fechas
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic

Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the barcode box passes validation. Empty text ends entry and moves the focus on.
    ''' An unknown code clears the detail. A known code fills quantity, price and subtotal for the
    ''' line.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim codproducto As Long
        If TextBox9.Text <> "" Then
            ' Dashes become slashes before trimming, so "12-34" is looked up as "12/34" in
            ' CODIGOBARRA.
            TextBox9.Text = Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = AllTrim(TextBox9.Text.ToString)
            ' Validar_Tabla returns the matching CODPRODUCTO, and the code below treats zero as
            ' "not found".
            codproducto = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If codproducto <> 0 Then
                ' Only a warning, and the line is still processed. The limit is 12 rows when
                ' TxtMoneda17 is above zero, 13 rows when it is zero, and the check applies only
                ' when adding a new line (EstadoDetalle 0).
                If ((detVentasPunto.Rows.Count = 12 And TxtMoneda17.Text > 0) Or (detVentasPunto.Rows.Count = 13 And TxtMoneda17.Text = 0)) And EstadoDetalle = 0 Then
                    Mensaje("Ha llegado al lìmite de lineas para emitir FACTURA," & vbCrLf & " si continua debe emitir TICKET !!!")
                End If
                Dim cantidaddetalleEncontrada As Decimal
                Dim cantidadMasuno As Decimal
                ' A new line starts with quantity 1. In edit mode (2), the quantity already in
                ' TxtMoneda3 is kept and used below.
                If EstadoDetalle = 0 Then
                    Dim masUno As Decimal = 1
                    TxtMoneda3.Text = masUno
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
                ' Looks for an existing row with the same code, so that scanning a product again
                ' adds to its quantity instead of creating a duplicate line. In edit mode the row
                ' being edited (Linea) is skipped. Example: row 3 holds quantity 2 and TxtMoneda3
                ' holds 1, so Linea becomes 3 and TxtMoneda3 becomes 3.
                For i As Integer = 1 To detVentasPunto.Rows.Count
                    If EstadoDetalle = 2 And i <> Linea Then
                        If detVentasPunto.Rows(i - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = i
                            cantidaddetalleEncontrada = detVentasPunto.Rows(i - 1)("Cantidad")
                            cantidadMasuno = TxtMoneda3.Text
                            TxtMoneda3.Text = cantidaddetalleEncontrada + cantidadMasuno
                            Exit For
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detVentasPunto.Rows(i - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = i
                            cantidaddetalleEncontrada = detVentasPunto.Rows(i - 1)("Cantidad")
                            cantidadMasuno = TxtMoneda3.Text
                            TxtMoneda3.Text = cantidaddetalleEncontrada + cantidadMasuno
                            Exit For
                        End If
                    End If
                Next

                Dim ds1 As New DataSet
                Dim ds2 As New DataSet
                TextBox9.Tag = codproducto
                ds1.Dispose()
                ds1.Clear()
                ' Productos_Datos gets the product's row for the company, customer type and the
                ' TextBox17 and TextBox6 tags. The bindings below read its table named "Table".
                ds1 = sentVentasPunto.Productos_Datos(codproducto, EmpCodigo, TextBox17.Tag, tipocliente, TextBox6.Tag)
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                ' The description goes to TextBox10.Text and the currency code to its Tag. Last
                ' cost, VAT percent, VAT coefficient, discount and average cost go to
                ' TxtMoneda18-21 and TxtMoneda33.
                TextBox10.DataBindings.Add(New Binding("Text", ds1, "Table.DESPRODUCTO"))

                TextBox10.DataBindings.Add(New Binding("Tag", ds1, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", ds1, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", ds1, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", ds1, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", ds1, "Table.PORCENTAJEDESCUENTO"))
                TxtMoneda33.DataBindings.Add(New Binding("Text", ds1, "Table.COSTOPROMEDIO"))
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                DecimalCotizacionProducto()
                ' TextoSQL is applied to each loaded value only after DecimalCotizacionProducto
                ' has run.
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                TxtMoneda4.Text = 0
                ' Code "999" is a free-price item, so the price box is unlocked and focused for
                ' typing. For other codes, a customer type numbered "CPER" gets COSTOPP, or
                ' ULTIMOCOSTO when COSTOPP is zero. All other customer types go through
                ' SugerirPrecio.
                If TextBox9.Text <> "999" Then
                    If Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, EmpCodigo) = "CPER" Then
                        Dim porPercentaje As Decimal = TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo)
                        If porPercentaje = 0 Then
                            porPercentaje = TraeImporte("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo)
                        End If
                        ' Example: COSTOPP is 0, ULTIMOCOSTO is 12.3456 and canDecimales is 2, so
                        ' the price becomes 12.35.
                        porPercentaje = Math.Round(porPercentaje, canDecimales)
                        TxtMoneda4.Text = porPercentaje
                    Else
                        SugerirPrecio(codproducto)
                    End If
                Else
                    TxtMoneda4.Enabled = True
                    TxtMoneda4.ReadOnly = False
                    TxtMoneda4.Focus()
                End If
                ' The price at this point becomes precioventalista. The ModificaPrecio = 2 checks
                ' later refuse any price below it.
                precioventalista = TxtMoneda4.Text
                codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()
                ' When TextBox11 is 1 and the customer is not CPER, the price is multiplied by the
                ' VAT coefficient and rounded to a whole number. Example: 100 × 1.21 gives 121.
                ' Math.Round sends midpoints to the even number, so 120.5 gives 120.
                If TextBox11.Text = 1 And Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, EmpCodigo) <> "CPER" Then
                    Dim precioCondecimales As Decimal
                    Dim preciodecimales As Decimal = TxtMoneda4.Text
                    Dim piva As Decimal
                    If CALCIVA = 0 Then
                        piva = TxtMoneda19.Text
                    Else
                        piva = TxtMoneda22.Text
                    End If
                    precioCondecimales = Math.Round(preciodecimales * TxtMoneda20.Text, 0)
                    TxtMoneda4.TextoSQL(CStr(precioCondecimales))
                End If
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                Dim respPermiteStockNegativo As String = "999"
                ' Checks branch stock only while StockNegativo is 0. Each of three cases shows an
                ' error after agregarNuevoDetalle and returns focus to the barcode: zero stock, a
                ' quantity above stock (stock 2, quantity 3), or no stock row at all. The method
                ' does not stop here, so the subtotal step below still runs.
                dr = sentVentasPunto.Producto_Sucursal(TextBox9.Tag, SucCodigo)
                Dim Cantidadventas As Decimal
                Dim cantProducto As Decimal
                Cantidadventas = TxtMoneda3.Text
                If dr.HasRows = True Then
                    Do While dr.Read
                        cantProducto = dr("cantidad")
                        If cantProducto = 0 And StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        Else
                            If Cantidadventas > cantProducto And StockNegativo = 0 Then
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
                ' dr is a shared field, so the reader is closed before the method goes on.
                dr.Close()
                ' The subtotal is computed only while the save button is enabled and its caption
                ' is "&Grabar" or "&GrabarMod.". An empty quantity or price counts as 0.
                If cmdGrabar.Enabled Then
                    If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                        Dim cantI As Decimal
                        Dim precioI As Decimal
                        Dim total As Decimal
                        If TxtMoneda3.Text.Length = 0 Then
                            TxtMoneda3.Text = 0
                        End If
                        If TxtMoneda4.Text.Length = 0 Then
                            TxtMoneda4.Text = 0
                        End If
                        cantI = TxtMoneda3.Text
                        precioI = TxtMoneda4.Text
                        ' ModificaPrecio = 2 sets a price floor. Example: the list price is 50 and
                        ' the user typed 45, so both the box and the subtotal use 50.
                        If ModificaPrecio = 2 Then
                            If precioI < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.Text = precioventalista
                                precioI = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If
                        ' Quantity × price goes to TxtMoneda5 when the VAT percent is zero and to
                        ' TxtMoneda6 otherwise. The other box is set to 0, so a line never counts
                        ' in both. Example: 3 × 12.50 = 37.50.
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoText(CStr(CDec(cantI * precioI)))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoText(CStr(CDec(cantI * precioI)))
                        End If
                    End If
                End If
            Else
                ' A code with no matching product clears the detail fields before the message is
                ' shown.
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            ' With lines present, focus goes to the payment button if it is enabled, TextBox13 is
            ' zero and no payment forms exist. Otherwise focus goes to save. With no lines, focus
            ' stays on the barcode box.
            limpiarDetalle()
            If detVentasPunto.Rows.Count <> 0 Then
                If cmdCobro.Enabled = True And Val(TextBox13.Text) = 0 And dtFormaCobro.Rows.Count = 0 Then
                    cmdCobro.Focus()
                Else
                    cmdGrabar.Focus()
                End If
            Else
                TextBox9.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the subtotal after the price is typed by hand. It uses the same price floor and
    ''' VAT-split rules as the barcode handler, then copies TxtMoneda1 into cotizacionMP.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda32.Text.Length = 0 Then
                    TxtMoneda32.Text = 0
                End If
                Dim cantI As Decimal
                Dim precioI As Decimal
                Dim mermaI As Decimal
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                cantI = TxtMoneda3.Text
                precioI = TxtMoneda4.Text
                mermaI = TxtMoneda32.Text
                If ModificaPrecio = 2 Then
                    If precioI < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precioI = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(cantI * precioI)

                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantI * precioI)
                End If
                cotizacionMP = TxtMoneda1.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        ' A zero character is marked handled so the box does not process it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Totals are recomputed each time this value is validated.
    ''' </summary>
    Private Sub txtmoneda10_Validated(sender As Object, e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets the whole installment entry area (count, per-installment number, amount, total, first
    ''' due date and due date) and returns focus to the count selector.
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
    ''' Clears only the per-installment fields (number, amount and due date) and leaves the count
    ''' and first due date alone.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' textfocus2 works as a relay, and its Text names the action to run. "linea" saves the typed
    ''' installment. If amount and date are still filled afterwards, the text becomes
    ''' "agregarcuotas()", and the second If in this same call clears the fields for the next entry.
    ''' If validation failed, the text stays "linea" and focus is on the missing field.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            If TxtMoneda13.Text.Length <> 0 And TextBox25.Text.Length <> 0 Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Replaces detCobranza with an empty table, so it must run before MakeDataSetCobranza adds
    ''' rows. Lin and Cuota are Long columns, while Importe and Vencimiento hold text.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim lin As New DataColumn("Lin", GetType(Long))
        Dim cuota As New DataColumn("Cuota", GetType(Long))
        Dim importe As New DataColumn("Importe", GetType(String))
        Dim vencimiento As New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(lin)
        detCobranza.Columns.Add(cuota)
        detCobranza.Columns.Add(importe)
        detCobranza.Columns.Add(vencimiento)
    End Function

    ''' <summary>
    ''' Adds detCobranza to myDataSet2 the first time. In state 2 it overwrites row Linea_2
    ''' (1-based) from the fields and resets the edit state. Otherwise it appends a row numbered
    ''' Count + 1, and Cuota takes that number when TxtMoneda16 is empty. Example: with 3 rows and
    ''' an empty number, the new row gets Lin 4 and Cuota 4.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        Dim rowNew As DataRow
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim Specimen As Long
            Specimen = detCobranza.Rows.Count + 1
            rowNew = detCobranza.NewRow()
            rowNew("Lin") = Specimen
            detCobranza.Rows.Add(rowNew)
            detCobranza.Rows(Specimen - 1)("Cuota") = IIf(TxtMoneda16.Text = "", Specimen, TxtMoneda16.Text)
            detCobranza.Rows(Specimen - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Specimen - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function

    ''' <summary>
    ''' The MappingName must equal the table name "detCobranza" for the style to apply. Lin is
    ''' hidden with width 0. The styles are cleared first, so repeated calls do not stack.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim dsDetalle As New DataGridTableStyle
        dsDetalle.MappingName = "detCobranza"
        dsDetalle.AlternatingBackColor = Color.LightGray

        Dim cForma As DataGridTextBoxColumn = New DataGridTextBoxColumn
        cForma.MappingName = "Lin"
        cForma.HeaderText = "Lin"
        cForma.Width = 0
        dsDetalle.GridColumnStyles.Add(cForma)

        cForma = New DataGridTextBoxColumn
        cForma.MappingName = "Cuota"
        cForma.HeaderText = "Cuota"
        cForma.Width = 50
        dsDetalle.GridColumnStyles.Add(cForma)

        cForma = New DataGridTextBoxColumn
        cForma.MappingName = "Importe"
        cForma.HeaderText = "Importe"
        cForma.Width = 100
        dsDetalle.GridColumnStyles.Add(cForma)

        cForma = New DataGridTextBoxColumn
        cForma.MappingName = "Vencimiento"
        cForma.HeaderText = "Vencimiento"
        cForma.Width = 100
        dsDetalle.GridColumnStyles.Add(cForma)
        dsDetalle.SelectionBackColor = Color.PaleGreen

        DgCuotas.ReadOnly = True

        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(dsDetalle)
    End Function


    ''' <summary>
    ''' Only prepares the fields for the next manual installment, and no row is written here.
    ''' </summary>
    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()

    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the fields and sets state 2, so the next agregarNuevaCuota overwrites
    ''' that row instead of appending. Linea_2 must be 1-based and within the rows.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Requires an amount and a due date, while the installment number may be empty. On success it
    ''' writes the row, restyles and rebinds the grid, and recomputes totals.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        ElseIf TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            MakeTotalesCobranza()
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the schedule from scratch with a new dataset, a new table and a reset edit state.
    ''' CDate turns TextBox22 into the first due date and fails on text that is not a date.
    ''' </summary>
    Private Function GeneraCuotas()
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()
        Dim and1 As Integer
        Dim vencimiento As Date = CDate(TextBox22.Text)
        Linea_2 = 0
        EstadoDetalle2 = 0
        Dim HastaCuotas As Integer
        Dim cuotas1 As Integer = CInt(NumericUpDown1.Value)
        Dim Importecuota As Decimal
        Dim TotalC As Decimal
        Dim Totaldiv As Decimal
        ' A count of 0 gives a single installment numbered 0 that carries the whole total: the
        ' loop runs once from 0 to 0 and cuentacuota becomes 1.
        If cuotas1 = 0 Then
            Totaldiv = TxtMoneda12.Text
            Importecuota = Totaldiv
        Else
            Totaldiv = TxtMoneda12.Text
            ' Example: a total of 100, 3 installments and canDecimales 2 give 33.33 each.
            Importecuota = Math.Round(Totaldiv / cuotas1, canDecimales)
        End If
        If cuotas1 = 0 Then
            HastaCuotas = cuotas1
            For and1 = 0 To HastaCuotas
                TxtMoneda16.Text = and1
                TxtMoneda13.Text = Importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = vencimiento
                ' Each next due date is frecuencia days later, so with 30 the dates fall on day 0,
                ' 30 and 60.
                vencimiento = vencimiento.AddDays(CDbl(frecuencia))
                TotalC = TotalC + Importecuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            HastaCuotas = cuotas1
            For and1 = 1 To HastaCuotas
                TxtMoneda16.Text = and1
                TxtMoneda13.Text = Importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = vencimiento
                vencimiento = vencimiento.AddDays(CDbl(frecuencia))
                TotalC = TotalC + Importecuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = cuotas1
        End If

        ' Puts the rounding difference into one row. If the sum is short, the first row gets the
        ' difference: 3 × 33.33 = 99.99 against 100, so row 1 becomes 33.34. If the sum is over,
        ' the last row loses it: 200 / 3 gives 66.67 each, the sum is 200.01, so row 3 becomes
        ' 66.66. TotalC is then summed again from the grid.
        If TotalC > 0 Then
            Dim redondeo As Decimal
            Dim redondeonew As Decimal
            Dim importeGrilla As Decimal
            redondeo = TxtMoneda12.Text
            If TotalC <> redondeo Then
                If TotalC > redondeo Then
                    importeGrilla = detCobranza.Rows(cuotas1 - 1)("Importe")
                    redondeonew = TotalC - redondeo
                    TxtMoneda13.Text = importeGrilla - redondeonew
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(cuotas1 - 1)("Importe") = TxtMoneda13.Text
                Else
                    importeGrilla = detCobranza.Rows(0)("Importe")
                    redondeonew = redondeo - TotalC
                    TxtMoneda13.Text = importeGrilla + redondeonew
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                TotalC = 0
                For and1 = 1 To cuotas1
                    importeGrilla = detCobranza.Rows(and1 - 1)("Importe")
                    TotalC = TotalC + importeGrilla
                Next
            End If
        End If
        ' The grid is styled and bound once after all rows exist, and TxtMoneda14 shows the
        ' schedule total.
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        TxtMoneda14.Text = CDec(TotalC)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    'Esta funcion detecta cuando se presiona enter para el tab 2
    ' si se preciono enter se pasa el focus al tecxt 3 donde hace la funcion de agregar cuotas
    Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        ' A zero character is marked handled so the box does not process it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter in the first-due-date box moves focus to btAceptar.
    ''' </summary>
    Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            btAceptar.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
