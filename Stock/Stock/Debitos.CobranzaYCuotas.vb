' Expands scanned barcodes and prices a sale line in the Debitos form, and builds the installment
' schedule for the voucher total. Installments live in detCobranza inside myDataSet2 and are shown
' in DgCuotas. GeneraCuotas creates them from the count, first due date and frequency, while
' manual entry and editing pass through the text boxes into MakeDataSetCobranza. Linea_2 and
' EstadoDetalle2 are shared: a grid click selects a row and enters edit mode, and the next commit
' overwrites that row and leaves edit mode. btAceptar accepts the schedule only when its sum in
' TxtMoneda14 equals the total in TxtMoneda12, and the other handlers move focus and check dates
' and rates.
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expands a weighed-item barcode typed in TextBox9. With the "20" prefix, positions 2–6 hold
    ''' the product code and positions 7–11 hold a quantity in thousandths. Example: "2012345015007"
    ''' gives product "12345" and quantity 1.5 (01500 / 1000). Any other prefix leaves the text as
    ''' it is. The text needs at least 7 characters (12 with the "20" prefix), or Substring throws.
    ''' </summary>
    Private Sub CodigoBarra()
        Dim strcodigo = TextBox9.Text
        Dim strcodproducto = strcodigo.Substring(2, 5)
        Dim op = strcodigo.Substring(0, 2)
        If op = "20" Then
            Dim stritem = strcodigo.Substring(7, 5)
            ' The implicit string-to-Decimal conversion needs the five characters to be numeric;
            ' anything else throws here.
            Dim decitem As Decimal = stritem
            decitem = decitem / 1000
            ' Replaces the scanned text with the bare product code, so TextBox9_Validated below
            ' receives the code rather than the whole barcode.
            TextBox9.Text = strcodproducto
            TxtMoneda3.TextoSQL(decitem)
            ' Calls both Validated handlers directly, product code before quantity, passing
            ' Nothing for sender and event args.
            TextBox9_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            ' A quantity left empty by those handlers means the line was rejected: the detail is
            ' cleared and the cursor returns to the code field.
            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
            Else
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the line amount when the price field is left, but only in the add or modify state
    ''' (save button enabled and captioned "&amp;Grabar" or "&amp;GrabarMod."). Blank quantity,
    ''' discount and price are first set to 0, so the Decimal conversions below don't fail on empty
    ''' text.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda29.Text.Length = 0 Then TxtMoneda29.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cantidad, precio, DescuentoP, IvaP, DescuentoE, IvaE As Decimal
                Dim op As Integer
                Dim CantEnvase, CantOriginal As Decimal
                ' If the product code is already in detVentas, the entered quantity is added to
                ' the first matching row's quantity: 2 already loaded plus 3 entered shows 5 in
                ' TxtMoneda3. The loop index is 1-based, hence op - 1.
                Dim cc = detVentas.Rows.Count
                For op = 1 To cc
                    If detVentas.Rows(op - 1)("codigo") = TextBox9.Text Then
                        CantEnvase = detVentas.Rows(op - 1)("Cantidad")
                        CantOriginal = TxtMoneda3.Text
                        TxtMoneda3.Text = CantEnvase + CantOriginal
                        Exit For
                    End If
                Next
                cantidad = TxtMoneda3.Text
                precio = TxtMoneda4.Text
                DescuentoP = Me.TxtMoneda29.Text
                Dim Subtotal As Decimal
                ' With ModificaPrecio = 2 the price may not fall below precioventalista. A lower
                ' price is replaced by the list price, and the calculation continues with that
                ' value.
                If ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        Me.TxtMoneda4.Focus()
                    End If
                End If
                ' TxtMoneda19 chooses the target field and the rounding. At 0 the line total is
                ' rounded once, into TxtMoneda5; otherwise the per-unit discount is rounded first,
                ' into TxtMoneda6. Example with quantity 1, price 10.05, 10% and two decimals:
                ' here 9.045 rounds to 9.04, while the other branch gives 10.05 - 1.00 = 9.05,
                ' because Math.Round sends halves to the even digit.
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round((cantidad * (precio - (precio * DescuentoP / 100))), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * (precio - Math.Round((precio * DescuentoP / 100), canDecimales)), canDecimales))
                    Subtotal = Math.Round((cantidad * (precio - (precio * DescuentoP / 100))), canDecimales)

                End If
                ' The rate from TxtMoneda1 is kept in cotizacionMP. Price times rate must be
                ' positive: a zero price, or a zero or negative rate, clears the line and returns
                ' to the code field.
                cotizacionMP = TxtMoneda1.Text
                If Not (precio * cotizacionMP > 0) Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtMoneda11. Asc returns 0 only for a NUL character, and that character is
    ''' swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Leaving TxtMoneda10 recalculates the totals through MakeTotales.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Resets the whole installment panel (count, amounts, first due date and frequency) and puts
    ''' the cursor on the count.
    ''' </summary>
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()
    End Sub
    ''' <summary>
    ''' Clears only the three single-installment editors (number, amount, due date) and leaves the
    ''' schedule settings untouched.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    ''' <summary>
    ''' textfocus2 works as a relay whose Text is a state tag. Enter in TextBox25 sets "linea" and
    ''' focuses it. If agregarNuevaCuota commits the row, the tag becomes "agregarcuotas()", and the
    ''' second If in this same call clears the editors and returns to the number field. On a failed
    ''' check agregarNuevaCuota returns Nothing, which tests False, so the tag stays "linea" and
    ''' nothing more happens.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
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
    ''' <summary>
    ''' Builds a fresh, empty detCobranza and stores it in the shared field. It is not attached to
    ''' myDataSet2 until MakeDataSetCobranza runs. Importe and Vencimiento are kept as text, exactly
    ''' as taken from the editors.
    ''' </summary>
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim cLin As New DataColumn("Lin", GetType(Long))
        Dim cCuota As New DataColumn("Cuota", GetType(Long))
        Dim cImporte As New DataColumn("Importe", GetType(String))
        Dim cVencimiento As New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(cLin)
        detCobranza.Columns.Add(cCuota)
        detCobranza.Columns.Add(cImporte)
        detCobranza.Columns.Add(cVencimiento)
    End Function
    ''' <summary>
    ''' Commits the editors into detCobranza. In edit mode (EstadoDetalle2 = 2) the row at Linea_2
    ''' is overwritten and edit mode ends; otherwise a new row is appended.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If Me.myDataSet2.Tables.Contains("detCobranza") = False Then
            Me.myDataSet2.Tables.Add(detCobranza)
        End If
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            ' Lin is the 1-based row position, so the third row gets 3. Rows here are only
            ' appended or overwritten, which keeps Lin equal to the row index plus one, as the
            ' grid click handler requires. A blank installment number falls back to Lin.
            Dim op As Integer = detCobranza.Rows.Count + 1
            Dim row2 As DataRow
            row2 = detCobranza.NewRow
            row2("Lin") = op
            detCobranza.Rows.Add(row2)
            detCobranza.Rows(op - 1)("Cuota") = IIf(TxtMoneda16.Text = "", op, TxtMoneda16.Text)
            detCobranza.Rows(op - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(op - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function
    ''' <summary>
    ''' Replaces the grid's table style. Lin gets width 0, which hides it but keeps it as column 0,
    ''' where DgCuotas_MouseUp reads Linea_2.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim tsTable2 As New DataGridTableStyle
        tsTable2.MappingName = "detCobranza"
        tsTable2.AlternatingBackColor = Color.LightGray
        Dim csTextCol As DataGridTextBoxColumn
        csTextCol = New DataGridTextBoxColumn
        csTextCol.MappingName = "Lin"
        csTextCol.HeaderText = "Lin"
        csTextCol.Width = 0
        tsTable2.GridColumnStyles.Add(csTextCol)

        csTextCol = New DataGridTextBoxColumn
        csTextCol.MappingName = "Cuota"
        csTextCol.HeaderText = "Cuota"
        csTextCol.Width = 50
        tsTable2.GridColumnStyles.Add(csTextCol)

        csTextCol = New DataGridTextBoxColumn
        csTextCol.MappingName = "Importe"
        csTextCol.HeaderText = "Importe"
        csTextCol.Width = 100
        tsTable2.GridColumnStyles.Add(csTextCol)

        csTextCol = New DataGridTextBoxColumn
        csTextCol.MappingName = "Vencimiento"
        csTextCol.HeaderText = "Vencimiento"
        csTextCol.Width = 100
        tsTable2.GridColumnStyles.Add(csTextCol)
        tsTable2.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so rows change only through the editors and MakeDataSetCobranza.
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(tsTable2)
    End Function
    ''' <summary>
    ''' Prepares the editors for the next manual installment after one has been committed.
    ''' </summary>
    Private Function agregarcuotas()

        Limpiardetallepago()
        TxtMoneda16.Focus()

    End Function
    ''' <summary>
    ''' Loads the row the same way as CargarLinea2 but puts the cursor on the installment number
    ''' instead of the amount. Both enter edit mode, so the next commit overwrites that row.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")

        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function
    ''' <summary>
    ''' Needs an amount and then a due date; the first missing field gets a message and the focus.
    ''' On success it commits the row, restyles and rebinds the grid and refreshes the totals. Only
    ''' this path returns True.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        Else
            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                TextBox25.Focus()
            Else
                MakeDataSetCobranza()
                MakeDataStyleCobranza()

                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                MakeTotalesCobranza()
                Return True
            End If
        End If

    End Function
    ''' <summary>
    ''' Rebuilds the schedule from scratch with a new dataset and table, so earlier rows and any
    ''' pending edit are lost. The total in TxtMoneda12 is split into NumericUpDown1 equal rounded
    ''' installments. The first falls due on TextBox22 and each later one TextBox26 days after the
    ''' previous. A count of 0 produces one installment, numbered 0, for the whole total, and sets
    ''' cuentacuota to 1.
    ''' </summary>
    Private Function GeneraCuotas()
        myDataSet2 = New DataSet()
        MakeTableFpago()
        Limpiardetallepago()
        Dim j As Integer
        Dim NumCuota As Integer = Convert.ToInt32(NumericUpDown1.Value)
        Dim FechaVen As Date = TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        frecuencia = TextBox26.Text
        Dim ImporteCuota As Decimal
        Dim ajuste As Decimal
        If NumCuota = 0 Then
            ImporteCuota = TxtMoneda12.Text
        Else
            ajuste = TxtMoneda12.Text
            ' Example with total 100, three installments and two decimals: each installment is
            ' 33.33.
            ImporteCuota = Math.Round(ajuste / NumCuota, canDecimales)
        End If

        Dim suma As Decimal
        If NumCuota = 0 Then
            For j = 0 To NumCuota
                TxtMoneda16.Text = j
                TxtMoneda13.Text = ImporteCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = FechaVen
                FechaVen = FechaVen.AddDays(frecuencia)
                suma = suma + ImporteCuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            ' Each pass fills the editors and appends through MakeDataSetCobranza, the same path
            ' as manual entry. EstadoDetalle2 was reset above, so every call appends.
            For j = 1 To NumCuota
                TxtMoneda16.Text = j
                TxtMoneda13.Text = ImporteCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = FechaVen
                FechaVen = FechaVen.AddDays(frecuencia)
                suma = suma + ImporteCuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = NumCuota
        End If

        ' Rounding can leave the sum a few cents off, and one installment absorbs the difference.
        ' With 100 in three, 99.99 is 0.01 short, so 33.33 + 0.01 = 33.34 is written into the
        ' first row. With 200 in three, 66.67 each sums to 200.01, and the last row drops to
        ' 66.66. With a count of 0 the single row equals the total, so this step is skipped and
        ' row NumCuota - 1 is never read.
        If suma > 0 Then
            Dim vt As Decimal = TxtMoneda12.Text
            If suma <> vt Then
                If suma > vt Then
                    ajuste = detCobranza.Rows(NumCuota - 1)("Importe")
                    TxtMoneda13.Text = ajuste - (suma - vt)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(NumCuota - 1)("Importe") = TxtMoneda13.Text
                Else
                    ajuste = detCobranza.Rows(NumCuota - 1)("Importe")
                    TxtMoneda13.Text = ajuste + (vt - suma)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                ' The displayed sum is recomputed from the stored rows after the adjustment.
                suma = 0
                For j = 1 To NumCuota
                    ajuste = detCobranza.Rows(j - 1)("Importe")
                    suma = suma + ajuste
                Next
            End If

        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        ' TxtMoneda14 holds the schedule sum that btAceptar compares with TxtMoneda12.
        TxtMoneda14.Text = suma
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    ''' <summary>
    ''' Enter on a due date hands control to the textfocus2 relay, which tries to commit the
    ''' installment.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the first due date moves focus to the Accept button.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            btAceptar.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only digits, Enter and Backspace reach the count; any other key is mapped to 0 and
    ''' swallowed. Enter moves on to the frequency field.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strValidChars As Object

        strValidChars = "0123456789" & Chr(13) & Chr(8)
        ' 13=Tecla intro
        ' 8=Tecla retroceso
        If InStr(strValidChars, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox26.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking a grid row loads it for editing. Linea_2 comes from the hidden Lin column (column
    ''' 0), not from the hit-test row index. Any exception in the hit test, the lookup or the
    ''' loading is swallowed without a message.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Dim g As DataGrid
        Dim ht As DataGrid.HitTestInfo
        Try
            g = sender
            ht = g.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(ht.Row, 0)
            DgCuotas.Select(ht.Row)
            CargarLinea2()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Loads row Linea_2 into the editors with the cursor on the amount and sets EstadoDetalle2 =
    ''' 2. The next commit through MakeDataSetCobranza then overwrites this row instead of
    ''' appending.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Enter leads through the installment editors in order: number, then amount, then due date.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TextBox25.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' CargarFormaPago starts at 3 (accepted), and each failed check lowers it to 2. Both checks
    ''' always run, so one click can show both messages. Only at 3 is the panel hidden and focus
    ''' sent to the save button.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        Dim cf As Integer = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " + TextBox4.Text + " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        'chequeo que la suma de las cuotas coincida con el total factura a cobrar
        Dim imp1, imp2 As Decimal
        ' Both texts are converted to Decimal, so they must hold numbers for the comparison to
        ' run.
        imp1 = TxtMoneda14.Text
        imp2 = TxtMoneda12.Text
        If imp1 <> imp2 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes the panel without any checks. In new-record mode ("&amp;Grabar") the schedule is
    ''' discarded, and a new dataset and empty table replace the old ones. Edit mode is cleared in
    ''' either case.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()
        If cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            MakeTableFpago()
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        cuotas()
    End Sub
    ''' <summary>
    ''' Runs when the installment option is chosen. With ControlLimite = 1 it only warns and does
    ''' not block when the balance plus this document, converted by the rate, exceeds the limit.
    ''' Example: totalsaldo 1000, total 200 and rate 5 give 2000 against a limit of 1500.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked = True Then

            If ControlLimite = 1 Then
                Dim VTV As Decimal = 0
                Dim importe As Decimal
                Dim cotiz As Decimal
                cotiz = 0
                cotiz = TxtMoneda1.Text
                importe = TxtMoneda12.Text
                VTV = totalsaldo + importe * cotiz
                If VTV > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If

            PrimerVencimiento()

            ' An existing schedule (cuentacuota > 0) is kept and its count shown. cuentacuota = 1
            ' shows 0 at first, then the check below turns 0 into 1 and sets the frequency to 30
            ' days. With no schedule the cursor goes to the count.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If
            If NumericUpDown1.Value = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If
        End If
    End Sub
    ''' <summary>
    ''' These KeyDown handlers form one arrow-key chain over the header fields: txtNumSucursal,
    ''' TextBox3, TextBox4, TextBox5, TextBox6, TxtMoneda1, TxtMoneda2, TextBox2, TextBox7.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
        ' F10 in TextBox3 calls CargarPedido; Handled stops the key from being processed further.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A valid date is normalized by converting it and writing it back as text in the current
    ''' culture's format. A blank field is not a date, so it gets both messages. The value is copied
    ''' to TextBox28 even when it is invalid.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If IsDate(TextBox5.Text) = True Then
            TextBox5.Text = CDate(TextBox5.Text)
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox5.Focus()
        End If
        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()
        End If
        TextBox28.Text = TextBox5.Text
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each of the four rate buttons copies the value in its Tag into TxtMoneda1 or TxtMoneda2, and
    ''' only while the form is editable.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            Me.TxtMoneda1.TextoText(Me.TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            Me.TxtMoneda1.TextoText(Me.TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            Me.TxtMoneda2.TextoText(Me.TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoText(Me.TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Checks the first due date. A blank gets a message, and a date before the voucher date in
    ''' TextBox5 is refused without rebuilding the schedule.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If IsDate(TextBox22.Text) = True Then
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
            ' Leaving the first due date regenerates the whole schedule, even after the count
            ' warning above.
            GeneraCuotas()
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub
End Class
End Namespace
