' Runs the instalment panel, exchange-rate choice, field-to-field keyboard moves, vendor and
' product lookups, cash/credit toggles, the stock check and receipt printing for a point-of-sale
' form. The detCobranza table holds the instalment rows behind DgCuotas. RadioButton2_Click fills
' it through GeneraCuotas, MakeTotalesCobranza sums it into TxtMoneda14, and btAceptar_Click and
' btCancelar_Click close Panel1 again. Most handlers act only while cmdGrabar is enabled, and
' cmdGrabar.Text tells new-record mode ("&Grabar") apart from modify mode ("&GrabarMod."). Several
' boxes mirror other controls in pairs (TextBox8/CheckBox1, TextBox11/RadioButton3-4,
' TextBox13/RadioButton1-2), so a change to one side updates the other.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO

Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets only digits, Enter and Backspace into the instalment count. Enter is not swallowed, and
    ''' it also moves focus to the first-due-date box TextBox22.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim CarASCII As Short
        CarASCII = Asc(e.KeyChar)
        Dim charval As Object
        charval = "0123456789" & Chr(13) & Chr(8)
        ' InStr returns 0 when the character is not in the allowed set. The code then sets it to 0
        ' to mark it rejected, so typing "a" ends with e.Handled = True.
        If InStr(charval, Chr(CarASCII)) = 0 Then
            CarASCII = 0
        Else
            If CarASCII = 13 Then
                TextBox22.Focus()
            End If
        End If
        If CarASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking an instalment row loads it for editing, but only in edit mode. Otherwise focus
    ''' jumps to cmdNuevo.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        ' The empty Catch swallows any error while reading the clicked row, so a click that hits
        ' no valid row does nothing.
        Try
            Dim mi As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = mi.HitTest(e.X, e.Y)
            ' Column 0 is used as a 1-based position into detCobranza, because CargarLinea2 reads
            ' row Linea_2 - 1. A value of 3 loads detCobranza row 2.
            Linea_2 = CType(DgCuotas.Item(hti.Row, 0), Integer)
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected row's instalment number, amount and due date into the edit boxes. It
    ''' sets EstadoDetalle2 to 2, which btCancelar_Click resets to 0.
    ''' </summary>
    Private Sub CargarLinea2()
        Me.TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        Me.TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        Me.TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        Me.TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Enter moves on through the instalment editor: TxtMoneda16, then TxtMoneda13, then TextBox25.
    ''' A character with code 0 is swallowed.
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

    ''' <summary>
    ''' Second step of the Enter chain, from the amount box to the due-date box.
    ''' </summary>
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
    ''' Accept works only when the instalment sum in TxtMoneda14 equals the invoice total in
    ''' TxtMoneda12. On a mismatch, CargarFormaPago becomes 2 and the panel stays open. With
    ''' instalment rows present, the panel closes only if CargarFormaPago is still 3. With no
    ''' rows, it always closes.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        If detCobranza.Rows.Count <> 0 Then
            Dim canRegDetalle As Integer = detCobranza.Rows.Count
            Dim totimporte, totaCobranza As Decimal
            totimporte = CDec(Me.TxtMoneda14.Text)
            totaCobranza = CDec(Me.TxtMoneda12.Text)
            If totimporte <> totaCobranza Then
                Mensaje("la suma de los importes no coinciden con el total de la factura")
                CargarFormaPago = 2
                Me.NumericUpDown1.Focus()
            End If
            If CargarFormaPago = 3 Then Panel1.Visible = False
        Else
            Panel1.Visible = False
        End If
        Me.RadioButton7.Focus()

    End Sub

    ''' <summary>
    ''' Cancel always hides Panel1 and sets CargarFormaPago to 3.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False

        ' Instalment rows are thrown away and the grid unbound only in new-record mode. In modify
        ' mode the existing rows stay.
        If cmdGrabar.Text = "&Grabar" Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
        Call HabilitarPaneles()
        EstadoDetalle2 = 0
    End Sub

    ''' <summary>
    ''' Selecting credit sale runs an optional credit-limit check, builds the instalments and opens
    ''' Panel1.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked = True Then
            ' ControlLimite comes from CargarVentasPuntoConfig. Going over the limit only warns
            ' and sets Estado to 9, and instalments are still built.
            If ControlLimite = 1 Then
                Dim ImporteFaltante As Decimal
                ImporteFaltante = 0
                Dim Cotizacion As Decimal = CDec(Me.TxtMoneda1.Text)
                Dim Total As Decimal = CDec(Me.TxtMoneda12.Text)
                ' The invoice total is multiplied by the rate in TxtMoneda1 and added to the
                ' client's balance. With totalsaldo 1,000,000, total 100 and rate 7,000, the
                ' result is 1,700,000, which goes over a limit of 1,500,000.
                ImporteFaltante = totalsaldo + (Total * Cotizacion)
                If ImporteFaltante > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    Estado = 9
                End If
            End If
            ' PrimerVencimiento runs before GeneraCuotas, then totals are made only when
            ' GeneraCuotas produced instalments (cuentacuota > 0).
            PrimerVencimiento()
            Call GeneraCuotas()
            If cuentacuota > 0 Then
                Call MakeTotalesCobranza()
                ' A single instalment shows 0 in the count box; for two or more, the box shows the
                ' count.
                If cuentacuota = 1 Then NumericUpDown1.Value = 0 Else NumericUpDown1.Value = cuentacuota
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                ' Selecting the first three characters lets the next typed count replace the old
                ' one.
                NumericUpDown1.Select(0, 3)
            End If
            Panel1.BringToFront()
            Panel1.Visible = True
            ' Focus is set again once the panel is visible, following the same branches.
            If cuentacuota > 0 Then
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up/Down arrow handlers walk a fixed field order: TextBox3, TextBox5, TextBox6, TxtMoneda1,
    ''' TxtMoneda2, TextBox2, TextBox7, TxtMoneda17, TextBox18. In that order Down moves forward and
    ''' Up moves back.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox7.Focus()
            Case Keys.Up
                Me.TxtMoneda2.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox5.Focus()
            Case Keys.Up
                Me.TextBox17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox4 sits beside TextBox3, so Down skips to TextBox5 and Up returns to TextBox3.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox5.Focus()
            Case Keys.Up
                Me.TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the voucher date, but only in edit mode. A blank box gets the blank message, then
    ''' also fails IsDate, so it is cleared and the invalid-date message follows too.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If Me.TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            Me.TextBox5.Focus()
        End If
        If IsDate(Me.TextBox5.Text) Then
            ' A valid date is rewritten through CDate, which puts it in the current culture's date
            ' format.
            Me.TextBox5.Text = CDate(Me.TextBox5.Text)
        Else
            Me.TextBox5.Text = ""
            Mensaje("La fecha introducida no es válida")
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TxtMoneda1.Focus()
            Case Keys.Up
                Me.TextBox5.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TxtMoneda2.Focus()
            Case Keys.Up
                Me.TextBox6.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each exchange-rate radio button keeps its rate in Tag. CheckedChanged fires both when the
    ''' button is checked and when it is unchecked, so in edit mode the Tag is copied into the rate
    ''' box in both cases and then passed to TextoText.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = False Then Exit Sub
        Me.TxtMoneda1.Text = rbCotizacion1Compra.Tag
        TxtMoneda1.TextoText(Me.TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = False Then Exit Sub
        Me.TxtMoneda1.Text = rbCotizacion1Venta.Tag
        TxtMoneda1.TextoText(Me.TxtMoneda1.Text)
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = False Then Exit Sub
        Me.TxtMoneda2.Text = rbCotizacion2Compra.Tag
        TxtMoneda2.TextoText(Me.TxtMoneda2.Text)
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = False Then Exit Sub
        Me.TxtMoneda2.Text = rbCotizacion2Venta.Tag
        TxtMoneda2.TextoText(Me.TxtMoneda2.Text)
    End Sub

    ''' <summary>
    ''' Checks the first due date. It is compared with the voucher date only when TextBox5 is not
    ''' blank.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        If Me.TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            Me.TextBox22.Focus()
        End If

        If Me.TextBox5.Text = "" Then
        Else
            If IsDate(Me.TextBox22.Text) Then
                ' A due date earlier than the voucher date is refused and focus stays. An equal or
                ' later date leads to instalment generation.
                If CDate(Me.TextBox22.Text) < CDate(Me.TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    Me.TextBox22.Focus()
                Else
                    ' The negative-count warning does not stop GeneraCuotas from running right
                    ' after it.
                    If NumericUpDown1.Value < 0 Then
                        Mensaje("No ha definido la cantidad de cuotas")
                        NumericUpDown1.Focus()
                    End If
                    Call GeneraCuotas()
                End If
            Else
                Mensaje("La fecha introducida no es válida")
                Me.TextBox22.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums Importe over every detCobranza row into TxtMoneda14 (TextoSQL format) and compares it
    ''' with the invoice total in TxtMoneda12. Rows of 100, 100 and 100 against 300 pass, while 100,
    ''' 100 and 99 give 299 and a warning. Unlike btAceptar_Click, it leaves CargarFormaPago
    ''' unchanged.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim subaux, subaux2 As Decimal
        Dim j As Integer
        Dim canRegDetalle As Integer = detCobranza.Rows.Count
        ' The loop runs from 1 to the row count and reads row j - 1. An empty table gives a sum of
        ' 0.
        For j = 1 To canRegDetalle
            subaux2 = detCobranza.Rows(j - 1).Item("Importe")
            subaux = subaux + subaux2
        Next j

        Me.TxtMoneda14.Text = subaux
        TxtMoneda14.TextoSQL(Me.TxtMoneda14.Text)
        Dim importe, totalFact As Decimal
        importe = CDec(Me.TxtMoneda14.Text)
        totalFact = CDec(Me.TxtMoneda12.Text)

        If importe <> totalFact Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            Me.NumericUpDown1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but formatted through TextoText and not compared with the
    ''' invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim subaux As Decimal
        Dim j As Integer
        Dim canRegDetalle As Integer = detCobranza.Rows.Count
        For j = 1 To canRegDetalle
            subaux = subaux + detCobranza.Rows(j - 1).Item("Importe")
        Next j

        Me.TxtMoneda14.Text = subaux
        TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False ' paneles Comprobante
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False ' comprobantes de compras 
    End Sub

    ''' <summary>
    ''' Turns back on the groups that DehabilitarPaneles turns off. btCancelar_Click calls it when
    ''' the instalment panel closes.
    ''' </summary>
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True ' panele
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the product box TextBox9. "*" (code 42) opens the vendor lookup and is
    ''' swallowed, so it never lands in the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet      'BUSQUEDA DE TABLAS

            Call buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")

            ' Old bindings are removed first, because a second binding on Text would collide with
            ' the first one.
            TextBox7.DataBindings.Clear()
            ds.Dispose()             'vacia el dataset
            ds.Clear()
            ' Val(Campo_clave_tablas) is read right after buscar_tabla returns, and the box is
            ' then bound to the NUMCODIGO column of the returned table.
            ds = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(Campo_clave_tablas), EmpCodigo)

            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Me.TextBox7.Text = Me.TextBox7.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TxtMoneda17.Focus()
            Case Keys.Up
                Me.TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The vendor-code check fills Label29 and returns a message, which is shown. The commission
    ''' percentage PorVendedor is then read for the key held in TextBox7.Tag.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim resultadoABuscar As String
        resultadoABuscar = sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox7, Me.Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo)
        Mensaje(resultadoABuscar)
        PorVendedor = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "CODVENDEDOR", Me.TextBox7.Tag, EmpCodigo)
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1/0, and Estado follows the box, which replaces
    ''' any 9 set by the credit-limit check. The two handlers do not loop, because WinForms raises
    ''' CheckedChanged and TextChanged only when the value really changes.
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

    ''' <summary>
    ''' Enter and Down both move from TxtMoneda17 to TextBox18.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Me.TextBox18.Focus()
            Case Keys.Up
                Me.TextBox7.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' RadioButton3 and RadioButton4 write 1 or 0 into TextBox11 only in edit mode with no detail
    ''' rows yet. Checking RadioButton3 gives "1". Once rows exist, these handlers only show a
    ''' message and leave TextBox11 unchanged.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled And detVentasPunto.Rows.Count = 0 Then
            If Not RadioButton3.Checked Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentasPunto.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RadioButton3: checking this button gives "0" and unchecking it gives "1".
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled And detVentasPunto.Rows.Count = 0 Then
            If Not RadioButton4.Checked Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentasPunto.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes happen only when opcion is non-zero on entry, and opcion then follows RadioButton1.
    ''' For example, with opcion 1, unchecking RadioButton1 sets TextBox13 "1", TextBox3 "CRE" and
    ''' impresion 2, and leaves opcion at 0.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If opcion <> 0 Then
            If cmdGrabar.Enabled Then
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
    ''' Sends TextBox11 back to the radio pair: 1 checks RadioButton3 and any other value checks
    ''' RadioButton4.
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
    ''' Skipped while opcion is 0. A value of 1 selects credit (RadioButton2). Any other value
    ''' selects cash and drops all instalment rows and the grid binding, because a cash sale has no
    ''' instalments.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If opcion = 0 Then Exit Sub
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            ' The 0 is converted to False by Visual Basic.
            RadioButton2.Checked = 0
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Enter from this group moves focus to the instalment total box.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TxtMoneda14.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the sales settings for EmpCodigo. If several rows come back, the last one wins. A
    ''' conversion error stops the reading at that field, so later fields keep their previous
    ''' values, and the error message is shown. The reader is closed in Finally.
    ''' </summary>
    Sub CargarVentasPuntoConfig()
        Try
            dr = sentVentasPunto.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")

                    ' ControlLimite turns on the credit check in RadioButton2_Click. StockNegativo
                    ' = 0 makes TxtMoneda3_Validated warn about low stock.
                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")

                End While
            Catch exLectura As Exception
                Mensaje(exLectura.Message)
            Finally : dr.Close()
            End Try
        Catch exConfig As Exception
            Mensaje(exConfig.Message)
        End Try
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()
            Case Keys.Down
                Me.TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The count box and the first-due-date box send focus to each other on both Up and Down.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox22.Focus()
            Case Keys.Down
                Me.TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.NumericUpDown1.Focus()
            Case Keys.Down
                Me.NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the sale quantity against the branch's stock for product TextBox9.Tag. Warnings
    ''' appear only while StockNegativo is 0.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim existencia, cantVenta As Decimal


        ' A blank quantity becomes 0 before it is parsed.
        If Me.TxtMoneda3.Text = "" Then Me.TxtMoneda3.Text = 0
        dr = sentVentasPunto.Producto_Sucursal(Val(TextBox9.Tag), TextBox17.Tag)

        cantVenta = CDec(Me.TxtMoneda3.Text)
        While dr.Read
            existencia = dr("cantidad")
            ' With stock 0 the no-stock message shows. With stock 5 and quantity 7 the
            ' not-enough-stock message shows. Either way focus goes back to the product. If no
            ' rows are returned, nothing is checked.
            If existencia = 0 And StockNegativo = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                Me.TextBox9.Focus()
            Else
                If Me.TxtMoneda3.Text > Convert.ToDouble(existencia) And StockNegativo = 0 Then
                    Mensaje("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                    Me.TextBox9.Focus()
                End If
            End If
        End While
        dr.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, works out the printer, then prints in the form chosen by impresion.
    ''' The dialog is disposed on every path.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea imprimir el Comprobante " & Me.TextBox3.Text & " - " & Me.TextBox4.Text
        f.ShowDialog()

        If f.DialogResult = DialogResult.Yes Then
            ' With no printer set yet, the last one stored for this voucher type, machine, company
            ' and branch is loaded. If several rows come back the last one wins, and lookup errors
            ' are ignored.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Me.TextBox3.Tag, IpMaquina, EmpCodigo, TextBox17.Tag)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ' 1 prints a receipt on puertoBoleta with document type "+", 2 prints the invoice
                ' report and 3 prints a ticket on puertoTicket with an empty type. Any other value
                ' prints nothing.
                Select Case impresion  ' opciones de menu contextual y boton imprimir
                    Case 0
                        Mensaje("Seleccione un tipo de impresion")
                        RadioButton5.Focus()
                        f.Dispose()
                        Exit Sub

                    Case 1
                        Dim NumVendedor As String
                        Dim Tipodocumento As String = "+"
                        ' The collector's description for NumCobrador is what gets passed as the
                        ' seller name.
                        NumVendedor = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                        puerto = puertoBoleta
                        sentinformes.ImprimirBoletaVenta(nomImpresora, Val(Me.TextBox1.Text), SucCodigo, NumVendedor, canDecimales, EmpCodigo, Me.Label37.Text, puerto, NroTimbrado, FechaValidez, Tipodocumento)

                    Case 2
                        Call Impfactura(nomImpresora)

                    Case 3
                        Dim NumVendedor As String
                        NumVendedor = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                        puerto = puertoTicket
                        sentinformes.ImprimirBoletaVenta(nomImpresora, Val(Me.TextBox1.Text), SucCodigo, NumVendedor, canDecimales, EmpCodigo, Me.Label37.Text, puerto, NroTimbrado, FechaValidez, "")

                End Select
            End If
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Prints the invoice report on the given printer. The schema path is the application folder
    ''' with a trailing "bin" folder removed: four characters, including the separator, are cut
    ''' before "\DsBalance.xsd" is added.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)
        Dim Funcionapp As Funcion.Sistema = New Funcion.Sistema
        ' A local SentInformes.Informes instance is used here; it shadows the form's sentinformes.
        Dim sentinformes As SentInformes.Informes = New SentInformes.Informes
        Dim ar As String = Funcionapp.AppPath(False)
        Try
            Dim UltimaLetra As String = ar.Substring(ar.Length - 3, 3)
            If UltimaLetra = "bin" Then
                ar = ar.Substring(0, ar.Length - 4)
            End If
        Finally
        End Try
        ar = ar & "\DsBalance.xsd"

        Dim Cabezal, pie, CuerpoPie, CuerpoPie2, CuerpoPie3 As String
        Dim NombreTarjeta As String

        Cabezal = ""
        pie = ""
        CuerpoPie = ""
        CuerpoPie2 = ""
        CuerpoPie3 = ""
        NombreTarjeta = ""
        If codclientetarjeta > 0 Then
            NombreTarjeta = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODCLIENTE", codclientetarjeta, EmpCodigo)
        End If

        Dim rtp As Object = New Reportes.impfacturaultimo
        ' The header and footer strings are passed empty, and the report rows come from the
        ' invoice number in TextBox1.
        rtp.SetDataSource(sentinformes.Impfactura(ar, Val(Me.TextBox1.Text), canDecimales, EmpCodigo, Cabezal, pie, CuerpoPie, CuerpoPie2, CuerpoPie3))
        rtp.PrintOptions.PrinterName = nomImpresora
        Try
            ' One copy, not collated. Start and end page 0 print every page.
            rtp.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' The report is closed and disposed, and the printing message shown, even after a print
        ' error.
        rtp.Close()
        rtp.Dispose()
        Mensaje("Imprimiendo Factura...")
    End Sub

    ''' <summary>
    ''' The search button looks the voucher up by its number.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Opens the product search and then binds TextBox9 to the barcode field. Unlike the vendor
    ''' lookup, Campo_clave_tablas is passed without Val.
    ''' </summary>
    Sub buscar()
        Dim ds As New DataSet      'BUSQUEDA DE TABLAS

        Call buscar_producto()
        TextBox9.DataBindings.Clear()
        ds.Dispose()             'vacia el dataset
        ds.Clear()
        ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
    End Sub

End Class
End Namespace
