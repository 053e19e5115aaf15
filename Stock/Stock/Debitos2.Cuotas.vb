' Manages the instalment (cuota) plan and several header fields of the Debitos2 form. GeneraCuotas
' splits the amount in TxtMoneda12 into equal rows of the detCobranza table, one per instalment
' and spaced by the TextBox26 day count from the date in TextBox22. It then corrects the rounding
' remainder and binds the table to DgCuotas through the style from MakeDataStyleCobranza. Clicking
' a grid row loads it back into the entry boxes through the hidden Lin column, and
' MakeTotalesCobranza checks that the rows add up to the invoice amount. The other handlers move
' focus with Enter and the arrow keys and validate dates, seller and branch codes against the
' database; the branch check also proposes the next voucher number.
Imports BaseDato.BD

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid style for the detCobranza table and installs it as the single style of
    ''' DgCuotas, returning Nothing. The style is matched by table name, so it can be installed
    ''' before or after the table is recreated and bound, as GeneraCuotas and btCancelar_Click both
    ''' do.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        '//para agregar un estilo a la tabla nueva de detalle
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detCobranza"   '// se debe igualar a la tabla que contiene los datos en el dataset para que luego caargue la fila correspondiente.
        ts1.AlternatingBackColor = Color.LightGray

        Dim cs0 As New DataGridTextBoxColumn
        cs0.MappingName = "Lin"   '// el mapping name debe coincidir con la columna correspondiente del set de datos.
        cs0.HeaderText = "Lin"
        ' Width 0 hides the line number, but DgCuotas_MouseUp still reads it from column 0 to find
        ' the clicked row.
        cs0.Width = 0
        ts1.GridColumnStyles.Add(cs0)

        Dim cs1 As New DataGridTextBoxColumn
        cs1.MappingName = "Cuota"   '// el mapping name debe coincidir con la columna correspondiente del set de datos.
        cs1.HeaderText = "Cuota"
        cs1.Width = 50
        ts1.GridColumnStyles.Add(cs1)

        Dim cs2 As New DataGridTextBoxColumn
        cs2.MappingName = "Importe"
        cs2.HeaderText = "Importe"   '//columna visible
        cs2.Width = 100
        ts1.GridColumnStyles.Add(cs2)

        Dim cs3 As New DataGridTextBoxColumn
        cs3.MappingName = "Vencimiento"
        cs3.HeaderText = "Vencimiento"   '//columna visible
        cs3.Width = 100
        ts1.GridColumnStyles.Add(cs3)

        '//estilo de los registros seleccionados
        ts1.SelectionBackColor = Drawing.Color.PaleGreen

        ' The grid itself accepts no typing; a clicked row is loaded into TxtMoneda16, TxtMoneda13
        ' and TextBox25 for editing.
        DgCuotas.ReadOnly = True

        '//agrego el objeto a la tabla
        DgCuotas.TableStyles.Clear()
        ' Clearing first keeps a single style when this method is called again on every
        ' regeneration.
        DgCuotas.TableStyles.Add(ts1)

        Return Nothing
    End Function

    ''' <summary>
    ''' Starts entry of a new instalment by clearing the detail boxes and placing the cursor in the
    ''' instalment-number box.
    ''' </summary>
    Private Function agregarcuotas()

        Limpiardetallepago()

        TxtMoneda16.Focus()

        Return Nothing
    End Function

    ''' <summary>
    ''' Copies row Linea_2 of detCobranza into the entry boxes; Linea_2 is 1-based, so Linea_2 = 3
    ''' reads Rows(2). EstadoDetalle2 becomes 2, the value CargarLinea2 also sets and
    ''' btCancelar_Click and GeneraCuotas reset to 0.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2

        Return Nothing
    End Function

    ''' <summary>
    ''' Requires an amount and a due date, then passes the boxes to MakeDataSetCobranza, restyles
    ''' and rebinds the grid and rechecks the totals. Returns True on success, while an early Exit
    ''' Function returns Nothing, so callers can tell the two apart.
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

        ' MakeDataSetCobranza takes the values from the boxes, as in GeneraCuotas, and runs first
        ' so that the rebinding and MakeTotalesCobranza see the updated table.
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        MakeTotalesCobranza()

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the plan from scratch with a new DataSet and table and then adds one row per
    ''' instalment, so earlier rows and hand edits are discarded.
    ''' </summary>
    Private Function GeneraCuotas()
        myDataSet2 = New DataSet()
        MakeTableFpago()

        Limpiardetallepago()

        Dim x As Integer
        Dim importeAPagar, suma, saldocancelado, saldodife, sumasaldodif, importecuota As Decimal
        Dim cantidadDecuotas As Integer
        Dim fecha As Date

        cantidadDecuotas = NumericUpDown1.Value
        ' The text is converted implicitly; a value that is not a date throws here, as does a
        ' non-numeric amount on the next conversions.
        fecha = TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        frecuencia = TextBox26.Text
        importeAPagar = TxtMoneda12.Text
        ' Nothing assigns the Decimal default, so the sum starts at 0.
        suma = Nothing
        ' A count of 0 means a single payment of the full amount, with no rounding.
        If cantidadDecuotas = 0 Then
            importecuota = TxtMoneda12.Text
        Else
            ' Example: 100 over 3 with canDecimales = 2 gives 33.33 per instalment, leaving 0.01
            ' for the correction below.
            importecuota = Math.Round(importeAPagar / cantidadDecuotas, canDecimales)
        End If

        If cantidadDecuotas = 0 Then
            ' With a count of 0 this loop runs once, for x = 0, so the single row is numbered 0
            ' and carries the whole amount; suma then equals the amount and the correction below
            ' is skipped.
            For x = 0 To cantidadDecuotas
                TxtMoneda16.Text = x
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text) '/ sumar con comas
                TextBox25.Text = fecha
                ' Each row takes the date before it advances, so the first instalment falls on the
                ' TextBox22 date and each later one frecuencia days after the previous.
                fecha = fecha.AddDays(frecuencia)
                suma = suma + importecuota  '/ sumador
                ' MakeDataSetCobranza consumes the values just placed in the boxes, and
                ' Limpiardetallepago then clears them for the next pass.
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            ' cuentacuota records the plan size that cuotas later uses to restore the spinner.
            cuentacuota = 1
        Else

            For x = 1 To cantidadDecuotas
                TxtMoneda16.Text = x
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text) '/ sumar con comas
                TextBox25.Text = fecha
                fecha = fecha.AddDays(frecuencia)
                suma = suma + importecuota  '/ sumador
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = cantidadDecuotas
        End If

        ' Rounding correction: the gap between the sum of equal instalments and the amount is
        ' moved into one row so the plan matches exactly.
        If suma > 0 Then
            If suma <> importeAPagar Then
                ' Overshoot example: 200 over 3 rounds to 66.67 each, sum 200.01, so the last
                ' instalment becomes 66.67 - 0.01 = 66.66.
                If suma > importeAPagar Then
                    Dim ultimcuotapendienfac As Decimal
                    ultimcuotapendienfac = detCobranza.Rows(cantidadDecuotas - 1).Item("Importe")
                    saldocancelado = suma - importeAPagar
                    saldodife = ultimcuotapendienfac - saldocancelado
                    TxtMoneda13.Text = saldodife
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(cantidadDecuotas - 1).Item("Importe") = TxtMoneda13.Text

                Else
                    ' Shortfall example: 100 over 3 sums to 99.99, so 0.01 is added; the base
                    ' comes from the last row, but since every row holds the same amount, the
                    ' first row receives 33.34.
                    Dim ultimcuotapendienfac As Decimal
                    ultimcuotapendienfac = detCobranza.Rows(cantidadDecuotas - 1).Item("Importe")
                    sumasaldodif = importeAPagar - suma
                    saldodife = ultimcuotapendienfac + sumasaldodif
                    TxtMoneda13.Text = saldodife
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If

                ' Re-adds the stored rows so that the total shown is what the table holds after
                ' the correction and formatting.
                suma = 0
                For x = 1 To cantidadDecuotas
                    importecuota = detCobranza.Rows((x - 1)).Item("Importe")
                    suma = suma + importecuota
                Next
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        TxtMoneda14.Text = suma
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        Return Nothing
    End Function

    ''' <summary>
    ''' Enter sets textfocus2 to "linea" and hands it the cursor.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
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
    ''' Enter moves from the first due date to btAceptar.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Lets only digits, Enter and Backspace through; any other key is turned into 0 below and
    ''' swallowed through e.Handled. Enter moves on to the day-count box TextBox26.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim var As Object

        var = "0123456789" & ControlChars.Cr & ChrW(Keys.Back)

        If InStr(var, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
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
    ''' Maps a click to a plan row. Column 0 of the clicked row is the hidden Lin value, used as the
    ''' 1-based Linea_2, which requires Lin to number the rows 1, 2, 3 in grid order.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        ' Any exception raised on the way, for example for a click that does not hit a row, is
        ' discarded by the empty Catch.
        Try
            Dim dg As DataGrid
            dg = sender
            Dim myhit As DataGrid.HitTestInfo  '/ Declares a hit-test variable.

            '/ Retrieves the result of the hit test.
            myhit = dg.HitTest(e.X, e.Y)

            Linea_2 = DgCuotas.Item(myhit.Row, 0) '/ guarda el nro de linea seleccionada myhit.row te da el nro de fila
            DgCuotas.Select(myhit.Row)

            CargarLinea2()

        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same load as cargardetalle2, except that focus goes to the amount box TxtMoneda13.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Enter chain for instalment entry: TxtMoneda16, then TxtMoneda13, then TextBox25, then
    ''' textfocus2.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

        Exit Sub
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            TextBox25.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        TextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Leaves the instalment panel by hiding Panel1 and re-enabling the containers that
    ''' DehabilitarPaneles turns off. When cmdGrabar shows "&amp;Grabar", the data set is also
    ''' replaced by one with an empty detCobranza table, so no plan is kept.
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
    ''' Acts only when RadioButton2 is checked. It first warns, without blocking, if the current
    ''' balance plus this sale exceeds LimiteCredito (totalsaldo 500, amount 100 and factor 1 give
    ''' 600). It then restores an existing plan or prepares the spinner for a new one.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked = True Then
            If ControlLimite = 1 Then
                Dim total As Decimal
                total = 0
                Dim costo As Decimal
                Dim cantidadventa As Decimal

                costo = TxtMoneda1.Text
                cantidadventa = TxtMoneda12.Text
                ' The amount in TxtMoneda12 is multiplied by TxtMoneda1, the value the
                ' rbCotizacion1 buttons copy in.
                total = totalsaldo + (cantidadventa * costo)
                If total > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If
            PrimerVencimiento()
            ' A cuentacuota above 0, as set by GeneraCuotas, means a plan exists, so the totals
            ' are rechecked and the spinner shows the stored count.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                ' A plan with cuentacuota 1 was made from zero instalments, so the spinner is set
                ' back to 0.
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
            ' Default for a fresh plan: one instalment, repeated every 30 days.
            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If

        End If
    End Sub
    ''' <summary>
    ''' Up and Down step along TextBox6, TxtMoneda1, TxtMoneda2, TextBox2, TextBox7, TextBox44,
    ''' TextBox4, TextBox45 and on to TextBox5; each KeyDown handler here links one field to its two
    ''' neighbours.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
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

        ' F10 loads an order through CargarPedido; Handled keeps the key from reaching the box.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox44.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub

    Private Sub TextBox45_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub



    Private Sub TextBox30_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TextBox44_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox44.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Rewrites a valid date in the current culture's short form, then copies the box into
    ''' TextBox28 whether or not it was valid. A blank box also fails IsDate, so it raises both the
    ''' invalid-date and the blank-date message.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If IsDate(TextBox5.Text) Then
            TextBox5.Text = CStr(CDate(TextBox5.Text))
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox5.Focus()
        End If
        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()
        End If
        TextBox28.Text = TextBox5.Text
        Exit Sub
    End Sub

    ''' <summary>
    ''' Shows the message reported by Fecha1, checks its FechaCadena text and mirrors the date into
    ''' TextBox28 and Fecha2.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Mensaje(Fecha1.Mensaje)
        If IsDate(Fecha1.FechaCadena) = False Then
            Mensaje("La fecha introducida no es válida")
            Fecha1.Focus()
        End If
        TextBox28.Text = Fecha1.FechaCadena
        Fecha2.Text = Fecha1.Text
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The four rbCotizacion handlers copy the value stored in the button's Tag into TxtMoneda1 or
    ''' TxtMoneda2 and reformat it, only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' The first due date must be present, be a valid date and not fall before the voucher date in
    ''' TextBox5; that comparison is skipped when TextBox5 does not hold a date.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()

        End If
        If IsDate(TextBox22.Text) Then
            If IsDate(TextBox5.Text) AndAlso CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()

            End If
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums Importe over every detCobranza row and shows it in TxtMoneda14. It then compares the
    ''' formatted value read back from that box with the invoice amount in TxtMoneda12; a mismatch
    ''' only warns and moves the cursor to the spinner. Example: 33.34 + 33.33 + 33.33 = 100 against
    ''' 100 passes.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim Cuenta, x As Integer
        Dim Total, Importes, TotalDetalle, Diferencia As Decimal

        Cuenta = detCobranza.Rows.Count
        For x = 1 To Cuenta
            Importes = detCobranza.Rows(x - 1).Item("Importe")
            Total = Total + Importes
        Next

        TxtMoneda14.Text = Total
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        TotalDetalle = TxtMoneda14.Text
        Diferencia = TxtMoneda12.Text
        If TotalDetalle <> Diferencia Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same sum without the comparison, formatted with TextoText instead of TextoSQL.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim Cuenta, x As Integer
        Dim Total As Decimal

        Cuenta = detCobranza.Rows.Count
        For x = 1 To Cuenta
            Total = Total + detCobranza.Rows(x - 1).Item("Importe")
        Next
        TxtMoneda14.Text = Total
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    ''' <summary>
    ''' Disables the same seven containers that HabilitarPaneles re-enables; btCancelar_Click calls
    ''' the latter when it closes the instalment panel.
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
    ''' Enter jumps to TextBox21 and queues a Tab keystroke; '*' (code 42) in an editable box opens
    ''' the seller lookup instead of typing the character.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox21.Focus()
            e.Handled = True '* Required keyboard strokes.
            SendKeys.Send("{TAB}") '* Required keyboard strokes.
        End If
        If KeyAscii = 42 And TextBox7.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", _
                             "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was picked, so the box keeps its content.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas

                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then '* Required statement.
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox44.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' While cmdGrabar is enabled, resolves the typed seller number to its key (kept in Tag, 0 when
    ''' not found), its description and its commission percentage, stored in comision. Label29 is
    ''' cleared first so that a failed lookup leaves no old description.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled = True Then
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            Else
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' While cmdGrabar is enabled, validates the branch number, sets the voucher prefix in TextBox4
    ''' and loads the matching DETPC data, then appends the next sequence number.
    ''' </summary>
    Private Sub TextBox44_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox44.Validated
        Dim resp As String
        If cmdGrabar.Enabled = True Then
            TextBox44.Text = TextBox44.Text.ToUpper
            Label140.Text = ""
            TextBox44.Tag = sentFuncion.Validar_Tabla("CODSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", TextBox44.Text, EmpCodigo)
            If TextBox44.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            Else
                Label140.Text = sentFuncion.Descripcion_Tabla("DESSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", TextBox44.Text, EmpCodigo)

                ' Numbers not listed, such as "6", leave TextBox4 as it was.
                Select Case TextBox44.Text
                    Case "1"
                        TextBox4.Text = "001-001"
                    Case "2"
                        TextBox4.Text = "001-002"
                    Case "3"
                        TextBox4.Text = "001-003"
                    Case "4"
                        TextBox4.Text = "001-004"
                    Case "5"
                        TextBox4.Text = "001-005"
                    Case "7"
                        TextBox4.Text = "001-007"
                    Case "11"
                        TextBox4.Text = "003-001"
                    Case "12"
                        TextBox4.Text = "003-002"
                End Select

                ' DETPC is keyed by the branch number left-padded to three digits, so "7" becomes
                ' "007"; style 103 renders the validity date as dd/mm/yyyy.
                TextBox45.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "IP", TextBox44.Text.Trim.PadLeft(3, "0"), EmpCodigo)
                FechitaHastaValidezTimbrado = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", "IP", TextBox44.Text.Trim.PadLeft(3, "0"), EmpCodigo)
                DesdeRango = funcion.Descripcion_Tabla("RANGO1", "DETPC", "IP", TextBox44.Text.Trim.PadLeft(3, "0"), EmpCodigo)
                HastaRango = funcion.Descripcion_Tabla("RANGO2", "DETPC", "IP", TextBox44.Text.Trim.PadLeft(3, "0"), EmpCodigo)
                ' Next number: among 13-character NUMVENTA values with this prefix (hyphen
                ' removed, e.g. "001007") and this NROTIMBRADO, the row with the highest CODVENTA
                ' gives its seven digits from position 7, plus one. Quotes are doubled so the
                ' typed values stay inside their SQL literals.
                resp = sentFuncion.Validar_Tabla("CAST(SUBSTRING(NUMVENTA,7, 7) AS FLOAT) + 1", "VENTAS", _
                                          "LEN(NUMVENTA) = 13 AND  CODVENTA = (SELECT MAX(CODVENTA) FROM VENTAS WHERE SUBSTRING(NUMVENTA,1 ,6) = '" + TextBox4.Text.Replace("-", "").Replace("'", "''") + "' " + Chr(13) + Chr(10) + _
                                          "AND NROTIMBRADO = '" + TextBox45.Text.Replace("'", "''") + "') AND 1 ", "1", EmpCodigo)

                ' Example: a last NUMVENTA of "0010070000123" yields 124, so TextBox4 becomes
                ' "001-007-0000124".
                TextBox4.Text = TextBox4.Text + "-" + resp.PadLeft(7, "0")
            End If
        End If
    End Sub

End Class
End Namespace
