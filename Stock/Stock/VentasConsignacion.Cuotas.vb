' Builds and edits the instalment schedule for a consignment sale, keeps screen fields in step
' with hidden flag boxes, and handles keyboard movement between the header fields. GeneraCuotas
' divides the total in TxtMoneda12 by the count in NumericUpDown1. For each instalment it fills
' the editor fields TxtMoneda16, TxtMoneda13 and TextBox25, calls MakeDataSetCobranza, and later
' reads detcobranza by position to absorb rounding. Clicking RadioButton2 opens Panel1 and
' disables the other groups until btAceptar or btCancelar closes it. btAceptar keeps the panel
' open unless the schedule sum in TxtMoneda14 matches the total. State shared across handlers
' includes detcobranza, myDataSet2, cuentacuota, CargarFormaPago, EstadoDetalle2 and Linea_2.
Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form
     ''' <summary>
     ''' Rebuilds the whole schedule from three inputs: the count in NumericUpDown1, the first due
     ''' date in TextBox22 and the total in TxtMoneda12. Any earlier rows are discarded, and the
     ''' grid is rebound at the end.
     ''' </summary>
     Private Function GeneraCuotas()

        ' A fresh DataSet and table are created before the editor fields are cleared and rows are
        ' generated, so regenerating never appends to an old schedule.
        myDataSet2 = New DataSet()
        MakeTableFpago()
        limpiardetallepago()



        Dim i As Integer
        ' A count of zero is treated as a single instalment that carries the full total, not as an
        ' error.
        Dim nrocuotas As Integer = System.Convert.ToInt32(Me.NumericUpDown1.Value)
        ' The text is converted implicitly to a Date, so a non-date would throw here;
        ' TextBox22_Validated only calls this method after IsDate has passed.
        Dim primervencimiento As Date = Me.TextBox22.Text

        Dim importe As Decimal
        If nrocuotas = 0 Then
            importe = Me.TxtMoneda12.Text
        Else
            ' Each instalment is rounded to candecimales places. For example, 100 over 3
            ' instalments with 2 decimals gives 33.33 each and an accumulated 99.99, which the
            ' correction block below fixes.
            importe = System.Math.Round(Me.TxtMoneda12.Text / nrocuotas, candecimales)
        End If


        Dim acumulado As Decimal


        ' With a count of zero, the loop from 0 to 0 runs exactly once and produces one row
        ' numbered 0 holding the whole total.
        If nrocuotas = 0 Then
            For i = 0 To nrocuotas
                Me.TxtMoneda16.Text = i
                Me.TxtMoneda13.Text = importe
                Me.TextBox25.Text = primervencimiento
                ' Each due date steps forward by frecuencia days. For example, with frecuencia 30
                ' and a first date of 1 March, the second instalment falls due on 31 March.
                primervencimiento = primervencimiento.AddDays(System.Convert.ToDouble(frecuencia))
                acumulado = acumulado + importe
                ' The editor fields must be filled before this call and cleared after it, because
                ' each pass reuses the same three controls for the next instalment.
                MakeDataSetCobranza()
                limpiardetallepago()

            Next
            ' The value 1 is the marker that RadioButton2_Click maps back to a count of zero when
            ' it reopens the panel.
            cuentacuota = 1
        Else
            For i = 1 To nrocuotas
                Me.TxtMoneda16.Text = i
                Me.TxtMoneda13.Text = importe
                Me.TextBox25.Text = primervencimiento
                primervencimiento = primervencimiento.AddDays(System.Convert.ToDouble(frecuencia))
                acumulado = acumulado + importe
                MakeDataSetCobranza()
                limpiardetallepago()

            Next
            cuentacuota = nrocuotas
        End If

        ' Rounding differences are pushed onto a single row so that the rows add up exactly to the
        ' total.
        If acumulado > 0 Then
            Dim totalfactura As Decimal
            totalfactura = Me.TxtMoneda12.Text
            If acumulado <> totalfactura Then
                ' An excess is taken off the last row. For example, 100 over 6 gives 16.67 × 6 =
                ' 100.02, so the last row becomes 16.67 − 0.02 = 16.65.
                If acumulado > totalfactura Then
                    Me.TxtMoneda13.Text = detcobranza.Rows(nrocuotas - 1).Item("Importe") - (acumulado - totalfactura)
                    ' The corrected amount passes through TxtMoneda13 and its TextoText call
                    ' before it is written back, so the row stores the text that control holds.
                    Me.TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
                    detcobranza.Rows(nrocuotas - 1).Item("Importe") = Me.TxtMoneda13.Text
                Else
                    ' A shortfall is added to the first row. For example, 99.99 against 100 turns
                    ' the first 33.33 into 33.34.
                    Me.TxtMoneda13.Text = detcobranza.Rows(0).Item("Importe") + (totalfactura - acumulado)
                    Me.TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
                    detcobranza.Rows(0).Item("Importe") = Me.TxtMoneda13.Text
                End If
                ' The sum is recomputed from the stored rows, so TxtMoneda14 shows what the table
                ' actually holds after the correction.
                acumulado = 0
                For i = 1 To nrocuotas
                    acumulado = acumulado + detcobranza.Rows(i - 1).Item("Importe")
                Next
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detcobranza")

        ' btAceptar compares this displayed sum with TxtMoneda12 before it lets the panel close.
        Me.TxtMoneda14.Text = acumulado
        Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)

    End Function
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.keypress
        Dim ch As Short = Asc(e.KeyChar)
        ' Enter moves on to textfocus2 and writes the marker "linea" into it. A NUL character is
        ' swallowed.
        If ch = 13 Then
            Me.textfocus2.Text = "linea"
            Me.textfocus2.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.keypress
        Dim ch As Short = Asc(e.KeyChar)
        ' Enter in the first due date field jumps straight to the accept button.
        If ch = 13 Then
            Me.btAceptar.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.keypress
        Dim ch As Short = Asc(e.KeyChar)
        Dim textoValidoKey As Object
        ' Only digits, carriage return and backspace are accepted. Any other key is reset to 0 so
        ' that the check below swallows it.
        textoValidoKey = "0123456789" & vbCr & Chr(8)
        If InStr(textoValidoKey, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                Me.TextBox22.Focus()
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
        ' Runs the validation handler on every key press, passing the KeyPressEventArgs as its
        ' EventArgs.
        NumericUpDown1_Validated(sender, e)
      
    End Sub

    ''' <summary>
    ''' Clicking a grid row loads that instalment into the editor fields. Any failure, such as a hit
    ''' outside the data rows, is silently ignored by the empty Catch.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try

            Dim my_grid As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = my_grid.HitTest(e.X, e.Y)
            ' Takes the value in the row's first column as the instalment number. CargarLinea2
            ' uses it minus one as a position in detcobranza, which assumes the numbers start at 1
            ' and follow row order.
            Linea_2 = CInt(DgCuotas.Item(ht.Row, 0))
            DgCuotas.Select(ht.Row)


            Call CargarLinea2()
        Catch
        Finally

        End Try



    End Sub
    ''' <summary>
    ''' Copies the chosen row's number, amount and due date into the editor and puts focus on the
    ''' amount. It then sets EstadoDetalle2 to 2, which btCancelar later resets to 0.
    ''' </summary>
    Private Sub CargarLinea2()
        Me.TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1).Item("Cuota")
        Me.TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1).Item("Importe")
        Me.TextBox25.Text = detcobranza.Rows(Linea_2 - 1).Item("Vencimiento")

        Me.TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.TextBox25.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Dim contador As Integer
        contador = detcobranza.Rows.Count
        ' Starts as 3, meaning the panel may close. Either failed check sets it to 2, and both
        ' checks run, so two messages can appear together.
        CargarFormaPago = 3
        If detcobranza.Rows.Count = 0 Then
            Call Mensaje("El comprobante número " & Me.TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        Dim importe As Decimal
        Dim total As Decimal
        ' Compares the schedule sum shown in TxtMoneda14 with the total in TxtMoneda12, both
        ' converted from their text.
        importe = Me.TxtMoneda14.Text
        total = Me.TxtMoneda12.Text
        If importe <> total Then
            Call Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()

        End If
        ' The panel closes only if neither check above set CargarFormaPago to 2.
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Always closes the panel and re-enables the other groups. Only when the form is creating a
    ''' new record is the schedule thrown away.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()

        If cmdGrabar.Text = "&Grabar" Then
            MakeTableFpago()

            MakeDataStyleCobranza()

            ' A newly constructed DataSet contains no tables, so the lookup by name returns
            ' Nothing and the grid is left unbound.
            myDataSet2 = New DataSet("detcobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detcobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        ' If the credit limit is enforced, the client's balance plus this invoice converted by the
        ' rate is tested. For example, 5000 + 1000 × 1.5 = 6500 exceeds a limit of 6000, which
        ' shows a warning and sets Estado to 9 while still opening the panel.
        If RadioButton2.Checked = True Then
            If ControlLimite = 1 Then
                Dim saldocliente As Decimal
                saldocliente = 0
                Dim CotizacionFactura As Decimal
                Dim ImporteFactura As Decimal
                CotizacionFactura = Me.TxtMoneda1.Text
                ImporteFactura = Me.TxtMoneda12.Text
                saldocliente = totalsaldo + (ImporteFactura * CotizacionFactura)
                If saldocliente > LimiteCredito Then
                    Call Mensaje("Este cliente supera su límite de crédito definido")
                    Estado = 9
                End If
            End If
            DehabilitarPaneles()
            Panel1.Visible = True
            ' When a schedule already exists, its totals, count and first due date are restored. A
            ' cuentacuota of 1 goes back to a count of 0, matching how GeneraCuotas stores a
            ' single instalment.
            If cuentacuota > 0 Then
               
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    Me.NumericUpDown1.Value = 0
                Else
                    Me.NumericUpDown1.Value = cuentacuota
                End If
                Me.TextBox22.Text = fechaPV

                Me.btAceptar.Focus()
            Else
                ' With no schedule yet, the first due date is prepared and the count field is
                ' focused, with its first three characters selected so that typing replaces them.
                PrimerVencimiento()
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)


            End If
        Else

            ' When the radio button ends up unchecked on a new record, the schedule and its totals
            ' are discarded and the panel is hidden.
            If cmdGrabar.Text = "&Grabar" Then
                MakeTableFpago()
                MakeTotalesCobranza()

                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                limpiaFormaPago()
                Panel1.Visible = False
            End If

        End If


    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Up and Down arrows step through the header fields in a fixed chain; Enter does nothing
        ' here. The same pattern repeats for TextBox3, TextBox4, TextBox6, the two rate fields and
        ' TextBox7.
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox2.Focus()
            Case e.KeyCode.Down
                Me.TextBox3.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox2.Focus()
            Case e.KeyCode.Down
                Me.TextBox4.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox3.Focus()
            Case e.KeyCode.Down
                Me.TextBox5.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Checked only while saving is possible. A blank date produces both the blank warning and the
    ''' invalid-date warning. A valid date is rewritten in the normalised form that CDate produces.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
       
        If cmdGrabar.Enabled = True Then

            If TextBox5.Text = "" Then
                Call Mensaje("La fecha del comprobante no puede quedar en blanco")
                Me.TextBox5.Focus()

            End If
            If IsDate(TextBox5.Text) Then
                Me.TextBox5.Text = CDate(TextBox5.Text)
            Else
                Call Mensaje("La fecha introducida no es válida")

            End If
        End If
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox5.Focus()
            Case e.KeyCode.Down
                Me.TxtMoneda1.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub txtCotizacion1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmoneda1.TextChanged

    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmoneda1.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox6.Focus()
            Case e.KeyCode.Down
                Me.txtmoneda2.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub TxtCotizacion2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmoneda2.TextChanged

    End Sub


    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmoneda2.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TxtMoneda1.Focus()
            Case e.KeyCode.Down
                Me.TextBox7.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    ''' <summary>
    ''' Each rate radio button copies the rate kept in its Tag into the matching rate field, and
    ''' only while saving is enabled.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda1.Text = Me.rbCotizacion1Compra.Tag
            Me.txtmoneda1.TextoText(Me.txtmoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda1.Text = Me.rbCotizacion1Venta.Tag
            Me.txtmoneda1.TextoText(Me.txtmoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda2.Text = Me.rbCotizacion2Compra.Tag
            Me.txtmoneda2.TextoText(Me.txtmoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda2.Text = Me.rbCotizacion2Venta.Tag
            Me.txtmoneda2.TextoText(Me.txtmoneda2.Text)
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub txtmoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only in the new or modify modes. After a valid date it regenerates the whole schedule,
    ''' so any manual edits made to rows are lost.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
       
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

                If TextBox22.Text = "" Then
                    Call Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
                    Me.TextBox22.Focus()

                End If
                If IsDate(TextBox22.Text) Then
                    Me.TextBox22.Text = CDate(TextBox22.Text)

                    ' A date earlier than the document date stops here; GeneraCuotas still runs
                    ' after an undefined instalment count.
                    If CDate(Me.TextBox22.Text) < CDate(Me.TextBox5.Text) Then
                        Call Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                        Me.TextBox22.Focus()
                        Exit Sub
                    End If
                    ' A NumericUpDown value can be negative only if the control's minimum allows
                    ' it. Otherwise this warning cannot appear.
                    If Me.NumericUpDown1.Value < 0 Then
                        Call Mensaje("No ha definido la cantidad de cuotas")
                        Me.NumericUpDown1.Focus()
                    End If
                    GeneraCuotas()
                Else
                    Call Mensaje("La fecha introducida no es válida")

                End If
            End If
        
    End Sub

    Private Sub DgCuotas_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles DgCuotas.Navigate

    End Sub

    Private Sub TextBox25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextChanged


    End Sub


    ''' <summary>
    ''' Sums every row's amount into TxtMoneda14 and warns when the sum differs from the invoice
    ''' total. MakeTotalesCobranza2 does the same sum without the warning.
    ''' </summary>
    Private Sub MakeTotalesCobranza()

        Dim acumulado As Decimal
        Dim i As Integer
        For i = 1 To detcobranza.Rows.Count
            acumulado = acumulado + detcobranza.Rows(i - 1).Item("Importe")
        Next
        Me.TxtMoneda14.Text = acumulado
        Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
        Dim importe As Decimal
        Dim total As Decimal
        importe = Me.TxtMoneda14.Text
        total = Me.TxtMoneda12.Text
        If importe <> total Then
            Call Mensaje("la suma de los importes no coinciden con el total de la factura")
            Me.NumericUpDown1.Focus()

        End If
    End Sub

    Private Sub MakeTotalesCobranza2()

        Dim acumulado As Decimal
        Dim i As Integer
        For i = 1 To detcobranza.Rows.Count
            acumulado = acumulado + detcobranza.Rows(i - 1).Item("Importe")
        Next
        Me.TxtMoneda14.Text = acumulado
        Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
    End Sub
    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

    End Sub

    ''' <summary>
    ''' Freezes the other input groups while the instalment panel is open. HabilitarPaneles undoes
    ''' this on accept or cancel.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        Me.GroupBox1.Enabled = False
        Me.GroupBox3.Enabled = False
        Me.GroupBox4.Enabled = False
        Me.Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        Me.GroupBox1.Enabled = True
        Me.GroupBox3.Enabled = True
        Me.GroupBox4.Enabled = True
        Me.Panel2.Enabled = True
    End Sub


    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        ' Empty text leaves GroupBox4 as it was. Otherwise, payment terms can be chosen only for a
        ' positive total, and Val reads the leading number, so "0" or non-numeric text disables
        ' the group.
        If Me.TxtMoneda12.Text.Length <> 0 Then
            If Val(Me.TxtMoneda12.Text) > 0 Then
                GroupBox4.Enabled = True
            Else
                GroupBox4.Enabled = False
            End If
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.TextBox18.Focus()
        End If
        ' The '*' key (42) opens the seller lookup. It then rebinds TextBox7 to the NUMCODIGO
        ' column of the record found for Campo_clave_tablas, and marks the key handled so the
        ' asterisk is not typed.
        If ch = 42 Then
            Dim ds As DataSet = New DataSet
            Call buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            Me.TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Val(Campo_clave_tablas), EmpCodigo)
            Me.TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Me.TextBox7.Text = Me.TextBox7.Text.Trim
            e.Handled = True
        End If

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TxtMoneda17.Focus()
            Case e.KeyCode.Down
                Me.TextBox18.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    ''' <summary>
    ''' Applies only to a new record. The code is upper-cased, and a result of 0 from Validar_Tabla
    ''' is treated as not found; otherwise Label29 shows the seller's description.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                Me.TextBox7.Text = Me.TextBox7.Text.ToUpper
                Me.Label29.Text = ""
                Me.TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox7.Text, EmpCodigo)
                If Me.TextBox7.Tag = 0 Then
                    Call Mensaje("Codigo no existe...Verifique!!!")
                    Me.TextBox7.Focus()
                Else
                    Me.Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox7.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress

        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1 or 0, and toggling the box also sets Estado to
    ''' 1 or 0. This overwrites the 9 that the credit-limit check may have set.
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
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.TextBox7.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox6.Focus()
            Case e.KeyCode.Down
                Me.TextBox7.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    ''' <summary>
    ''' The choice can change only while saving is enabled and before any sale lines exist; after
    ''' that only a warning is shown. TextBox11 holds 1 for RadioButton3 and 0 for RadioButton4.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Call Mensaje("Solo puede definir antes de cargar el detalle...")

                End If
            End If

        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Call Mensaje("Solo puede definir antes de cargar el detalle...")

                End If
            End If

        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = 0
            Else
                TextBox13.Text = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pushes the flag back onto the radio buttons. Setting Checked to the value it already has
    ''' raises no CheckedChanged, so the two-way mirror settles instead of looping.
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
    ''' In TextBox13, 1 selects RadioButton2, which opens the instalment panel when clicked, and 0
    ''' selects RadioButton1. The two CheckedChanged handlers write the same values back.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text.Trim) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub

    Private Sub GroupBox7_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox7.Enter

    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            ' Enter inside GroupBox7 moves focus to the schedule total field.
            Me.TxtMoneda14.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the sales settings for EmpCodigo into shared fields. If several rows come back, the
    ''' last one read wins. Read errors are shown through Mensaje, and the reader is closed in
    ''' Finally once it has been obtained.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try

            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try

                While dr.Read
                    VencimientoFactura = dr.Item("VencimientoFactura")                  ' Si es 0 genera cobro de contado en efectivo
                    PorcientoDescuento = dr.Item("PorcientoDescuento")                  ' porciento a descontar si hay descuento
                    ControlLimite = dr.Item("ControlLimite")                            ' 0-No controla el limite del crédito ; 1-Controla el limite del crédito
                    ModificaPrecio = dr.Item("ModificaPrecio")                          ' 0-No permite modificar el precio ; 1-Permite modificar el precio
                    StockNegativo = dr.Item("StockNegativo")
                End While
            Catch ex As Exception
                Call Mensaje(ex.Message)
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
            Call Mensaje(ex.Message)
        End Try
    End Sub


End Class
End Namespace
