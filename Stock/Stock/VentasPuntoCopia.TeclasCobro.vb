' Keyboard, validation and button handlers for the payment and receipt panels of a point-of-sale
' form. Character filters and Enter, Up and Down keys move the cashier through the cheque and card
' fields, and '*' opens a BuscarCodigo lookup or fills a default date. The Validated handlers
' check the percentage and courtesy discounts, rewrite the line discounts in detVentasPunto, and
' call MakeTotales. The radio buttons and menu items set the receipt code in TextBox3 and the
' shared opcion and impresion values. The button handlers add or remove payment methods, email an
' approved electronic document, and print a chosen number of change tickets, reusing the printer
' name cached in nomImpresora.
Imports MetroFormCustomControls
Imports System
Imports System.Windows.Forms
Imports System.Math
Imports System.XML
Imports System.Data.SqlClient
Imports MetroFramework
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports APIShopping
Imports stock.Reportes
Imports FacturacionElectronica.FacturacionElectronica
Imports SentVentas
Imports SentInformes
Imports Funcion
Imports stock.BD
Imports sentMantenimientoPrecio
Imports FacturacionElectronica
Imports FacturacionElectronica.CursorForm
Imports FacturacionElectronica.FormMain

Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry of the cheque's bank. Only characters found in StringCadena pass, Enter moves on to
    ''' TextBox27, and '*' opens a bank lookup.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in the allowed set, so the key is
        ' swallowed by the final check.
        If InStr(StringCadena, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            If cRetorno = 13 Then
                TextBox27.Focus()
            End If
            If cRetorno = 42 Then

                ' The shared CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus values
                ' name the BANCO table and its columns for this lookup, and they must be set
                ' before ShowDialog.
                Dim fbcod As New BuscarCodigo
                Dim fun As New Funcion.Funcion
                CodigoBus = "CODBANCO"
                DescripcionBus = "DESBANCO"
                NumCodigoBus = "NUMBANCO"
                NombretablaBus = "BANCO"
                fbcod.Text = "Banco"
                fbcod.ShowDialog()
                ' On OK, the Tag keeps the chosen code, while the text box and Label55 show the
                ' NUMBANCO and DESBANCO values fetched for that code and company. Cancelling
                ' leaves all three unchanged.
                If fbcod.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim busquedactaPcont As parametros = fbcod.ResultadoBusqueda
                    TextBox30.Tag = busquedactaPcont.CodBuscar
                    TextBox30.Text = Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", busquedactaPcont.CodBuscar, EmpCodigo)
                    Label55.Text = Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", busquedactaPcont.CodBuscar, EmpCodigo)
                End If
                fbcod.Dispose()
                ' Marks the '*' as handled so it is not typed into the box.
                e.Handled = True
            End If
        End If
        ' Also catches a NUL character, whose Asc is 0, even when StringCadena allows it.
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Cheque number field, with the same StringCadena filter. Enter moves on to the state field.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            If cRetorno = 13 Then
                TextBox29.Focus()
            End If
        End If
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Cheque state field. Enter goes to TextBox26, and '*' runs the same lookup as the bank field
    ''' but against ESTADOCHEQUE, writing to TextBox29 and Label51.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            If cRetorno = 13 Then
                TextBox26.Focus()
            End If
            If cRetorno = 42 Then

                Dim fbcod As New BuscarCodigo
                Dim fun As New Funcion.Funcion
                CodigoBus = "CODESTADO"
                DescripcionBus = "DESESTADO"
                NumCodigoBus = "NUMESTADO"
                NombretablaBus = "ESTADOCHEQUE"
                fbcod.Text = "Estado"
                fbcod.ShowDialog()
                If fbcod.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim busquedactaPcont As parametros = fbcod.ResultadoBusqueda
                    TextBox29.Tag = busquedactaPcont.CodBuscar
                    TextBox29.Text = Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", busquedactaPcont.CodBuscar, EmpCodigo)
                    Label51.Text = Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", busquedactaPcont.CodBuscar, EmpCodigo)
                End If
                fbcod.Dispose()
                e.Handled = True
            End If
        End If
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Filtered field in the cheque chain. Enter moves on to the date in TextBox28.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            If cRetorno = 13 Then
                TextBox28.Focus()
            End If
        End If
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Cheque date field. It uses its own allowed set instead of StringCadena: digits, '/', '*',
    ''' Backspace (8), Enter (13) and space.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        Dim caracterm As String = "0123456789/*" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(caracterm, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            ' Enter ends the cheque entry by switching to TabPage2 and focusing the button that
            ' adds the payment method.
            If cRetorno = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaCobro.Focus()
            End If
            If cRetorno = 42 Then
                ' '*' fills in today plus 30 days in the short date format of the current culture,
                ' and the '*' itself is discarded.
                TextBox28.Text = Now.AddDays(30).ToShortDateString()
                e.Handled = True
            End If
        End If
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Card type field. '*' runs the lookup against TIPOTARJETA and fills TextBox32 and Label56,
    ''' and Enter moves on to TextBox31.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            If cRetorno = 13 Then
                TextBox31.Focus()
            End If
            If cRetorno = 42 Then

                Dim fbcod As New BuscarCodigo
                Dim fun As New Funcion.Funcion
                CodigoBus = "CODTARJETA"
                DescripcionBus = "DESTARJETA"
                NumCodigoBus = "NUMTIPOTARJE"
                NombretablaBus = "TIPOTARJETA"
                fbcod.Text = "Tipo Tarjeta"
                fbcod.ShowDialog()
                If fbcod.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim busquedactaPcont As parametros = fbcod.ResultadoBusqueda
                    TextBox32.Tag = busquedactaPcont.CodBuscar
                    TextBox32.Text = Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", busquedactaPcont.CodBuscar, EmpCodigo)
                    Label56.Text = Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", busquedactaPcont.CodBuscar, EmpCodigo)
                End If
                fbcod.Dispose()
                e.Handled = True
            End If
        End If
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Card field filtered by StringNumeros instead of StringCadena. Enter moves on to
    ''' NumericUpDown2.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If InStr(StringNumeros, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            If cRetorno = 13 Then
                NumericUpDown2.Focus()
            End If
        End If
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Accepts any character. Enter jumps to the add-payment button on TabPage2.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If cRetorno = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If cRetorno = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' The Up and Down arrows cycle through five fields in a ring: TxtMoneda28, TextBox23,
    ''' TextBox24, TxtMoneda30, TxtMoneda29, then back to TxtMoneda28. Each of the next four
    ''' handlers keeps one link of that ring.
    ''' </summary>
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda28.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select

    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TxtMoneda30.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox24.Focus()
            Case Keys.Down
                TxtMoneda29.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda30.Focus()
            Case Keys.Down
                TxtMoneda28.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda29.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' The cheque fields form their own Up and Down ring: TextBox30, TextBox27, TextBox29,
    ''' TextBox26, TextBox28, then back to TextBox30.
    ''' </summary>
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox28.Focus()
            Case Keys.Down
                TextBox27.Focus()
        End Select

    End Sub
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select

    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox27.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select

    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select

    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Both arrows lead to TextBox31, because the card group has only two text fields.
    ''' </summary>
    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Down leaves the card text fields for NumericUpDown2.
    ''' </summary>
    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                NumericUpDown2.Focus()
        End Select
    End Sub

    Private Sub cmdAceptaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()
    End Sub

    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    ''' <summary>
    ''' Hiding the panel clears the payment, cheque and card entries and resets every modificar
    ''' flag, so the next opening starts in add mode. Showing it always opens the first tab.
    ''' </summary>
    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged
        If Panel3.Visible = False Then
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            TabControl1.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Applies the percentage discount typed in TxtMoneda17, but only while saving is enabled.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(sender As Object, e As EventArgs) Handles TxtMoneda17.Validated
        Dim cant As Decimal
        Dim pre2, des As Decimal
        If Me.cmdGrabar.Enabled = True Then
            ' An empty box becomes 0 so CDec does not throw.
            If TxtMoneda17.Text.Length = 0 Then TxtMoneda17.Text = 0

            Dim d As Decimal = CDec(TxtMoneda17.Text)
            ' A percentage above PorcientoDescuento is refused and reset to 0. That field is
            ' rounded to 2 decimals in place, so the stored limit itself changes.
            If d > PorcientoDescuento Then
                PorcientoDescuento = Math.Round(PorcientoDescuento, 2)
                Mensaje("UD. necesita autorización para realizar un Descuento mayor a  " & PorcientoDescuento & " % !!...")
                TxtMoneda17.TextoSQL(0)
                d = 0
                TxtMoneda17.Focus()
            End If
            ' When CALCDESC is 1, only MakeTotales runs, and the per-line discount columns are
            ' left as they are.
            If CALCDESC = 1 Then
                MakeTotales()
            Else
                If detVentasPunto.Rows.Count > 0 Then
                    For i As Integer = 0 To detVentasPunto.Rows.Count - 1 Step 1
                        cant = detVentasPunto.Rows(i).Item("cantidad")
                        pre2 = detVentasPunto.Rows(i).Item("precioventabruto")
                        ' The line discount is the quantity times the gross price times the
                        ' percentage. For example, 3 units at 1000 with 10% give a Descuento of
                        ' 300 and a net unit price of 900.
                        des = ((cant * pre2) * d) / 100
                        des = Math.Round(des, canDecimales)
                        detVentasPunto.Rows(i).Item("Descuento") = des
                        ' The net price takes off the per-unit share of the discount, not the
                        ' discount for the whole line.
                        detVentasPunto.Rows(i).Item("precioventaneto") = detVentasPunto.Rows(i).Item("precioventabruto") - Math.Round((pre2 * d) / 100, canDecimales)
                        ' Totals are recomputed once for each row, inside the loop.
                        MakeTotales()
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter on either of the first two receipt-type radio buttons moves on to the receipt code box
    ''' TextBox3.
    ''' </summary>
    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If cRetorno = 13 Then
            TextBox3.Focus()
        End If
        If cRetorno = 0 Then e.Handled = True
    End Sub


    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If cRetorno = 13 Then
            TextBox3.Focus()
        End If
        If cRetorno = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks the courtesy discount against the invoice total in TxtMoneda12. For example, a total
    ''' of 50000 with 60000 entered is refused and reset to 0. MakeTotales then runs in both cases.
    ''' </summary>
    Private Sub TxtMoneda31_Validated(sender As Object, e As EventArgs) Handles TxtMoneda31.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TxtMoneda31.Text.Length = 0 Then TxtMoneda31.Text = 0
            Dim totalcompro, presupuesto As Decimal
            ' CDec throws if TxtMoneda12 holds text that is not numeric or is empty.
            totalcompro = CDec(TxtMoneda12.Text)


            presupuesto = CDec(TxtMoneda31.Text)

            If presupuesto > totalcompro Then

                Mensaje("No puede realizar un descuento de gentileza mayor al Total de factura!!...")
                TxtMoneda31.TextoSQL(0)
                TxtMoneda31.Focus()
            End If
            MakeTotales()

        End If

    End Sub

    ''' <summary>
    ''' Enter goes straight to the save button.
    ''' </summary>
    Private Sub TxtMoneda31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        If cRetorno = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If cRetorno = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Both arrows lead to TextBox17.
    ''' </summary>
    Private Sub TxtMoneda31_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()

            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Val turns text that is not numeric into 0, so only numbers outside 0 to 100 are refused.
    ''' Focus then returns to the box without changing the value.
    ''' </summary>
    Private Sub TxtMoneda32_Validated(sender As Object, e As EventArgs) Handles TxtMoneda32.Validated
        If TxtMoneda32.Text = "" Then TxtMoneda32.Text = 0
        If (Val(TxtMoneda32.Text) > 100 Or Val(TxtMoneda32.Text) < 0) Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda32.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' MoverLinea is called with True when the field gains focus and with False when it loses it.
    ''' </summary>
    Private Sub TxtMoneda32_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda32.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda32_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda32.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TxtMoneda32_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Allows digits, '/', Backspace, Enter and '*', with no decimal separator. Enter moves on to
    ''' TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim cRetorno As Short = Asc(e.KeyChar)
        Dim caracterm = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(caracterm, Chr(cRetorno)) = 0 Then
            cRetorno = 0
        Else
            If cRetorno = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If cRetorno = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Shows the receipt-type panel in front, clears the receipt code and starts on the first radio
    ''' button.
    ''' </summary>
    Private Sub llamarcomprobante()
        Panel4.Visible = True
        Panel4.BringToFront()
        TextBox3.Text = ""
        RadioButton1.Focus()
    End Sub
    ''' <summary>
    ''' Closing with Aceptar sets opcion to 1, whatever radio button is selected.
    ''' </summary>
    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        opcion = 1
        Panel4.Visible = False
        Panel4.SendToBack()
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Cancelling sets opcion to 0, selects RadioButton1 again and re-enables GroupBox4 and the
    ''' payment button before hiding the panel.
    ''' </summary>
    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        opcion = 0
        RadioButton1.Checked = True
        GroupBox4.Enabled = True
        cmdCobro.Enabled = True
        Panel4.Visible = False
        Panel4.SendToBack()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' While saving is enabled, this sets TextBox13 to "1" and the code to "FCRE" when checked, or
    ''' to "0" and "FCON" when unchecked. Unchecking also clears the payment entries through
    ''' LimpiaFormaPago. opcion follows the checked state even when saving is disabled.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then

            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                TextBox3.Text = "FCON"
                impresion = 2
                LimpiaFormaPago()

            Else

                TextBox13.Text = "1"

                TextBox3.Text = "FCRE"

                impresion = 2
            End If
        End If
        If RadioButton2.Checked = True Then
            opcion = 1
        Else
            opcion = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets impresion to 2 and, when checked, copies the code of whichever of RadioButton1 or
    ''' RadioButton2 is selected. If neither is selected, TextBox3 keeps its current text.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            impresion = 2
            If RadioButton1.Checked = True Then
                TextBox3.Text = "FCON"
            ElseIf RadioButton2.Checked = True Then
                TextBox3.Text = "FCRE"
            End If
        End If
    End Sub

    Private Sub RadioButton6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RadioButton6.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' RadioButton2_KeyPress handles the same event. Both run on one Enter, so focus ends on
    ''' whichever Focus call runs last.
    ''' </summary>
    Private Sub RadioButton2_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = Keys.Enter Then
            RadioButton7.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Selecting this option sets the code to "TIC" and impresion to 3.
    ''' </summary>
    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked = True Then
            TextBox3.Text = "TIC"
            impresion = 3
        End If
    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Emails the electronic document only after the sale's ESTADOSET value from ventasde, in upper
    ''' case, equals APROBADO. The button is disabled while VentaDE.DocumentoAprobado runs with the
    ''' stored cdc.
    ''' </summary>
    Private Sub cmdEnviarMail_Click(sender As Object, e As EventArgs) Handles cmdEnviarMail.Click
        Dim fun As New Funcion.Funcion

        Dim estadoventa As String = fun.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & CLng(Val(TextBox1.Text)) & " -------", TextBox1.Text, EmpCodigo).ToUpper

        If estadoventa = "APROBADO" Then
            Mensaje("Se esta enviando el correo...")
            cmdEnviarMail.Enabled = False
            Dim cdc As String = fun.Descripcion_Tabla("cdc", "ventasde", "codventa = " & CLng(Val(TextBox1.Text)) & " -------", TextBox1.Text, EmpCodigo)
            Dim dExp As New FacturacionElectronica.VentaDE(EmpCodigo)
            dExp.DocumentoAprobado(cdc)
            cmdEnviarMail.Enabled = True
        Else
            Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
        End If

    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' Clearing the customer text, or leaving only spaces, also blanks the customer name label.
    ''' </summary>
    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
        If txtCliente.Text.Trim = "" Then lblCliente.Text = ""
    End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click

    End Sub

    ''' <summary>
    ''' Asks for confirmation, finds a printer, asks for a number of copies and prints the change
    ''' ticket that many times. The dialog is disposed by the Using block on every exit path.
    ''' </summary>
    Private Sub cmdImprimirTicketCambio_Click(sender As Object, e As EventArgs) Handles cmdImprimirTicketCambio.Click

        ' Mostrar un mensaje de confirmación
        Using frmmen As New frmMensaje
        frmmen.lblMensaje.Text = "¿Desea imprimir el ticket de cambio para el comprobante " & TextBox3.Text & " - " & TextBox4.Text & "?"
        frmmen.ShowDialog()
        ' Only a Yes answer continues. Any other result leaves the handler.
        If frmmen.DialogResult = Windows.Forms.DialogResult.Yes Then Else Exit Sub
        Dim cantidadCopias As Integer = 0
        ' nomImpresora is a form-level value, so once a printer is found it is reused on later
        ' clicks without another lookup.
        If nomImpresora = "" Then
            Try
                ' Picks the highest sale receipt type set up in DETPC for this branch
                ' (TextBox17.Tag) and this machine's IP, with the quotes in the IP doubled for the
                ' SQL text.
                numcompro = ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE CODSUCURSAL= " & CLng(TextBox17.Tag) & " AND IP = '" & Replace(IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 ")
                codcompro = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)

                If codcompro <> 0 Then

                    dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, TextBox17.Tag)
                    Try
                        ' If the reader returns several rows, the printer of the last one wins.
                        While dr.Read()
                            nomImpresora = dr("impresora")

                        End While

                    Catch ex As Exception

                    Finally
                        dr.Close()

                    End Try

                End If
            Catch ex As Exception

            End Try

        End If

        ' Errors in the lookup above are swallowed, so this check is the only signal that no
        ' printer was found.
        If nomImpresora = "" Then
            Mensaje("No ha seleccionado una impresora")
            Exit Sub
        End If

        ' Mostrar un cuadro de diálogo para ingresar la cantidad de copias
        Dim cantidadInput As String = InputBox("Ingrese la cantidad de tickets que desea imprimir:", "Cantidad de Tickets", "")
        If cantidadInput = "" Then
            MsgBox("Se canceló la operación.")
            Exit Sub
        End If

        ' A number that parses but is 0 or negative prints nothing, because the loop body never
        ' runs.
        If Integer.TryParse(cantidadInput, cantidadCopias) Then
            ' Imprimir el ticket de cambio la cantidad de copias especificada
            For i As Integer = 1 To cantidadCopias


                ImprimirTicketCambio(nomImpresora)

            Next
        Else
            ' Mostrar un mensaje de error si la entrada no es un número válido
            MsgBox("Por favor, ingrese un valor numérico válido.")
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Prints one change ticket for the sale numbered in TextBox1 on the named printer, using the
    ''' impNotaDeCambio report.
    ''' </summary>
    Private Sub ImprimirTicketCambio(nomImpresora As String)

        Dim fun As New Funcion.Sistema

        Dim sentInf As New Informes
        ' Declarar variables y obtener la ruta necesaria para el informe
        Dim strPathName As String
        strPathName = fun.AppPath(False)

        ' Verificar si la ruta termina en "bin" y eliminarla si es necesario
        Try
            ' Removes a trailing "\bin" (4 characters) so the schema is found in the parent
            ' folder, for example "...\App\bin" becomes "...\App". A path shorter than 3
            ' characters makes Substring throw, and the empty Finally does not catch it.
            Dim strFolder As String = strPathName.Substring(strPathName.Length - 3, 3)
            If strFolder = "bin" Then strPathName = strPathName.Substring(0, strPathName.Length - 4)
        Finally

        End Try

        strPathName = strPathName & "\" & "DsBalance.xsd" 'Nombre del Esquema

        ' Obtener los documentos y configurar el informe


        Dim cr8_0 = New impNotaDeCambio
        cr8_0.SetDataSource(sentInf.ImpNotaCambio(strPathName, Val(TextBox1.Text), EmpCodigo))
        cr8_0.PrintOptions.PrinterName = nomImpresora ' Establecer la impresora seleccionada por el usuario

        ' Imprimir el informe
        Try
            ' Prints one copy, uncollated, with start and end pages of 0, which prints every page.
            cr8_0.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MessageBox.Show("Error al imprimir la nota de cambio (ImprimirTicketCambio): " & vbNewLine & ex.Message)
        End Try
        ' The report is closed and disposed even after a print error, and the closing message
        ' below is shown in both cases.
        cr8_0.Close()
        cr8_0.Dispose()

        Mensaje("Imprimiendo Ticket de Cambio...")
    End Sub

    Private Sub Label35_Click(sender As Object, e As EventArgs) Handles Label35.Click

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub txtOrdenCompra_TextChanged(sender As Object, e As EventArgs) Handles txtOrdenCompra.TextChanged

    End Sub

    Private Sub RadioButton7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RadioButton7.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Menu shortcut that sets the code to "TIC" and impresion to 3, the same as RadioButton7.
    ''' </summary>
    Private Sub MenuItem1_Click(sender As Object, e As EventArgs) Handles MenuItem1.Click
        TextBox3.Text = "TIC"
        impresion = 3


    End Sub

    ''' <summary>
    ''' Menu shortcut that sets the code to "BOL" and impresion to 1, without changing any radio
    ''' button.
    ''' </summary>
    Private Sub MenuItem2_Click(sender As Object, e As EventArgs) Handles MenuItem2.Click
        TextBox3.Text = "BOL"
        impresion = 1


    End Sub
End Class
End Namespace
