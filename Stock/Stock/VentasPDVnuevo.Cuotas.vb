' Builds and edits an installment plan for the current sale, held in the detCobranza table inside
' myDataSet2 and shown in DgCuotas. GeneraCuotas splits the total in TxtMoneda12 into equal
' rounded installments, spaced from the first due date in TextBox22 by the number of days in
' TextBox26, and then absorbs the rounding difference. Every row, whether generated or typed, is
' written through MakeDataSetCobranza from the edit fields TxtMoneda16, TxtMoneda13 and TextBox25.
' Linea_2 and EstadoDetalle2 are shared edit state: after a grid row is loaded, EstadoDetalle2 is
' 2 and the next write overwrites row Linea_2 instead of appending. The rest of the form is
' disabled while the installment panel is open and enabled again on accept or cancel; the
' remaining handlers drive keyboard navigation, exchange-rate presets, seller lookup and a flag
' checkbox.
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Attaches detCobranza to myDataSet2 if it is missing, which GeneraCuotas needs because it
    ''' starts from a new DataSet. The edit fields are then either written over the 1-based row
    ''' Linea_2 (edit mode, EstadoDetalle2 = 2) or added as a new row.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If
        If EstadoDetalle2 = 2 Then
            ' Linea_2 comes from the hidden Lin column, which is 1-based, so Lin 3 is row index 2.
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            ' Clearing both values ends edit mode, so the next call appends again.
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim row2 As DataRow
            Dim n_LinCob As Integer
            ' Lin is always the row count plus one, so it matches position + 1 as long as rows are
            ' only appended. For example, with two rows present the new row gets Lin 3 and is
            ' addressed at index 2.
            n_LinCob = detCobranza.Rows.Count + 1
            row2 = detCobranza.NewRow
            row2("Lin") = n_LinCob
            detCobranza.Rows.Add(row2)
            ' An empty installment number falls back to the line number, so manually added rows
            ' are still numbered.
            detCobranza.Rows(n_LinCob - 1)("Cuota") = IIf(TxtMoneda16.Text = "", n_LinCob, TxtMoneda16.Text)
            detCobranza.Rows(n_LinCob - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(n_LinCob - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function
    ''' <summary>
    ''' The style is matched to the table by its MappingName, "detCobranza". It therefore applies
    ''' only when DataSource is a table with that name.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        Dim TsPagos As New DataGridTableStyle()
        TsPagos.MappingName = "detCobranza"
        TsPagos.AlternatingBackColor = Color.LightGray
        Dim TextCol As New DataGridTextBoxColumn()
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Lin"
        ' Lin is kept at width 0 so it stays hidden. It must remain column 0, because
        ' DgCuotas_MouseUp reads the line number from that column.
        TextCol.Width = 0
        TsPagos.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cuota"
        TextCol.HeaderText = "Cuota"
        TextCol.Width = 50
        TsPagos.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Importe"
        TextCol.HeaderText = "Importe"
        TextCol.Width = 100
        TsPagos.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 100
        TsPagos.GridColumnStyles.Add(TextCol)

        TsPagos.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        ' DataGrid rejects two table styles with the same MappingName. Clearing first lets this be
        ' called on every rebind.
        Me.DgCuotas.TableStyles.Clear()
        Me.DgCuotas.TableStyles.Add(TsPagos)
    End Function
    ''' <summary>
    ''' Prepares the edit fields for a new, manually entered installment.
    ''' </summary>
    Private Function agregarcuotas()
        Call Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the edit fields and switches to edit mode, like CargarLinea2. The
    ''' difference is that focus goes to the installment number rather than the amount.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Requires an amount and a due date before writing the row. It then restyles, rebinds the grid
    ''' and recomputes the total, and MakeTotalesCobranza warns if the total differs from the
    ''' invoice.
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
                Call MakeDataSetCobranza()
                Call MakeDataStyleCobranza()
                Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")
                Call MakeTotalesCobranza()
            End If
        End If
    End Function
    ''' <summary>
    ''' Regenerates the whole plan from the count, frequency, first due date and invoice total,
    ''' discarding earlier rows and edits.
    ''' </summary>
    Private Function GeneraCuotas()
        ' A fresh DataSet makes MakeDataSetCobranza re-add detCobranza on its first call.
        myDataSet2 = New DataSet
        Call MakeTableFpago()
        Call Limpiardetallepago()
        Dim n As Integer
        Dim t As Integer
        Dim Cantcuotas As Integer
        Dim importe As Decimal
        Dim TotalVencimiento As Decimal
        Cantcuotas = Convert.ToInt32(NumericUpDown1.Value)
        Dim Vencimiento As Date = TextBox22.Text
        ' Resetting the edit state makes every MakeDataSetCobranza call in the loops append a new
        ' row.
        Linea_2 = 0
        EstadoDetalle2 = 0
        ' frecuencia is a day count passed to AddDays. For example, 30 with a first due date of
        ' the 1st gives the 1st, then 30 days later, and so on.
        frecuencia = TextBox26.Text
        ' A count of 0 means a single payment of the whole total. The loop below runs once, with n
        ' = 0, as installment number 0.
        If Cantcuotas = 0 Then
            TotalVencimiento = TxtMoneda12.Text
            importe = 0
            importe = TotalVencimiento
        Else
            Dim total As Decimal = TxtMoneda12.Text
            ' Equal share rounded to canDecimales. For example, 100 / 3 with 2 decimals gives
            ' 33.33.
            importe = Decimal.Divide(total, Cantcuotas)
            importe = Math.Round(importe, canDecimales)
        End If
        ' Nothing assigned to a Decimal is 0, so the running sum starts empty.
        Dim sumaSaldo As Decimal
        sumaSaldo = Nothing
        If Cantcuotas = 0 Then
            For n = 0 To Cantcuotas
                TxtMoneda16.Text = n
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = Vencimiento
                ' The date advances after it has been copied into TextBox25, so the first
                ' installment falls exactly on the first due date.
                Vencimiento = Vencimiento.AddDays(Convert.ToDouble(frecuencia))
                sumaSaldo = Decimal.Add(sumaSaldo, importe)
                Call MakeDataSetCobranza()
                Call Limpiardetallepago()
            Next
            ' cuentacuota records the plan size for cuotas(). The single-payment plan is stored as
            ' 1, which cuotas() maps back to a spinner value of 0.
            cuentacuota = 1
        Else
            For n = 1 To Cantcuotas
                TxtMoneda16.Text = n
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = Vencimiento
                Vencimiento = Vencimiento.AddDays(Convert.ToDouble(frecuencia))
                sumaSaldo = Decimal.Add(sumaSaldo, importe)
                Call MakeDataSetCobranza()
                Call Limpiardetallepago()
            Next
            cuentacuota = Cantcuotas
        End If
        ' Rounding correction. For example, 200 / 3 gives 66.67 × 3 = 200.01, which exceeds the
        ' total by 0.01, so the last row becomes 66.66.
        If sumaSaldo > 0 Then
            Dim TotalafacC As Decimal = TxtMoneda12.Text
            If Not sumaSaldo = TotalafacC Then
                If sumaSaldo > TotalafacC Then
                    Dim diferencia As Decimal
                    diferencia = Decimal.Subtract(sumaSaldo, TotalafacC)
                    TotalVencimiento = detCobranza.Rows(Cantcuotas - 1)("Importe")
                    TxtMoneda13.Text = Decimal.Subtract(TotalVencimiento, diferencia)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(Cantcuotas - 1)("Importe") = TxtMoneda13.Text
                Else
                    Dim diferencia As Decimal
                    diferencia = Decimal.Subtract(TotalafacC, sumaSaldo)
                    TotalVencimiento = detCobranza.Rows(Cantcuotas - 1)("Importe")
                    TxtMoneda13.Text = Decimal.Add(TotalVencimiento, diferencia)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                sumaSaldo = Nothing
                ' The sum is rebuilt from the table after the adjustment, so TxtMoneda14 shows the
                ' corrected plan total.
                For t = 1 To Cantcuotas
                    TotalVencimiento = detCobranza.Rows(t - 1)("Importe")
                    sumaSaldo = sumaSaldo + TotalVencimiento
                Next
            End If
        End If

        Call MakeDataStyleCobranza()

        Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        ' TxtMoneda14 is the plan total that btAceptar_Click and MakeTotalesCobranza compare with
        ' TxtMoneda12.
        TxtMoneda14.Text = sumaSaldo
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' Enter on the due date moves focus to textfocus2 after setting its text to "linea".
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Enter moves focus to btAceptar. Leaving TextBox22 raises TextBox22_Validated, which
    ''' regenerates the plan before the accept button is reached.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.btAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Only digits, Enter and Backspace are allowed. Any other key is zeroed and then marked
    ''' handled, so it never reaches the spinner. Enter moves on to the frequency field.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Validchars = "0123456789" & Chr(13) & Chr(8)
        If InStr(Validchars, Chr(KeyAscii)) = 0 Then : KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox26.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The hit-test row selects a grid line, and the hidden Lin value in column 0 becomes Linea_2.
    ''' Any exception, such as one from a click outside the data rows, is discarded, and nothing is
    ''' loaded.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim myDataGrid As DataGrid = sender
            Dim myHitTest As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas(myHitTest.Row, 0)
            DgCuotas.Select(myHitTest.Row)
            Call CargarLinea2()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Copies row Linea_2 into the edit fields and sets edit mode. The next agregarNuevaCuota then
    ''' overwrites this row instead of adding one.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub
    ''' <summary>
    ''' Enter moves through the installment fields in order: number, then amount, then due date.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' CargarFormaPago 3 means the plan is accepted and 2 means the user is sent back to edit it.
    ''' Both checks always run, so an empty plan can show both messages.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        Dim cant As Integer
        Dim sumaCuotas As Decimal
        Dim importe As Decimal
        cant = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        ' The comparison is an exact decimal match. It holds for generated plans because
        ' GeneraCuotas pushes the rounding difference into one row.
        sumaCuotas = TxtMoneda14.Text
        importe = TxtMoneda12.Text
        If Not sumaCuotas = importe Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        ' Only an accepted plan closes the panel and re-enables the rest of the form.
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes the panel without any check. In "&amp;Grabar" mode the grid is bound to a new DataSet
    ''' that has no tables, so the table lookup returns Nothing and the grid shows no rows.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()
        If cmdGrabar.Text = "&Grabar" Then
            Call MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    ''' <summary>
    ''' Selecting this payment option disables Button2 and opens the installment panel.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        Button2.Enabled = False
        Call cuotas()
    End Sub

    ''' <summary>
    ''' Opens the installment panel. When ControlLimite is 1, the customer's balance plus the
    ''' invoice total converted by the rate in TxtMoneda1 is compared with LimiteCredito. For
    ''' example, 500 + 100 × 2 = 700 against a limit of 600 gives the warning, but it does not block
    ''' the sale.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked = True Then
            Dim TotalSaldos As Decimal
            If ControlLimite = 1 Then
                TotalSaldos = Nothing
                Dim Cotizacion As Decimal = TxtMoneda1.Text
                Dim TotaFacD As Decimal = TxtMoneda12.Text
                TotalSaldos = Decimal.Add(totalsaldo, Decimal.Multiply(TotaFacD, Cotizacion))
                If TotalSaldos > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If
            DehabilitarPaneles()
            Call PrimerVencimiento()
            ' A positive cuentacuota means a plan already exists. Its totals are rechecked and the
            ' spinner is restored, with a stored 1 shown as 0 to match the single-payment
            ' convention of GeneraCuotas.
            If cuentacuota > 0 Then
                Call MakeTotalesCobranza()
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
            ' With no previous plan and an empty spinner, the defaults are one installment every
            ' 30 days.
            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If
            Panel1.Visible = True
        End If
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38 'keyUP
                TxtMoneda2.Focus()
            Case 40 'keyDown
                TextBox7.Focus()
        End Select
    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38 'keyUP
                txtNumSucursal.Focus()
            Case 40 'keyDown
                TextBox4.Focus()
        End Select
        ' F10 loads an order through CargarPedido. Setting e.Handled stops the key from being
        ' processed further.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            Call CargarPedido()
        End If
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38 'keyUP
                TextBox3.Focus()
            Case 40 'keyDown
                TextBox5.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Runs only while the document can be saved. A blank date fails IsDate, so it gets both the
    ''' invalid-date and the blank-date messages before focus returns.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled Then
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
        End If
    End Sub


    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38 'keyUP
                TextBox5.Focus()
            Case 40 'keyDown
                TxtMoneda1.Focus()
        End Select
    End Sub


    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38 'keyUP
                TextBox6.Focus()
            Case 40 'keyDown
                TxtMoneda2.Focus()
        End Select
    End Sub


    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case 38 'keyUP
                TxtMoneda1.Focus()
            Case 40 'keyDown
                TextBox2.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The preset exchange rate is stored in the radio button's Tag and copied into the rate field
    ''' only while editing is enabled. The three handlers below follow the same pattern for the
    ''' other presets.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        ' Every valid date not before the document date regenerates the plan, replacing rows edited by hand.
        If IsDate(TextBox22.Text) Then
            ' The first due date cannot fall before the document date in TextBox5. This is the
            ' only case that leaves without generating the plan.
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
            Call GeneraCuotas()
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums all installment amounts into TxtMoneda14 and reads the value back after TextoSQL has
    ''' processed it. The comparison with the invoice total therefore uses the displayed value, and
    ''' a mismatch only warns and moves focus to the count.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim importe As Decimal
        Dim t As Integer
        Dim cant As Integer
        Dim TotIva1 As Decimal
        Dim TotIva As Decimal
        cant = detCobranza.Rows.Count
        For t = 1 To cant
            TotIva = detCobranza.Rows(t - 1)("Importe")
            importe = importe + TotIva
        Next
        TxtMoneda14.Text = importe
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        TotIva = TxtMoneda14.Text
        TotIva1 = TxtMoneda12.Text
        If TotIva <> TotIva1 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but with no comparison, and the result is passed through
    ''' TextoText instead of TextoSQL.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim TotIva As Decimal
        Dim t As Integer
        Dim cant As Integer
        cant = detCobranza.Rows.Count
        For t = 1 To cant
            TotIva += detCobranza.Rows(t - 1)("Importe")
        Next
        TxtMoneda14.Text = TotIva
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub


    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub


    ''' <summary>
    ''' Locks the rest of the form while the installment panel is open. HabilitarPaneles reverses
    ''' exactly the same set of controls.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        Panel2.Enabled = False
        Panel3.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox8.Enabled = True
        GroupBox9.Enabled = True
        Panel2.Enabled = True
        Panel3.Enabled = True
    End Sub

    ''' <summary>
    ''' An asterisk (code 42) opens the seller search when the field is editable. A nonzero key from
    ''' the search fills the id into Tag, the number into Text and the description into Label29.
    ''' Setting e.Handled keeps the asterisk out of the text.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 And Not TextBox7.ReadOnly Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38 'keyUP
                TextBox2.Focus()
            Case 40 'keyDown
                TextBox21.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The seller number is uppercased and resolved to an id in Tag, where 0 means not found. For a
    ''' valid seller, the description and the commission percentage are loaded into comision.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled Then
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)

            End If
        End If
    End Sub
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other, with 1 for checked and 0 for unchecked, and Estado
    ''' follows the box. The round trip stops because assigning Checked its current value raises no
    ''' further CheckedChanged.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Val of the trimmed text treats anything other than 1, including blank, as unchecked.
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case 38 'keyUP
                TextBox7.Focus()
            Case 40 'keyDown
                TextBox18.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox11 follows RadioButton3 as 1 or 0 only while editing is enabled and no sale detail
    ''' lines exist. Once lines are loaded in a save mode, the choice is refused with a message.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If Not RadioButton3.Checked Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
End Class
End Namespace
