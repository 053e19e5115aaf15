' Handles the installment-payment panel of the point-of-sale form, plus arrow-key navigation and
' checks on the header fields. GeneraCuotas splits the invoice total in TxtMoneda12 into
' NumericUpDown1 installments. The first one falls due on the date in TextBox22 and the rest
' follow every frecuencia days. The installments are stored in the detCobranza table inside
' myDataSet2, which is bound to DgCuotas. Single rows are added or edited through TxtMoneda16,
' TxtMoneda13 and TextBox25; EstadoDetalle2 = 2 with Linea_2 marks the row being edited, and any
' other state means append. btAceptar closes Panel1 only when the row total in TxtMoneda14 equals
' the invoice total.
Imports LaMarvin.Windows.Forms
Imports Funcion.Funcion
Imports Funcion.Funcion.MsgBox


Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

#Region "Cobranza"

    ''' <summary>
    ''' Enter moves on to TxtMoneda11; a null character is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda11.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes the form totals once the value in TxtMoneda10 has been accepted.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets the whole payment-plan entry: the installment count, the per-row editors, the total
    ''' in TxtMoneda14 and the first due date. It then returns the cursor to the count.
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
    ''' Clears only the three per-row editors, leaving the installment count, the first due date and
    ''' the totals untouched.
    ''' </summary>
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    ''' <summary>
    ''' textfocus2 acts as a command slot. The Enter key in TextBox25 writes "linea" into it and
    ''' focuses it, and this handler runs the matching step.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            ' agregarNuevaCuota returns True only after saving the row. Its early exits return
            ' Nothing, which Not turns into True here, so a missing amount or date clears the
            ' command and stops.
            If Not agregarNuevaCuota() Then
                textfocus2.Text = ""
                Exit Sub
            End If
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        ' The text was just set above, so after a successful add this branch runs in the same call
        ' and prepares the editors for the next row.
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh detCobranza with Lin (the 1-based row number), Cuota, and Importe and
    ''' Vencimiento held as text. Totals convert the amounts back to Decimal wherever they are
    ''' summed.
    ''' </summary>
    Private Function MakeTableFpago()
        Dim columna As DataColumn
        detCobranza = New DataTable("detCobranza")
        columna = New DataColumn("Lin", GetType(Long))
        Dim col As DataColumn
        col = New DataColumn("Cuota", GetType(Long))
        Dim col1 As DataColumn
        col1 = New DataColumn("Importe", GetType(String))
        Dim col2 As DataColumn
        col2 = New DataColumn("Vencimiento", GetType(String))
        detCobranza.Columns.Add(columna)
        detCobranza.Columns.Add(col)
        detCobranza.Columns.Add(col1)
        detCobranza.Columns.Add(col2)
    End Function

    ''' <summary>
    ''' Writes the three editors into detCobranza, adding the table to myDataSet2 on first use.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If (myDataSet2.Tables.Contains("detCobranza") = False) Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        ' EstadoDetalle2 = 2 means CargarLinea2 or cargardetalle2 loaded row Linea_2 (1-based) for
        ' editing. That row is overwritten in place and the edit state is reset, so the next save
        ' appends.
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim renglon As DataRow
            Dim temp1 As Integer
            ' New rows are numbered one past the current count: with 3 rows, the next gets Lin 4
            ' at index 3. An empty installment-number field falls back to that same number.
            temp1 = detCobranza.Rows.Count + 1
            renglon = detCobranza.NewRow()
            renglon("Lin") = (temp1)
            detCobranza.Rows.Add(renglon)
            detCobranza.Rows(temp1 - 1).Item("cuota") = IIf(TxtMoneda16.Text = "", temp1, TxtMoneda16.Text)
            detCobranza.Rows(temp1 - 1).Item("importe") = TxtMoneda13.Text
            detCobranza.Rows(temp1 - 1).Item("vencimiento") = TextBox25.Text
        End If
    End Function

    ''' <summary>
    ''' The Lin column is mapped with zero width, so it is hidden yet stays column 0, which
    ''' DgCuotas_MouseUp reads to find the row number. The grid is read-only, so edits go only
    ''' through the text boxes.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim ts1 As New DataGridTableStyle()
        ts1.MappingName = "detCobranza"
        ts1.AlternatingBackColor = Color.LightGray
        Dim cs1 As New DataGridTextBoxColumn()
        cs1.MappingName = "Lin"
        cs1.HeaderText = "Lin"
        cs1.Width = 0
        ts1.GridColumnStyles.Add(cs1)
        Dim cs2 As New DataGridTextBoxColumn()
        cs2.MappingName = "Cuota"
        cs2.HeaderText = "Cuota"
        cs2.Width = 50
        ts1.GridColumnStyles.Add(cs2)
        Dim cs3 As New DataGridTextBoxColumn()
        cs3.MappingName = "Importe"
        cs3.HeaderText = "Importe"
        cs3.Width = 100
        ts1.GridColumnStyles.Add(cs3)
        Dim cs4 As New DataGridTextBoxColumn()
        cs4.MappingName = "Vencimiento"
        cs4.HeaderText = "Vencimiento"
        cs4.Width = 100
        ts1.GridColumnStyles.Add(cs4)
        ts1.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(ts1)

    End Function

    ''' <summary>
    ''' Clears the per-row editors and puts the cursor on the installment number for the next row.
    ''' </summary>
    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the editors and switches to edit mode like CargarLinea2, but places
    ''' the cursor on the installment number instead of the amount.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Requires an amount and a due date, then saves the row, rebinds the grid and rechecks the row
    ''' total against the invoice.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        MakeTotalesCobranza()
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the whole schedule from scratch. Each installment is the total divided by the
    ''' count, rounded to canDecimales places; Math.Round on Decimal rounds halves to even. The
    ''' rounding remainder is then pushed onto one row so the rows add up to the total.
    ''' </summary>
    Private Function GeneraCuotas()
        Dim i As Integer
        Dim canCuota As Integer
        Dim FechaCuota As Date
        Dim Importecuota As Decimal
        Dim TotalCuotas As Decimal
        Dim temp As Decimal
        Dim temp1 As Decimal
        ' A new DataSet and table discard any rows entered earlier, so hand-made edits are lost
        ' whenever the schedule is regenerated.
        myDataSet2 = New DataSet()
        MakeTableFpago()
        Limpiardetallepago()
        canCuota = CInt(NumericUpDown1.Value)
        FechaCuota = TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        ' A count of zero means a single payment of the full total.
        If canCuota = 0 Then
            Importecuota = TxtMoneda12.Text
        Else
            temp1 = TxtMoneda12.Text
            Importecuota = System.Math.Round(temp1 / canCuota, canDecimales)
        End If
        If canCuota = 0 Then
            ' With canCuota = 0 this loop runs once and produces one row numbered 0, due on the
            ' first due date; cuentacuota is then 1.
            For i = 0 To canCuota
                TxtMoneda16.Text = i
                TxtMoneda13.Text = Importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = FechaCuota
                ' Each following due date is frecuencia days after the previous one.
                FechaCuota = FechaCuota.AddDays(frecuencia)
                TotalCuotas += Importecuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For i = 1 To canCuota
                TxtMoneda16.Text = i
                TxtMoneda13.Text = Importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = FechaCuota
                FechaCuota = FechaCuota.AddDays(frecuencia)
                TotalCuotas += Importecuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = canCuota
        End If
        ' Example with canDecimales = 2: splitting 100 in 3 gives 33.33 each, a sum of 99.99, so
        ' the first row becomes 33.34. Splitting 200 in 3 gives 66.67 each, a sum of 200.01, so
        ' the last row becomes 66.66.
        If TotalCuotas > 0 Then
            temp = TxtMoneda12.Text
            If TotalCuotas <> temp Then
                If TotalCuotas > temp Then
                    temp1 = detCobranza.Rows(canCuota - 1)("Importe")
                    TxtMoneda13.Text = temp1 - (TotalCuotas - temp)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(canCuota - 1)("Importe") = TxtMoneda13.Text
                Else
                    temp1 = detCobranza.Rows(0)("Importe")
                    TxtMoneda13.Text = temp1 + (temp - TotalCuotas)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                ' The sum is recomputed from the stored, formatted row amounts, so TxtMoneda14
                ' shows what the rows actually hold.
                TotalCuotas = 0
                For i = 1 To canCuota
                    temp1 = detCobranza.Rows(i - 1)("Importe")
                    TotalCuotas += temp1
                Next
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        TxtMoneda14.Text = TotalCuotas
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    ''' <summary>
    ''' Enter on the due date triggers saving the row through the textfocus2 command slot.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                textfocus2.Text = "linea"
                textfocus2.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter on the first due date jumps to btAceptar. TextBox22_Validated, which regenerates the
    ''' schedule, runs as focus leaves.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                btAceptar.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lets through only digits, Enter and Backspace; every other key is suppressed by setting its
    ''' code to 0. Enter moves on to the first due date.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim intValidos As Object
        Dim caracter As Short

        'Caracteres validos por el control numerico
        intValidos = "0123456789" & Microsoft.VisualBasic.ControlChars.Cr & Microsoft.VisualBasic.ControlChars.Back

        caracter = Asc(e.KeyChar)

        If InStr(intValidos, Chr(caracter)) = 0 Then
            caracter = 0

        Else
            Select Case caracter
                Case 13
                    TextBox22.Focus()
            End Select
        End If

        If caracter = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Clicking a grid row loads that installment for editing, but only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(sender As Object, e As MouseEventArgs) Handles DgCuotas.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Return
        End If

        Try
            Dim dg As DataGrid
            dg = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo
            ht = dg.HitTest(e.X, e.Y)
            ' The row number comes from the hidden Lin column, not from the grid position, so it
            ' addresses detCobranza directly as Linea_2 - 1.
            Linea_2 = DgCuotas.Item(ht.Row, 0)

            DgCuotas.Select(ht.Row)
            CargarLinea2()

            ' Any exception from the hit test or the load, such as one from a click outside the
            ' rows, is discarded by the empty Catch, so the click does nothing.
            Exit Try
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills the editors from row Linea_2 and sets EstadoDetalle2 = 2, so the next save overwrites
    ''' that row instead of appending. The cursor goes to the amount.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Enter moves from the installment number to the amount.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda13.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves from the amount to the due date.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox25.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' CargarFormaPago starts at 3, the only value that lets the panel close below. With no rows,
    ''' the panel closes without any total check.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3

        Dim canCuotas As Integer
        Dim ImporteCuotas As Decimal
        Dim importeFactura As Decimal
        If detCobranza.Rows.Count Then
            canCuotas = detCobranza.Rows.Count
            ImporteCuotas = TxtMoneda14.Text
            importeFactura = TxtMoneda12.Text
            ' The totals are compared exactly as Decimals. On a mismatch CargarFormaPago becomes
            ' 2, which keeps the panel open. It closes only when CargarFormaPago is still 3.
            If ImporteCuotas <> importeFactura Then
                Mensaje("la suma de los importes no coinciden con el total de la factura")
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            End If
            If CargarFormaPago = 3 Then Panel1.Visible = False
        Else : Panel1.Visible = False
        End If
        RadioButton7.Focus()

    End Sub

    ''' <summary>
    ''' Closes the panel without checking totals. While cmdGrabar reads "&amp;Grabar", the entered
    ''' rows are discarded and the grid is unbound; otherwise the rows are kept. The other panels
    ''' are re-enabled and any pending row edit is dropped.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        If cmdGrabar.Text = "&Grabar" Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
        HabilitarPaneles()
        EstadoDetalle2 = 0
    End Sub

    ''' <summary>
    ''' Choosing this payment option builds a default schedule and opens Panel1 in front of the
    ''' form.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked = True Then
            Dim fcredito As Decimal
            Dim ImporteCuotas As Decimal

            Dim CotizacionActual As Decimal
            ' When ControlLimite = 1, totalsaldo plus the invoice total converted at the rate in
            ' TxtMoneda1 is compared with LimiteCredito. For example, a balance of 500 plus 100 at
            ' rate 2 gives 700, which is over a limit of 600, so a warning is shown and Estado
            ' becomes 9. The schedule is generated either way.
            If ControlLimite = 1 Then
                fcredito = 0
                CotizacionActual = TxtMoneda1.Text
                ImporteCuotas = TxtMoneda12.Text
                fcredito = totalsaldo + ImporteCuotas * CotizacionActual
                If fcredito > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    Estado = 9
                End If
            End If
            PrimerVencimiento()
            GeneraCuotas()
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                ' A single payment is shown as a count of 0, matching how GeneraCuotas treats
                ' zero.
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else : NumericUpDown1.Value = cuentacuota
                End If
                btAceptar.Focus()
            Else : NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)
            End If
            Panel1.BringToFront()
            Panel1.Visible = True
            If cuentacuota > 0 Then
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The header fields form an Up/Down arrow-key focus chain; these KeyDown handlers only move
    ''' focus.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCliente.KeyDown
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
                TextBox17.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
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
    ''' Runs only while cmdGrabar is enabled. A blank date gets a warning. A valid date is
    ''' normalised by converting it to Date and back to text, and an invalid one is cleared with a
    ''' warning.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) = True Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                TextBox5.Text = ""
                Mensaje("La fecha introducida no es válida")
            End If
        End If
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
                txtCliente.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Each rate radio button carries its rate in Tag. Choosing one copies that rate into the
    ''' matching rate box, but only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' The first due date may not be blank or earlier than the document date in TextBox5. Once it
    ''' is valid, the schedule is regenerated, replacing any rows typed by hand. While TextBox5 is
    ''' blank, neither the date check nor the regeneration happens.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If TextBox5.Text <> "" Then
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
                GeneraCuotas()
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums the Importe text of every row into TxtMoneda14 and warns when the sum differs from the
    ''' invoice total. The warning blocks nothing; the blocking check is in btAceptar_Click.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim v, j As Integer
        Dim SumTotalCobranza, TotalCuotas, TotalFactura As Decimal
        Dim ImporteCuota As Decimal
        v = detCobranza.Rows.Count
        For j = 1 To v
            ImporteCuota = detCobranza.Rows(j - 1)("Importe")
            SumTotalCobranza = SumTotalCobranza + ImporteCuota
        Next
        TxtMoneda14.Text = SumTotalCobranza
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        TotalCuotas = TxtMoneda14.Text
        TotalFactura = TxtMoneda12.Text
        If TotalCuotas <> TotalFactura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Computes the same sum as MakeTotalesCobranza, but formats it with TextoText and does not
    ''' compare it with the invoice.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim v, j As Integer
        Dim TotalCobranza As Decimal
        v = detCobranza.Rows.Count
        For j = 1 To v
            TotalCobranza += detCobranza.Rows(j - 1)("Importe")
        Next
        TxtMoneda14.Text = TotalCobranza
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    ''' <summary>
    ''' DehabilitarPaneles and HabilitarPaneles toggle the same four containers; btCancelar_Click
    ''' re-enables them when the payment panel closes.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub
    ''' <summary>
    ''' Enter moves on. The asterisk (character 42) opens the salesperson search, then binds
    ''' TextBox7 to the code found for the key the search left in MdBuscador.Campo_clave_tablas.
    ''' Setting e.Handled keeps the asterisk itself from being typed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox18.Focus()
            Case 42
                Dim DsVendedor As New DataSet
                buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
                TextBox7.DataBindings.Clear()
                DsVendedor.Dispose()
                DsVendedor.Clear()
                DsVendedor = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
                TextBox7.DataBindings.Add(New Binding("Text", DsVendedor, "Table.NUMCODIGO"))
                TextBox7.Text = TextBox7.Text.Trim
                e.Handled = True
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCliente.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
            Case Keys.F5
        End Select
    End Sub
    ''' <summary>
    ''' After the salesperson code is checked, their commission rate is read using the key held in
    ''' TextBox7.Tag.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo))
        PorVendedor = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo)
    End Sub
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                cmdGrabar.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1 or 0, and Estado follows the box. The two
    ''' handlers do not loop forever, because setting Checked to its current value raises no
    ''' CheckedChanged.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Enter jumps to TextBox18, the same target as Enter in TextBox7.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox18.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub


End Class
End Namespace
