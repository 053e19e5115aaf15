' Manages the payment schedule and the field lookups of a purchase-entry form, and saves window
' settings when the form closes. Choosing RadioButton2 opens Panel1 and locks the rest of the
' form. The count in NumericUpDown1 and the first due date in TextBox22 then drive GeneraCuotas,
' which fills the shared detPaganza table and puts its sum in TxtMoneda14. btAceptar compares that
' sum with the invoice total in TxtMoneda12, and btCancelar discards the schedule. The lookup
' routines set the shared Principal search fields and open a BuscarCodigo dialog, leaving the
' chosen key in MdBuscador.Campo_clave_tablas. The schedule handlers share cuentacuota,
' CargarFormaPago, EstadoDetalle2 and Linea_2.
Option Compare Text
Imports System.ComponentModel

Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits the TxtMoneda12 total into NumericUpDown1 instalments, 30 days apart from TextBox22's
    ''' date. Each instalment is loaded into the entry fields before MakeDataSetPaganza is called,
    ''' and any rounding remainder is then moved onto one row. For example, a total of 100 in 3
    ''' instalments with 2 decimals gives 33.33 each, summing to 99.99, so the first row becomes
    ''' 33.34. A total of 200 gives 66.67 each, summing to 200.01, so the last row becomes 66.66. A
    ''' count of 0 means one payment of the full total.
    ''' </summary>
    Private Function GeneraCuotas()
        limpiardetallepago()

        Dim t As Integer
        ' A count of 0 is kept distinct from 1: it selects the single-payment branch below, which
        ' skips the division.
        Dim a As Integer = CInt(NumericUpDown1.Value)
        Dim v As Date = CDate(TextBox22.Text)
        Dim d, tot, zz As Decimal
        If a = 0 Then
            d = TxtMoneda12.Text
        Else
            zz = TxtMoneda12.Text
            ' Rounds to candecimales places, so the instalments may sum to slightly more or less
            ' than the total; the correction block below settles the difference.
            d = Math.Round((zz / a), candecimales)
        End If
        If a = 0 Then
            ' With a = 0 this loop runs exactly once, producing a single instalment numbered 0 for
            ' the whole amount.
            For t = 0 To a
                TxtMoneda16.Text = t
                TxtMoneda13.Text = d
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = v
                ' Each following instalment falls due 30 calendar days after the previous one, not
                ' on the same day of the next month.
                v = v.AddDays(30)
                tot = tot + d
                MakeDataSetPaganza()
                limpiaFormaPago()
            Next t
            ' Stores 1 for the single-payment case; RadioButton2_Click turns a stored 1 back into
            ' a count of 0 when the panel reopens.
            cuentacuota = 1
        Else
            For t = 1 To a
                TxtMoneda16.Text = t
                TxtMoneda13.Text = d
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = v
                v = v.AddDays(30)
                tot = tot + d
                MakeDataSetPaganza()
                limpiaFormaPago()
            Next t
            cuentacuota = a
        End If

        'Update the  last row

        If tot > 0 Then
            Dim totalFactura As Decimal = TxtMoneda12.Text
            ' Only rows produced by rounding can differ from the total. In the single-payment case
            ' tot already equals the total, so this block does not run.
            If tot <> totalFactura Then
                If tot > totalFactura Then
                    ' A surplus is taken off the last instalment, at index a - 1.
                    zz = detPaganza.Rows(a - 1)("Importe")
                    TxtMoneda13.Text = (zz - (tot - totalFactura))
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(a - 1)("Importe") = TxtMoneda13.Text
                Else
                    ' A shortfall is added to the first instalment.
                    zz = detPaganza.Rows(0)("Importe")
                    TxtMoneda13.Text = (zz + (totalFactura - tot))
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                ' Re-sums the stored Importe values, so TxtMoneda14 reflects what the table now
                ' holds rather than the pre-correction sum.
                tot = 0
                For t = 1 To a
                    zz = detPaganza.Rows(t - 1)("Importe")
                    tot = tot + zz
                Next t
            End If
        End If
        MakeDataStylePaganza()
        'Show data in dataGRID
        DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
        ' TxtMoneda14 is the schedule sum that btAceptar_Click and MakeTotalesPaganzas compare
        ' against TxtMoneda12.
        TxtMoneda14.Text = tot
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    ''' <summary>
    ''' Enter moves focus to textfocus2 after writing "linea" into it; the field-to-field Enter
    ''' chain runs TxtMoneda16, TxtMoneda13, TextBox25.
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

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter on the first-due-date field jumps to the accept button. Leaving the field this
            ' way fires TextBox22_Validated, which regenerates the schedule.
            btAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits, Enter and Backspace; any other key has KeyAscii zeroed and is
    ''' swallowed. Enter moves on to the due-date field.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim valid As Object
        valid = "0123456789" & Chr(13) & Chr(8)
        If InStr(CStr(valid), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hit-tests the click and reads column 0 of the clicked row as the instalment number, then
    ''' loads that instalment for editing. A click that does not land on a row makes the lookup
    ''' throw, and the empty Catch ignores it.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo
            myHitInfo = myGrid.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(myHitInfo.Row, 0)
            DgCuotas.Select(myHitInfo.Row)
            CargarLinea2()

        Catch

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Uses Linea_2 - 1 as the table index, so it relies on column 0 holding the 1-based instalment
    ''' number in row order, as GeneraCuotas writes it when the count is above zero.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        ' EstadoDetalle2 is set to 2 here and reset to 0 by btCancelar_Click.
        EstadoDetalle2 = 2
    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' With schedule rows present, the panel closes only if the sum in TxtMoneda14 equals the
    ''' invoice total in TxtMoneda12; otherwise focus returns to the instalment count. With no rows,
    ''' the panel closes without any check.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Dim c, d As Decimal
        Dim Conta As Integer
        If detPaganza.Rows.Count() <> 0 Then
            Conta = detPaganza.Rows.Count()

            c = TxtMoneda14.Text
            d = TxtMoneda12.Text
            If c <> d Then
                Mensaje("La suma de los importes no coinciden con el total de la factura")
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            Else
                CargarFormaPago = 3
            End If
            ' The panel closes only when CargarFormaPago is 3. This handler sets it to 2
            ' on a mismatch and to 3 when the totals match.
            If CargarFormaPago = 3 Then
                Panel1.Visible = False
                HabilitarPaneles()
                cmdGrabar.Focus()
            End If
        Else
            Panel1.Visible = False
            HabilitarPaneles()
        End If
    End Sub
    ''' <summary>
    ''' Closes the panel and discards the schedule: clears the detail fields and rows, unbinds the
    ''' grid, and resets cuentacuota and EstadoDetalle2 to 0. It also sets CargarFormaPago to 3 and
    ''' reselects RadioButton1, so the form returns to the non-instalment option.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3

        Panel1.Visible = False
        HabilitarPaneles()
        limpiaFormaPago()
        limpiardetallepago()
        RadioButton1.Checked = True

        detPaganza.Rows.Clear()

        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        cuentacuota = 0
        EstadoDetalle2 = 0
    End Sub

    ''' <summary>
    ''' Opens the instalment panel and disables the other panels until accept or cancel re-enables
    ''' them.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

        If RadioButton2.Checked = True Then
            DeshabilitarPaneles()
            Try
                ' Defaults the first due date to 30 days after the date in TextBox5. If that date
                ' does not parse, the exception is ignored and TextBox22 keeps its previous text.
                TextBox22.Text = CDate(TextBox5.Text).AddDays(30)
            Catch ex As Exception

            End Try
            ' When a schedule already exists, it is rechecked against the invoice total and its
            ' count is put back in NumericUpDown1. A stored 1 becomes 0, matching what
            ' GeneraCuotas stores for the single-payment case.
            If cuentacuota > 0 Then
                MakeTotalesPaganzas()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                ' Selects up to three characters of the count so that typing replaces the current
                ' value.
                NumericUpDown1.Select(0, 3)
            End If
            Panel1.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Up/Down arrows move focus along a fixed field order: TextBox2, 3, 4, 5, then TextBox6. Up on
    ''' TextBox2 keeps focus where it is, because it is the first field.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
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
    ''' Only while cmdGrabar is enabled, a valid date is re-written through CDate, which normalises
    ''' its format. An invalid date triggers a message but stays in the box.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled Then
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to TxtMoneda23 and Down goes on to TxtMoneda1; TxtMoneda1 and TxtMoneda2
    ''' continue the same arrow chain.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda23.Focus()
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
                TxtMoneda23.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' While cmdGrabar is enabled, copies the exchange rate held in the radio button's Tag into
    ''' TxtMoneda1. The other three rate buttons do the same for their own box.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Requires a non-empty, valid first due date that is not earlier than the voucher date in
    ''' TextBox5. When that holds, the schedule is regenerated on every validation. If TextBox5 is
    ''' empty, only the blank check runs and no schedule is generated.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If TextBox5.Text <> "" Then
            If IsDate(TextBox22.Text) Then
                If CDate(Me.TextBox22.Text) < CDate(Me.TextBox5.Text) Then
                    Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                Else
                    ' GeneraCuotas is still called after this message, because the check does not
                    ' leave the handler.
                    If Me.NumericUpDown1.Value < 0 Then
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
    ''' Recomputes the TxtMoneda14 sum from every Importe in detPaganza and warns if it differs from
    ''' TxtMoneda12. An empty table gives a sum of 0.
    ''' </summary>
    Private Sub MakeTotalesPaganzas()
        Dim tot As Decimal
        Dim t As Integer
        Dim c, d, sumatoria As Decimal
        Dim conta As Integer
        conta = detPaganza.Rows.Count()
        For t = 1 To conta
            sumatoria = detPaganza.Rows(t - 1)("Importe")
            tot = tot + sumatoria
        Next
        TxtMoneda14.Text = tot
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        c = TxtMoneda14.Text
        d = TxtMoneda12.Text
        If c <> d Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Disables the rest of the form while Panel1 is open. HabilitarPaneles reverses exactly the
    ''' same six controls and must be kept in step with this list.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
        TextBox11.Enabled = False
        TextBox12.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
        TextBox11.Enabled = True
        TextBox12.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter moves focus to txtFocus. An asterisk opens the RESPONSABLE lookup and is never typed
    ''' into the box; a returned key of 0 is treated as no selection. Otherwise Tag receives the key
    ''' and Text receives the visible number.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            txtFocus.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Responsable", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas

                TextBox7.Text = MdBuscador.Campo_numero_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up/Down arrows link this field to TxtMoneda2 above and TextBox9 below.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed number against RESPONSABLE for the current company, Principal.EmpCodigo. A
    ''' match shows its description in Label29; an unknown number clears both the box and the label.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim filtro As Boolean
        filtro = True
        filtro = sentFuncion.Validar_Tabla_cod_string("NUMRESPONSABLE", "RESPONSABLE", " NUMRESPONSABLE", TextBox7.Text, Principal.EmpCodigo)
        If filtro = True Then
            Label29.Text = sentFuncion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox7.Text, Principal.EmpCodigo, True)
        Else
            TextBox7.Text = ""
            Label29.Text = ""
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down here lead to TextBox5 and TextBox6, but no other handler in the arrow chain
    ''' moves focus into TxtMoneda23 except Up from TextBox6.
    ''' </summary>
    Private Sub txtmoneda23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Both arrows toggle focus between the instalment count and the first due date, the only two
    ''' inputs of the panel.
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
    ''' While cmdGrabar is enabled, choosing the other payment option drops every schedule row and
    ''' unbinds the grid. cuentacuota is left unchanged.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If Me.cmdGrabar.Enabled Then
            detPaganza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Runs the product lookup and then binds TextBox9.Text to NUMCODIGO from the first table of
    ''' the returned data set. The existing bindings are cleared first, because adding a second
    ''' binding to the same Text property throws.
    ''' </summary>
    Public Sub buscar()
        Dim result As New DataSet
        buscar_producto()

        TextBox9.DataBindings.Clear()

        result.Dispose()
        result.Clear()

        result = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)

        TextBox9.DataBindings.Add(New Binding("Text", result, "Table.NUMCODIGO"))

    End Sub

    ''' <summary>
    ''' Each fixed lookup follows the same pattern: reset Campo_clave_tablas to 0, set the four
    ''' Principal search fields and open BuscarCodigo as a modal dialog. Only an OK result writes
    ''' the chosen CodBuscar back, so callers read 0 after a cancel.
    ''' </summary>
    Public Sub buscar_responsable()
        Dim buscador As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "NUMRESPONSABLE"
        Principal.DescripcionBus = "DESRESPONSABLE"
        Principal.NumCodigoBus = "NUMRESPONSABLE"
        Principal.NombretablaBus = "RESPONSABLE"
        buscador.Text = "Responsable"

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = miParametro.CodBuscar
        End If

        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Same pattern as buscar_responsable, over TIPOCOMPROBANTE. Here the visible number column,
    ''' NUMTIPOCOMPRO, differs in name from the key column.
    ''' </summary>
    Public Sub buscar_comprobante()
        Dim buscador As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "CODCOMPROBANTE"
        Principal.DescripcionBus = "DESCOMPROBANTE"
        Principal.NumCodigoBus = "NUMTIPOCOMPRO"
        Principal.NombretablaBus = "TIPOCOMPROBANTE"
        buscador.Text = "Comprobante"

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = miParametro.CodBuscar
        End If

        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Same lookup pattern, over CENTROCOSTO.
    ''' </summary>
    Public Sub buscar_centrocosto()
        Dim buscador As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "CODCENTRO"
        Principal.DescripcionBus = "DESCENTRO"
        Principal.NumCodigoBus = "NUMCENTRO"
        Principal.NombretablaBus = "CENTROCOSTO"
        buscador.Text = "Centro Costo"

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = miParametro.CodBuscar
        End If
        buscador.Dispose()
    End Sub
    ''' <summary>
    ''' The description is a SQL expression rather than a column, joining the trimmed surname and
    ''' first name with a space.
    ''' </summary>
    Public Sub buscar_proveedor()
        Dim buscador As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "CODPROVEEDOR"
        Principal.DescripcionBus = "RTRIM(APELLIDO) + ' ' + RTRIM (NOMBRE)"
        Principal.NumCodigoBus = "NUMPROVEEDOR"
        Principal.NombretablaBus = "PROVEEDOR"
        buscador.Text = "Proveedor"

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = miParametro.CodBuscar
        End If
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Same lookup pattern, over TIPOGASTODET.
    ''' </summary>
    Public Sub buscar_tipogasto()
        Dim buscador As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "CODTIPOGASTODET"
        Principal.DescripcionBus = "DESTIPOGASTODET"
        Principal.NumCodigoBus = "NUMTIPOGASTODET"
        Principal.NombretablaBus = "TIPOGASTODET"
        buscador.Text = "TipoGasto"

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = miParametro.CodBuscar
        End If
        buscador.Dispose()
    End Sub
    ''' <summary>
    ''' Searches products joined to their line, showing product and line descriptions. The filter
    ''' text ends at "= " and no company value is appended to it here.
    ''' </summary>
    Public Sub buscar_producto()
        Dim buscador As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        buscador.sentencia_where = "P.CODEMPRESA = "
        buscador.Text = "Producto"

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = miParametro.CodBuscar
        End If

        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' General form of the fixed lookups: the caller supplies the table, the key, number and
    ''' description expressions and an optional filter. The dialog title is the table name.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal sentencia_where As String = "")
        Dim buscador As New BuscarCodigo
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NombretablaBus = nombre_tabla
        buscador.sentencia_where = sentencia_where
        buscador.Text = nombre_tabla

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = miParametro.CodBuscar
        End If
        buscador.Dispose()
    End Sub
    ''' <summary>
    ''' Lists purchases whose ESTADO is null, showing the date in SQL Server style 103 as the number
    ''' column. Unlike the other lookups, it does not reset Campo_clave_tablas. On OK, it loads the
    ''' chosen purchase through AsignarDataBindsBuscar and sets CargarDatos.
    ''' </summary>
    Public Sub BuscarXNumero()
        Dim buscador As New BuscarCodigo
        Principal.CodigoBus = "C.CODCOMPRA"
        Principal.NumCodigoBus = "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103)"
        Principal.DescripcionBus = "RTRIM(C.NUMCOMPRA) + ' ' + RTRIM(T.DESCOMPROBANTE)"
        Principal.NombretablaBus = "COMPRAS C INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE"
        buscador.sentencia_where = "C.ESTADO IS NULL AND C.CODEMPRESA = "
        buscador.Text = "Compras"

        buscador.ShowDialog()

        If buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim miParametro As parametros
            miParametro = buscador.ResultadoBusqueda

            TextBox1.Text = miParametro.CodBuscar
            AsignarDataBindsBuscar(miParametro.CodBuscar)

            CargarDatos = True
        End If
        buscador.Dispose()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub


    ''' <summary>
    ''' On close, rewrites ElriVo.xml in the executable's folder. Under configuration/Usuario, the
    ''' "Compras" entry records whether the window is maximised (1) or not (0), and the two colour
    ''' entries record Color1 and Color2. Only existing add entries with those keys are changed;
    ''' missing keys are not created.
    ''' </summary>
    Private Sub Compras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Asem As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly

        Dim PathConfig As String = Asem.Location

        Dim DirApp As String = PathConfig

        DirApp = System.IO.Path.GetDirectoryName(PathConfig)

        Dim FileConfig As New System.IO.FileInfo(DirApp & "\ElriVo.xml")

        Dim XmlConfiguracion As New System.Xml.XmlDocument
        XmlConfiguracion.Load(FileConfig.FullName)
        Dim ni As System.Xml.XmlNode

        For Each ni In XmlConfiguracion.Item("configuration").Item("Usuario")
            If ni.Name = "add" Then
                'Buscar todas las configuraciones
                If ni.Attributes.GetNamedItem("key").Value = "Compras" Then
                    If WindowState = FormWindowState.Maximized Then
                        ni.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ni.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If ni.Attributes.GetNamedItem("key").Value = "ComprasColor1" Then
                    ni.Attributes.GetNamedItem("value").Value = Color1
                End If

                If ni.Attributes.GetNamedItem("key").Value = "ComprasColor2" Then
                    ni.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        XmlConfiguracion.Save(FileConfig.FullName)

    End Sub

    ''' <summary>
    ''' Recomputes the invoice total as TxtMoneda7 + TxtMoneda8 + TxtMoneda11 minus TxtMoneda10. For
    ''' example, 100 + 20 + 5 - 10 gives 115. That total in TxtMoneda12 is what GeneraCuotas splits
    ''' and what the schedule checks compare against.
    ''' </summary>
    Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated
        Dim sub_total_1 As Decimal = TxtMoneda10.Text
        Dim mcm1, mcm2, mcm3 As Decimal
        mcm1 = TxtMoneda7.Text
        mcm2 = TxtMoneda8.Text
        mcm3 = TxtMoneda11.Text
        TxtMoneda12.TextoText((mcm1 + mcm2 + mcm3) - sub_total_1)
    End Sub
End Class
End Namespace
