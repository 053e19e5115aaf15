' Handles the payment side of a point-of-sale invoice form: it splits the invoice total into dated
' installments, checks that they add up to the total and can warn about the credit limit. It also
' covers keyboard navigation, exchange-rate picking, salesperson lookup, configuration loading and
' a branch stock check. Choosing the credit option (RadioButton2) runs PrimerVencimiento and
' GeneraCuotas, which fill detCobranza and bind it to DgCuotas inside Panel1. Clicking a row loads
' it for editing through CargarLinea2, and btAceptar or btCancelar closes the panel. Hidden text
' boxes (TextBox8, TextBox11, TextBox13) hold the stored value of a check box or radio pair, and
' their TextChanged handlers push that value back to the controls. Most handlers act only while
' cmdGrabar is enabled, which they treat as edit mode.
Imports System.Data.OleDb


Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the installment schedule: the spinner gives the count, TextBox22 the first due date
    ''' and TxtMoneda12 the invoice total. Each pass puts the quota number, amount and due date into
    ''' the detail editors, calls MakeDataSetCobranza and then clears the editors. Rounding
    ''' leftovers are moved into one row, the grid is bound and TxtMoneda14 shows the final sum.
    ''' cuentacuota ends as 1 for a count of 0, otherwise as the count.
    ''' </summary>
    Private Function GeneraCuotas()

        ' A new DataSet is made and MakeTableFpago runs before any quota is produced, so each call
        ' starts a new schedule instead of adding to the previous one.
        myDataSet2 = New DataSet
        MakeTableFpago()

        Limpiardetallepago()
        Dim nrocuotas, cuotas As Integer
        Dim totalimp As Decimal
        Dim totalizar As Decimal


        Dim fechavencimiento As Date
        nrocuotas = NumericUpDown1.Value
        ' Implicit string-to-Date conversion, so TextBox22 must hold a valid date or this line
        ' throws.
        fechavencimiento = TextBox22.Text
        ' Clears the row pointer and the edit state that CargarLinea2 sets (EstadoDetalle2 = 2),
        ' so an old selection does not carry into the new schedule.
        Linea_2 = 0
        EstadoDetalle2 = 0
        Dim importecuotas As Decimal
        If nrocuotas = 0 Then

            importecuotas = TxtMoneda12.Text

        Else
            totalimp = TxtMoneda12.Text
            ' Example: a total of 100 over 3 quotas with canDecimales 2 gives 33.33 per quota.
            importecuotas = Math.Round(totalimp / nrocuotas, canDecimales)
        End If

        If nrocuotas = 0 Then
            ' With nrocuotas 0 this loop runs once (0 To 0). The single quota is numbered 0 and
            ' carries the whole total, so totalizar equals the invoice total and no correction
            ' follows.
            For cuotas = 0 To nrocuotas
                TxtMoneda16.Text = cuotas
                TxtMoneda13.Text = importecuotas
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechavencimiento

                ' Each due date is the previous one plus frecuencia days. With frecuencia 30, the
                ' second quota falls 30 days after the first and the third 60 days after it.
                fechavencimiento = fechavencimiento.AddDays(frecuencia)
                totalizar = totalizar + importecuotas
                MakeDataSetCobranza()
                Limpiardetallepago()

            Next
            cuentacuota = 1
        Else


            ' Quotas are numbered from 1, and the correction below finds a row by quota number
            ' minus 1.
            For cuotas = 1 To nrocuotas

                TxtMoneda16.Text = cuotas
                TxtMoneda13.Text = importecuotas
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fechavencimiento

                fechavencimiento = fechavencimiento.AddDays(frecuencia)
                totalizar = totalizar + importecuotas
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = nrocuotas

        End If


        ' Moves any rounding excess off the last row or any shortfall onto the first row. Example:
        ' 100 over 3 sums to 99.99, so the first row becomes 33.34. 100 over 6 sums to 100.02 (6 ×
        ' 16.67), so the last row becomes 16.65.
        If totalizar > 0 Then
            Dim total_factura As Decimal = TxtMoneda12.Text
            If totalizar <> total_factura Then

                Dim cantidad_registro As Decimal
                If totalizar > total_factura Then

                    ' The row is taken by position nrocuotas - 1, which relies on detCobranza
                    ' holding one row per quota in the order the loop produced them.
                    cantidad_registro = detCobranza.Rows(nrocuotas - 1)("Importe")
                    TxtMoneda13.Text = cantidad_registro - (totalizar - total_factura)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(nrocuotas - 1)("Importe") = TxtMoneda13.Text
                Else

                    cantidad_registro = detCobranza.Rows(0)("Importe")
                    TxtMoneda13.Text = cantidad_registro + (total_factura - totalizar)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If

                ' The sum is taken again from the stored rows, so TxtMoneda14 shows what was
                ' written back after formatting through TextoSQL.
                totalizar = 0
                For cuotas = 1 To nrocuotas
                    cantidad_registro = detCobranza.Rows(cuotas - 1)("Importe")
                    totalizar = totalizar + cantidad_registro
                Next
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")

        TxtMoneda14.Text = totalizar
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' Enter in the quota due-date editor sets textfocus2 to "linea" and focuses it. This ends the
    ''' editor chain TxtMoneda16 → TxtMoneda13 → TextBox25.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim keyc As Short
        keyc = Asc(e.KeyChar)

        If keyc = System.Windows.Forms.Keys.Enter Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If

        If keyc = 0 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the first-due-date field jumps straight to btAceptar.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress

        Dim keyc As Short
        keyc = Asc(e.KeyChar)
        If keyc = System.Windows.Forms.Keys.Enter Then
            btAceptar.Focus()
        End If

        If keyc = 0 Then
            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Only digits, Enter and Backspace get through. Any other key is turned into code 0 and
    ''' swallowed with e.Handled, so the count never receives letters or signs. Enter also moves
    ''' focus to the first due date.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim keyc As Short
        Dim cadena As String
        keyc = Asc(e.KeyChar)
        cadena = "0123456789" + vbCr + vbBack
        If InStr(cadena, Chr(keyc)) = 0 Then
            keyc = 0
        Else
            If keyc = Keys.Enter Then
                TextBox22.Focus()
            End If
        End If
        If keyc = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' While editing, a click on a quota row loads that row into the editors. Outside edit mode the
    ''' click only moves focus to cmdNuevo.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        If Not cmdGrabar.Enabled Then

            cmdNuevo.Focus()
        Else

            Try

                Dim myGrid As DataGrid = CType(sender, DataGrid)
                Dim myHitTestInfo As DataGrid.HitTestInfo
                ' The hit test gives the clicked row, and its column 0 (the quota number) becomes
                ' Linea_2. Any exception from this lookup or from CargarLinea2 is absorbed by the
                ' empty Catch.
                myHitTestInfo = myGrid.HitTest(e.X, e.Y)

                ' Fijamos la actual
                Linea_2 = DgCuotas.Item(myHitTestInfo.Row, 0)

                DgCuotas.Select(myHitTestInfo.Row)

                CargarLinea2()   ' sin este segundo click no entra el focus al texto

            Catch
            Finally
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reads row Linea_2 - 1, so Linea_2 is treated as a 1-based quota number that matches the row
    ''' position. EstadoDetalle2 = 2 marks that an existing quota is loaded; GeneraCuotas and
    ''' btCancelar reset it to 0.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Enter moves from the quota number editor to the amount editor.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress

        Dim keyc As Short
        keyc = Asc(e.KeyChar)
        If keyc = System.Windows.Forms.Keys.Enter Then
            TxtMoneda13.Focus()
        End If

        If keyc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim keyc As Short
        keyc = Asc(e.KeyChar)
        If keyc = System.Windows.Forms.Keys.Enter Then
            TextBox25.Focus()
        End If

        If keyc = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' CargarFormaPago starts at 3, the accepted state. With no quota rows the panel simply closes.
    ''' Otherwise the grid total in TxtMoneda14 must equal the invoice total in TxtMoneda12. A gap
    ''' such as 99.99 against 100 sets the state to 2 and keeps Panel1 open.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        Dim totcuotas, totfac As Decimal

        If detCobranza.Rows.Count = 0 Then

            Panel1.Visible = False
        Else
            Dim cant As Integer = detCobranza.Rows.Count
            totcuotas = TxtMoneda14.Text     'lo que muestra la grilla


            totfac = TxtMoneda12.Text
            If totcuotas <> totfac Then

                Mensaje("la suma de los importes no coinciden con el total de la factura")
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            End If

            If CargarFormaPago = 3 Then

                Panel1.Visible = False
            End If
        End If
        RadioButton7.Focus()
    End Sub

    ''' <summary>
    ''' Cancel always closes the panel and sets CargarFormaPago to 3. Only when the save button
    ''' reads "&amp;Grabar" are the quota rows and the grid binding dropped; otherwise the schedule
    ''' is kept. The panels disabled by DehabilitarPaneles are turned back on.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click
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
    ''' When ControlLimite is 1, the invoice total is converted with the rate in TxtMoneda1 and
    ''' added to totalsaldo. Example: a balance of 500 plus 100 at rate 2 gives 700, which is over a
    ''' limit of 600, so the user is warned and Estado becomes 9. The schedule is still built
    ''' afterwards.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

        If RadioButton2.Checked Then

            'CONTROL LIMITE DE CREDITO

            If ControlLimite = 1 Then

                Dim totalvariables As Decimal
                totalvariables = 0
                Dim cotizacionfac As Decimal
                cotizacionfac = TxtMoneda1.Text

                Dim totfac As Decimal
                totfac = TxtMoneda12.Text
                totalvariables = totalsaldo + (totfac * cotizacionfac)

                If totalvariables > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    Estado = 9
                End If
            End If


            ' PrimerVencimiento runs first, and GeneraCuotas then reads the first due date from
            ' TextBox22.
            PrimerVencimiento()
            GeneraCuotas()

            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                ' A cuentacuota of 1 is shown as 0 in the spinner, the setting for which
                ' GeneraCuotas builds a single row with the whole total.
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If

                btAceptar.Focus()
            Else

                NumericUpDown1.Focus()
                ' Selecting the start of the spinner text lets the user's typing replace the
                ' current count.
                NumericUpDown1.Select(0, 3)
            End If

            Panel1.BringToFront()
            Panel1.Visible = True
            ' Focus is set again after Panel1 becomes visible, because controls inside a hidden
            ' panel cannot take focus.
            If cuentacuota > 0 Then
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus through the header fields in a fixed chain. This handler
    ''' is attached to txtCliente, with TxtMoneda2 above it and TextBox7 below it.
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
    ''' While editing, a valid date is written back through CDate, which shows it in the current
    ''' culture's date format. A blank or unparsable entry ends up empty, with a message.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled Then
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
    ''' While editing, the rate in TxtMoneda1 is replaced by the value held in the Tag of the chosen
    ''' buy-rate button, then passed through TextoText.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same as the first currency's buttons, but fills the second rate field, TxtMoneda2.
    ''' </summary>
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' The date check runs only when the invoice date in TextBox5 is filled. A first due date
    ''' earlier than the invoice date is rejected. Otherwise the whole schedule is regenerated, so
    ''' any amounts edited in the grid are lost.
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

                Else
                    If NumericUpDown1.Value < 0 Then

                        Mensaje("No ha definido la cantidad de cuotas")
                        NumericUpDown1.Focus()
                    End If
                    GeneraCuotas()
                End If
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox22.Focus()


            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds up Importe over every quota row, writes the sum through TextoSQL, then reads the
    ''' displayed value back to compare it with the invoice total. Example: rows of 33.33, 33.33 and
    ''' 33.34 total 100 and match an invoice of 100.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim totalcob, acumtot, totcuotas, totfac As Decimal


        Dim i, cant As Integer

        cant = detCobranza.Rows.Count
        For i = 1 To cant
            totalcob = detCobranza.Rows(i - 1).Item("Importe")
            acumtot = acumtot + totalcob

        Next
        TxtMoneda14.Text = acumtot
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        totcuotas = TxtMoneda14.Text     'lo que muestra la grilla


        totfac = TxtMoneda12.Text
        If totcuotas <> totfac Then

            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but formatted with TextoText and without comparing it to
    ''' the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim acumtot As Decimal


        Dim i, cant As Integer

        cant = detCobranza.Rows.Count
        For i = 1 To cant
            acumtot += detCobranza.Rows(i - 1).Item("Importe")
        Next
        TxtMoneda14.Text = acumtot
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub

    ''' <summary>
    ''' Disables the four containers that HabilitarPaneles turns back on, which btCancelar does when
    ''' it closes the quota panel.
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
    ''' Enter moves focus to TextBox9. Key code 42 opens the salesperson lookup and binds the field
    ''' to the chosen record.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyc As Short
        keyc = Asc(e.KeyChar)
        If keyc = System.Windows.Forms.Keys.Enter Then
            TextBox9.Focus()
        End If

        If keyc = 42 Then

            Dim dss As New DataSet

            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")

            ' Existing bindings are removed first, because a control cannot hold two bindings for
            ' the same Text property.
            TextBox7.DataBindings.Clear()

            dss.Dispose()
            dss.Clear()
            dss = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            ' The text is bound to NUMCODIGO in the result table named "Table" of the dataset
            ' returned for the key picked in MdBuscador.
            TextBox7.DataBindings.Add(New Binding("Text", dss, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim
            ' Marks the lookup key as handled so it is not typed into the field.
            e.Handled = True
        End If
        If keyc = 0 Then

            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCliente.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Shows whatever message the code validation returns, then loads the salesperson's commission
    ''' (PORCENCOMI) into PorVendedor, keyed by TextBox7.Tag rather than the typed text.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        ' carga el detalle
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))

        PorVendedor = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)

    End Sub

    ''' <summary>
    ''' Enter on the check box moves focus to the save button.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim keyc As Short
        keyc = Asc(e.KeyChar)
        If keyc = System.Windows.Forms.Keys.Enter Then
            Me.cmdGrabar.Focus()

        End If

        If keyc = 0 Then

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox8 stores the box as 1 or 0, and Estado follows it, overwriting any earlier value such
    ''' as the 9 set by the credit check.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then

            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0

        End If

    End Sub

    ''' <summary>
    ''' Loading 1 into TextBox8 checks the box and any other value clears it. Because CheckedChanged
    ''' fires only on an actual change, the two handlers do not keep triggering each other.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress

        Dim keyc As Short
        keyc = Asc(e.KeyChar)
        If keyc = System.Windows.Forms.Keys.Enter Then
            TextBox18.Focus()

        End If

        If keyc = 0 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' While editing and before any sale detail row exists, TextBox11 records 1 for RadioButton3.
    ''' Once detail rows exist the choice is not stored, and in the save or modify mode a message
    ''' explains why.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled And detVentasPunto.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentasPunto.Rows.Count > 0 Then Mensaje("Solo puede definir antes de cargar el detalle...")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The mirror of RadioButton3: while editing with no detail rows, checking RadioButton4 stores
    ''' 0 in TextBox11.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled And detVentasPunto.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentasPunto.Rows.Count > 0 Then Mensaje("Solo puede definir antes de cargar el detalle...")
            End If
        End If
    End Sub

    ''' <summary>
    ''' opcion holds whether RadioButton1 was checked after the previous call, and it is updated
    ''' only at the end. So TextBox13 and the document type are written only when that earlier state
    ''' was checked. Checked stores 0 and "FCON"; cleared stores 1 and "FCRE".
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If opcion <> 0 Then
            If cmdGrabar.Enabled Then

                If RadioButton1.Checked = False Then
                    TextBox13.Text = 1
                    TextBox3.Text = "FCRE"
                    impresion = 2

                Else
                    TextBox13.Text = 0
                    TextBox3.Text = "FCON"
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
    ''' Val turns an empty or non-numeric value into 0, so anything but 1 selects RadioButton4.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged


        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' When opcion is set, 1 selects RadioButton2. Any other value selects RadioButton1 and throws
    ''' away the quota schedule and its grid binding.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

        If opcion <> 0 Then
            If Val(TextBox13.Text) = 1 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False

                detCobranza.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing

            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter inside GroupBox7 moves focus to the quota total field.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress

        Dim keyc As Short
        keyc = Asc(e.KeyChar)
        If keyc = System.Windows.Forms.Keys.Enter Then
            TxtMoneda14.Focus()

        End If

        If keyc = 0 Then

            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Loads five sales settings for company EmpCodigo. If several rows come back the last one
    ''' wins, and if none come back the fields keep their earlier values. The inner Finally closes
    ''' the reader even when reading a field fails, and errors are shown with Mensaje instead of
    ''' being passed up.
    ''' </summary>
    Public Sub CargarVentasPuntoConfig()
        Try

            dr = sentVentasPunto.BuscarConfiguracion(EmpCodigo)


            Try
                While dr.Read()

                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")

                End While

            Catch exLectura As Exception
                Mensaje(exLectura.Message)
            Finally
                dr.Close()
            End Try
        Catch exConfig As Exception
            Mensaje(exConfig.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The Up and Down arrows step between the neighbouring amount fields.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows move from the quota count to the first due date; the matching TextBox22 handler
    ''' sends both back, so the two fields toggle.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()

        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' A blank quantity becomes 0. The stock is read for product TextBox9.Tag in branch
    ''' TextBox17.Tag. When StockNegativo is False, zero stock or a quantity above stock shows a
    ''' warning and sends focus back to the product; for example, 8 entered against a stock of 5 is
    ''' warned. If no row comes back, nothing is checked.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        dr = sentVentasPunto.Producto_Sucursal(Val(TextBox9.Tag), CLng(TextBox17.Tag))

        Dim cantSuc As Decimal   ' canti de existencia
        Dim ingresado As Decimal = TxtMoneda3.Text

        While (dr.Read)


            cantSuc = dr("cantidad")
            If cantSuc = 0 And StockNegativo = False Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                TextBox9.Focus()
            ElseIf TxtMoneda3.Text > cantSuc And StockNegativo = False Then
                Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                TextBox9.Focus()
            End If

        End While
        dr.Close()

    End Sub

End Class
End Namespace
