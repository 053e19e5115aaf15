' Lets the user split a sale total into installments and edit them in the DgCuotas grid, and
' handles keyboard navigation, header mirror fields and loading the point-of-sale configuration
' for the same form. GeneraCuotas builds the installment rows in detCobranza from the total in
' TxtMoneda12, the count in NumericUpDown1 and the first due date in TextBox22, then binds them to
' DgCuotas styled by MakeDataStyleCobranza. A click on a grid row puts its line number in Linea_2,
' and CargarLinea2 copies that row into the edit boxes. btAceptar and MakeTotalesCobranza compare
' the summed installments in TxtMoneda14 with the invoice total before the payment panel is
' closed.
Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid style for the "detCobranza" table: a zero-width Lin column kept as column 0
    ''' so a clicked row can report its line number, then Cuota, Importe and Vencimiento. The
    ''' style's mapping name must equal the table name bound as the DataSource or the style is not
    ''' applied. Existing styles are cleared before adding so only one style for that mapping name
    ''' is present.
    ''' </summary>
    Private Function MakeDataStyleCobranza()

        Dim myDataStyle As New DataGridTableStyle
        myDataStyle.MappingName = "detCobranza"
        myDataStyle.AlternatingBackColor = System.Drawing.Color.LightGray

        Dim dcCol As DataGridTextBoxColumn

        dcCol = New DataGridTextBoxColumn
        dcCol.MappingName = "Lin"
        dcCol.HeaderText = "Lin"
        dcCol.Width = 0
        myDataStyle.GridColumnStyles.Add(dcCol)

        dcCol = New DataGridTextBoxColumn
        dcCol.MappingName = "Cuota"
        dcCol.HeaderText = "Cuota"
        dcCol.Width = 50
        myDataStyle.GridColumnStyles.Add(dcCol)

        dcCol = New DataGridTextBoxColumn
        dcCol.MappingName = "Importe"
        dcCol.HeaderText = "Importe"
        dcCol.Width = 100
        myDataStyle.GridColumnStyles.Add(dcCol)

        dcCol = New DataGridTextBoxColumn
        dcCol.MappingName = "Vencimiento"
        dcCol.HeaderText = "Vencimiento"
        dcCol.Width = 100
        myDataStyle.GridColumnStyles.Add(dcCol)

        myDataStyle.SelectionBackColor = Color.PaleGreen
        Me.DgCuotas.ReadOnly = True
        Me.DgCuotas.TableStyles.Clear()
        Me.DgCuotas.TableStyles.Add(myDataStyle)

    End Function

    ''' <summary>
    ''' Resets the installment edit boxes and puts the cursor on the installment number box so a new
    ''' line can be typed.
    ''' </summary>
    Private Function agregarcuotas()

        Limpiardetallepago()
        Me.TxtMoneda16.Focus()

    End Function

    Private Function cargardetalle2()

        Me.TxtMoneda16.Text = (detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        Me.TxtMoneda13.Text = (detCobranza.Rows(Linea_2 - 1).Item("Importe"))
        Me.TextBox25.Text = (detCobranza.Rows(Linea_2 - 1).Item("Vencimiento"))
        Me.TxtMoneda16.Focus()
        EstadoDetalle2 = 2

    End Function

    ''' <summary>
    ''' Accepts a typed installment only when both the amount and the due date boxes have text, then
    ''' adds it through MakeDataSetCobranza, restyles and rebinds the grid and recomputes the total
    ''' with its mismatch warning.
    ''' </summary>
    Private Function agregarNuevaCuota()

        If Me.TxtMoneda13.Text.Length = 0 Then
            Call Mensaje("Debe cargar importe de Cuota")
            Me.TxtMoneda16.Focus()
            Exit Function
        End If

        If Me.TextBox25.Text.Length = 0 Then
            Call Mensaje("Ingrese Fecha de Vencimiento")
            Me.TextBox25.Focus()
            Exit Function

        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            MakeTotalesCobranza()
        End If

    End Function

    ''' <summary>
    ''' Splits the invoice total into equal installments and corrects the rounding difference so the
    ''' rows add up exactly to the total. A count of 0 means a single payment of the whole amount,
    ''' numbered 0, and leaves cuentacuota at 1. For each installment the edit boxes are filled
    ''' before MakeDataSetCobranza is called and cleared after it, and each due date is the previous
    ''' one plus frecuencia days.
    ''' </summary>
    Private Function GeneraCuotas()

        ' A new DataSet is created on each call, so earlier generated rows are dropped before the
        ' table is rebuilt.
        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()
        Dim cantpagos As Integer
        Dim cantcuotas As Integer
        cantcuotas = Me.NumericUpDown1.Value
        Dim vencimiento As Date
        vencimiento = CType(Me.TextBox22.Text, Date)
        Dim cuota As Decimal
        Dim cuota1 As Decimal
        Dim subtotal As Decimal
        Dim SubtotalME As Decimal
        Linea_2 = 0
        EstadoDetalle2 = 0
        Dim DiferenciaMN, importacuota, DiferenciaME, DiferenciaCuotaME As Decimal
        If cantcuotas = 0 Then
            cuota = CType(Me.TxtMoneda12.Text, Decimal)
        Else
            importacuota = CType(Me.TxtMoneda12.Text, Decimal)
            ' Each installment is rounded to canDecimales places. Example: a total of 100 in 3
            ' installments with 2 decimals gives 33.33 per row, so the rows add up to 99.99.
            cuota = Math.Round((importacuota / cantcuotas), canDecimales)
        End If

        If cantcuotas = 0 Then
            For cantpagos = 0 To cantcuotas
                Me.TxtMoneda16.Text = cantpagos
                Me.TxtMoneda13.Text = CStr(cuota)
                Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                Me.TextBox25.Text = CStr(vencimiento)
                vencimiento = vencimiento.AddDays(CType(frecuencia, Double))
                subtotal = subtotal + cuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For cantpagos = 1 To cantcuotas
                Me.TxtMoneda16.Text = cantpagos
                Me.TxtMoneda13.Text = CStr(cuota)
                Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                Me.TextBox25.Text = CStr(vencimiento)
                vencimiento = vencimiento.AddDays(CType(frecuencia, Double))
                subtotal = subtotal + cuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = cantcuotas
        End If

        If subtotal > 0 Then
            Dim totalcuotas, auxcuota As Decimal
            totalcuotas = CType(Me.TxtMoneda12.Text, Decimal)
            ' Fixes the rounding gap on a single row. Example: 100 in 3 gives a subtotal of 99.99,
            ' below the total, so the first row becomes 33.33 + 0.01 = 33.34. Example: 200 in 3
            ' gives 66.67 per row and a subtotal of 200.01, above the total, so the last row
            ' becomes 66.67 - 0.01 = 66.66.
            If subtotal <> totalcuotas Then
                If subtotal > totalcuotas Then
                    auxcuota = CType(Me.detCobranza.Rows(cantcuotas - 1).Item("Importe"), Decimal)
                    Me.TxtMoneda13.Text = auxcuota - (subtotal - totalcuotas)
                    Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(cantcuotas - 1).Item("Importe") = Me.TxtMoneda13.Text
                Else
                    auxcuota = CType(Me.detCobranza.Rows(0).Item("Importe"), Decimal)
                    Me.TxtMoneda13.Text = auxcuota + (totalcuotas - subtotal)
                    Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    Me.detCobranza.Rows(0).Item("Importe") = Me.TxtMoneda13.Text
                End If

                ' The subtotal is summed again from the stored rows, so the total shown in
                ' TxtMoneda14 is the amount held in the rows after the box formatting.
                subtotal = 0
                For cantpagos = 1 To cantcuotas
                    auxcuota = CType(Me.detCobranza.Rows(cantpagos - 1).Item("Importe"), Decimal)
                    subtotal = subtotal + auxcuota
                Next
            End If
        End If
        MakeDataStyleCobranza()
        Me.DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        Me.TxtMoneda14.Text = CStr(subtotal)
        Me.TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' Enter after the due date moves the focus to textfocus2 and sets its text to "linea"; the
    ''' event is suppressed only when the typed character is code 0.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the first due date jumps straight to the accept button.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.btAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, Enter and Backspace: every other key becomes code 0 and is
    ''' suppressed. Enter moves on to the first due date box.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Strvalor As Object = "0123456789" & Chr(13) & Chr(8)
        If InStr(Strvalor, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox22.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' While cmdGrabar is disabled the grid cannot be edited, and the click only moves the focus to
    ''' cmdNuevo. Otherwise the clicked row's hidden Lin cell becomes Linea_2 and that line is
    ''' loaded for editing. Any exception during the lookup is swallowed, so the click then changes
    ''' nothing more.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = grilla.HitTest(e.X, e.Y)
            Linea_2 = CInt(Me.DgCuotas.Item(hti.Row, 0))
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Same copy as cargardetalle2, but it leaves the cursor on the amount box, because a clicked
    ''' line is usually edited for its amount.
    ''' </summary>
    Private Sub CargarLinea2()

        Me.TxtMoneda16.Text = (detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        Me.TxtMoneda13.Text = (detCobranza.Rows(Linea_2 - 1).Item("Importe"))
        Me.TextBox25.Text = (detCobranza.Rows(Linea_2 - 1).Item("Vencimiento"))
        Me.TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Enter moves from the installment number to the amount.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the amount to the due date.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closes the installment panel when there are no rows at all. Otherwise it compares the summed
    ''' installments with the invoice total; on a mismatch it warns, sets CargarFormaPago to 2 and
    ''' sends the user back to the installment count. The panel is hidden only when CargarFormaPago
    ''' is 3.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        ' This local count hides the form-level cuentacuota, so the value set by GeneraCuotas is
        ' not changed here.
        Dim cuentacuota As Integer
        Dim importemn, totalMN As Decimal


        If detCobranza.Rows.Count = 0 Then
            Me.Panel1.Visible = False
            RadioButton7.Focus()
            Exit Sub
        Else
            cuentacuota = detCobranza.Rows.Count

            importemn = CType(Me.TxtMoneda14.Text, Decimal)
            totalMN = CType(Me.TxtMoneda12.Text, Decimal)
            If importemn <> totalMN Then
                Call Mensaje("la suma de los importes no coinciden con el total de la factura")
                CargarFormaPago = 2
                Me.NumericUpDown1.Focus()
            End If
        End If

        If CargarFormaPago = 3 Then
            Me.Panel1.Visible = False
        End If

        RadioButton7.Focus()

    End Sub

    ''' <summary>
    ''' Closing the panel sets CargarFormaPago to 3 and enables the panels again. The generated
    ''' installments and the grid binding are dropped only while the button reads "&amp;Grabar", so
    ''' the rows of a record opened in another mode are kept.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        CargarFormaPago = 3
        Me.Panel1.Visible = False

        If Me.cmdGrabar.Text = "&Grabar" Then
            Me.detCobranza.Rows.Clear()
            Me.DgCuotas.TableStyles.Clear()
            Me.DgCuotas.DataSource = Nothing
        End If

        HabilitarPaneles()
        EstadoDetalle2 = 0

    End Sub

    ''' <summary>
    ''' Choosing installment payment runs the optional credit limit check, then computes the first
    ''' due date and generates the installments before showing the panel.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked = True Then

            If ControlLimite = 1 Then
                Dim saldococliente As Decimal = 0
                Dim cotizacion, TotalNota As Decimal
                cotizacion = CType(Me.TxtMoneda1.Text, Decimal)
                TotalNota = CType(Me.TxtMoneda12.Text, Decimal)
                ' The balance is measured in the local currency: the current balance plus the
                ' invoice total times the exchange rate. Example: a balance of 1000, a total of 50
                ' and a rate of 20 give 2000, which is over a limit of 1500, so the user is warned
                ' and Estado becomes 9. The sale is not blocked here.
                saldococliente = totalsaldo + ((TotalNota) * cotizacion)
                If saldococliente > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    Estado = 9
                End If
            End If

            PrimerVencimiento()
            GeneraCuotas()

            ' GeneraCuotas stores 1 for a single payment, so NumericUpDown1 shows that case as 0,
            ' which is the count GeneraCuotas reads as a single payment.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    Me.NumericUpDown1.Value = 0
                Else
                    Me.NumericUpDown1.Value = cuentacuota
                End If
                Me.btAceptar.Focus()
            Else
                Me.NumericUpDown1.Focus()
                Me.NumericUpDown1.Select(0, 3)
            End If

            Panel1.BringToFront()
            Me.Panel1.Visible = True
            Me.btAceptar.Focus()

        End If


    End Sub


    ''' <summary>
    ''' The arrow-key handlers form an up/down chain through the header fields: TxtMoneda1,
    ''' TxtMoneda2, TextBox2, TextBox7, TxtMoneda17 and TextBox18, with TextBox6 above TxtMoneda1
    ''' and TextBox5 above TextBox6.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda2.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox17.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the voucher date only while editing. A valid entry is rewritten in the standard date
    ''' form by converting it to Date and back, and an invalid entry is cleared. A blank box gets
    ''' both the blank message and the invalid-date message, because the blank text also fails
    ''' IsDate.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        If Me.TextBox5.Text = "" Then
            Call Mensaje("La fecha del comprobante no puede quedar en blanco")
            Me.TextBox5.Focus()
        End If
        If IsDate(Me.TextBox5.Text) = True Then
            Me.TextBox5.Text = CDate(Me.TextBox5.Text)
        Else
            Me.TextBox5.Text = ""
            Call Mensaje("La fecha introducida no es válida")
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda2.Focus()
        End Select
    End Sub


    Private Sub TxtCotizacion2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each rate radio button keeps its rate in Tag; choosing it copies that rate into the currency
    ''' box and formats it with TextoText. Nothing changes while cmdGrabar is disabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub

        Me.TxtMoneda1.Text = rbCotizacion1Compra.Tag
        Me.TxtMoneda1.TextoText(TxtMoneda1.Text)

    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub

        Me.TxtMoneda1.Text = rbCotizacion1Venta.Tag
        Me.TxtMoneda1.TextoText(TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub

        Me.TxtMoneda2.Text = rbCotizacion2Compra.Tag
        Me.TxtMoneda2.TextoText(TxtMoneda2.Text)

    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        Me.TxtMoneda2.Text = rbCotizacion2Venta.Tag
        Me.TxtMoneda2.TextoText(TxtMoneda2.Text)
    End Sub


    ''' <summary>
    ''' Checks the first due date and, when it is valid, rebuilds the installments from it. The
    ''' comparison with the voucher date runs only when TextBox5 has text, and a due date earlier
    ''' than the voucher date stops here before any installments are made.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        If Me.TextBox22.Text = "" Then
            Call Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            Me.TextBox22.Focus()
        End If
        Dim fechcte As Date
        If Me.TextBox5.Text <> "" Then
            If IsDate(Me.TextBox22.Text) = True Then

                fechcte = CType(Me.TextBox22.Text, Date)
                If fechcte < CType(Me.TextBox5.Text, Date) Then
                    Call Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    Me.TextBox22.Focus()
                    Exit Sub
                End If

                ' A negative count only gets a warning; GeneraCuotas still runs.
                If Me.NumericUpDown1.Value < 0 Then
                    Call Mensaje("No ha definido la cantidad de cuotas")
                    Me.NumericUpDown1.Focus()
                End If
                GeneraCuotas()

            Else
                Call Mensaje("La fecha introducida no es válida")
                Me.TextBox22.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums Importe over every detCobranza row into TxtMoneda14 and warns when the sum differs from
    ''' the invoice total. The comparison reads the sum back from the box after TextoSQL, so it
    ''' checks the value the box displays.
    ''' </summary>
    Private Sub MakeTotalesCobranza()

        Dim totalcobranza, cuotapago, importemn, totalMN As Decimal
        Dim i As Integer
        Dim cuentacuota As Integer
        cuentacuota = detCobranza.Rows.Count
        For i = 1 To cuentacuota
            cuotapago = CType(detCobranza.Rows(i - 1).Item("Importe"), Decimal)
            totalcobranza = totalcobranza + cuotapago
        Next

        Me.TxtMoneda14.Text = CStr(totalcobranza)
        Me.TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        importemn = CType(Me.TxtMoneda14.Text, Decimal)
        totalMN = CType(Me.TxtMoneda12.Text, Decimal)
        If importemn <> totalMN Then
            Call Mensaje("la suma de los importes no coinciden con el total de la factura")
            Me.NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but formatted with TextoText and without comparing it to
    ''' the invoice total. Each Importe is added as an Object, so it is converted at run time.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()

        Dim totalcobranza As Decimal
        Dim i As Integer
        Dim cuentacuota As Integer
        cuentacuota = detCobranza.Rows.Count
        For i = 1 To cuentacuota

            totalcobranza += detCobranza.Rows(i - 1).Item("Importe")
        Next

        Me.TxtMoneda14.Text = CStr(totalcobranza)
        Me.TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    ''' <summary>
    ''' Locks the header groups and Panel2; HabilitarPaneles below undoes it and is called when the
    ''' installment panel is cancelled.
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
    ''' Enter moves on to TextBox9. An asterisk opens the VENDEDOR lookup, then TextBox7 is bound
    ''' again to the NUMCODIGO of the chosen key in Campo_clave_tablas. e.Handled keeps the asterisk
    ''' out of the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If

        If KeyAscii = 42 Then

            Dim ds As New DataSet
            Call buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            Me.TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CType(Val(Campo_clave_tablas), String), EmpCodigo)
            Me.TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox7.Text = Me.TextBox7.Text.Trim
            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TxtMoneda17.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Validates the salesperson code, updating Label29 and reporting any message, then loads that
    ''' salesperson's commission rate from PORCENCOMI using the key in TextBox7.Tag.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
        PorVendedor = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
    End Sub


    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            cmdGrabar.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1 or 0, and Estado follows the checkbox.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            TextBox8.Text = CStr(1)
            Estado = 1
        Else
            TextBox8.Text = CStr(0)
            Estado = 0
        End If
    End Sub

    ''' <summary>
    ''' Any value other than 1, including blank or non-numeric text, which Val reads as 0, unchecks
    ''' the box.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from TxtMoneda17 to TextBox18, the same target as the down arrow.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            Me.TextBox18.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox18.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox11 holds 1 for RadioButton3 and 0 for RadioButton4, but only while editing with no
    ''' detVentasPunto lines. Once lines exist in "&amp;Grabar" or "&amp;GrabarMod." mode the user
    ''' is told this can only be set before the detail is loaded.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled = True And Me.detVentasPunto.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1

            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If Me.detVentasPunto.Rows.Count > 0 Then
                    Call Mensaje("Solo puede definir antes de cargar el detalle...")
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled = True And Me.detVentasPunto.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0

            End If

        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If Me.detVentasPunto.Rows.Count > 0 Then
                    Call Mensaje("Solo puede definir antes de cargar el detalle...")
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' opcion keeps whether RadioButton1 was checked at the previous event. TextBox13 and TextBox3
    ''' are updated only when that value is non-zero and editing is enabled: 0 and "CON" when
    ''' RadioButton1 is checked, 1 and "CRE" when it is not.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If opcion <> 0 Then
            If Me.cmdGrabar.Enabled = True Then
                If RadioButton1.Checked = False Then
                    TextBox13.Text = 1
                    TextBox3.Text = "CRE"
                    impresion = 2
                Else
                    TextBox13.Text = 0
                    TextBox3.Text = "CON"
                    impresion = 2
                End If

            End If
        End If
        If RadioButton1.Checked = True Then
            opcion = 1
        Else
            opcion = 0
        End If

    End Sub

    ''' <summary>
    ''' Any TextBox11 value other than 1 selects RadioButton4.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' A value of 1 selects installment payment (RadioButton2). Any other value selects
    ''' RadioButton1 and drops the installment rows and the grid binding. Nothing happens while
    ''' opcion is 0.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If opcion <> 0 Then

            If Val(TextBox13.Text) = 1 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
                Me.detCobranza.Rows.Clear()
                Me.DgCuotas.TableStyles.Clear()
                Me.DgCuotas.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter inside GroupBox7 moves to the installment total box.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtMoneda14.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the configuration flags for EmpCodigo from the reader; if several rows come back, the
    ''' last one wins, and with none the previous values stay. The inner Catch rethrows so that
    ''' Finally closes the reader, and the outer handler then shows the error message.
    ''' </summary>
    Public Sub CargarVentasPuntoConfig()
        Try
            dr = sentVentasPunto.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                End While
            Catch
                Throw
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
            Call Mensaje("No se pudo cargar la configuración: " & ex.Message)
        Finally
        End Try
    End Sub

End Class
End Namespace
