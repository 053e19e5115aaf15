' Drives the receipt part of a sales form: a discount box limited to 0 through 100, arrow and
' Enter key navigation between fields, and the choice of document type. The radio buttons and menu
' items write a short code into TextBox3 and set the class-level `impresion` (1 for BOL, 2 for CON
' or CRE, 3 for TIC) and `opcion` fields. `llamarcomprobante` shows Panel4 on top, and either
' `cmdAceptar` or `cmdSalir` hides it again. `PrimerVencimientoTarjeta` turns `diasVencimientoTar`
' into an instalment count and a first due date. TextBox21 checks a new invoice number against
' VENTAS.NUMVENTA for the current company.
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports MetroFramework

Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda32_Validated(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles TxtMoneda32.Validated
        ' An empty box becomes "0" so that the Val range check below sees a number.
        If TxtMoneda32.Text = "" Then TxtMoneda32.Text = 0
        ' The range is 0 to 100 inclusive. An out-of-range value gets a message and the focus
        ' back, but the text stays as typed.
        If Val(TxtMoneda32.Text) > 100 Or Val(TxtMoneda32.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda32.Focus()
        End If

    End Sub

    Private Sub TxtMoneda32_GotFocus(ByVal sender As Object, _
     ByVal e As System.EventArgs) Handles TxtMoneda32.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda32_LostFocus(ByVal sender As Object, _
      ByVal e As System.EventArgs) Handles TxtMoneda32.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown

        ' Up, Down and Left move to neighbouring fields. Every other key falls through untouched.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                Exit Sub
            Case Keys.Down
                TxtMoneda4.Focus()
                Exit Sub
            Case Keys.Left
                TxtMoneda3.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim intLetra As Short
        intLetra = Asc(e.KeyChar)
        ' The allowed characters are digits, slash, backspace (8), Enter (13) and asterisk.
        Dim Letras = "0123456789/" & Chr(8) & Chr(13) & "*"

        ' Any other character is zeroed so that the check at the end marks the key as handled and
        ' it never reaches the box.
        If InStr(Letras, Chr(intLetra)) = 0 Then
            intLetra = 0
        Else
            ' Enter moves on to TxtMoneda4 and is still passed through, because its code is not
            ' zeroed.
            If intLetra = 13 Then

                TxtMoneda4.Focus()

            End If
        End If

        If intLetra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub llamarcomprobante()
        ' Shows the receipt-type panel above other controls. It clears the type code so a radio or
        ' menu choice must set it again.
        Panel4.Visible = True
        Panel4.BringToFront()
        TextBox3.Text = ""
        RadioButton1.Focus()
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' Accept sets `opcion` to 1 whichever radio button is checked. Cancel resets `opcion` to 0
        ' and selects RadioButton1.
        opcion = 1

        Panel4.Visible = False
        Panel4.SendToBack()
        TextBox9.Focus()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        opcion = 0
        RadioButton1.Checked = True
        ' Cancel also re-enables GroupBox4 and cmdCobro.
        GroupBox4.Enabled = True
        cmdCobro.Enabled = True
        Panel4.Visible = False
        Panel4.SendToBack()
        TextBox9.Focus()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

        ' Type codes and the payment-form reset apply only while cmdGrabar is enabled. Unchecking
        ' RadioButton2 writes "0"/"CON" and calls LimpiaFormaPago; checking it writes "1"/"CRE".
        If cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                TextBox3.Text = "CON"
                impresion = 2
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                TextBox3.Text = "CRE"
                impresion = 2
            End If
        End If
        ' `opcion` follows RadioButton2's state even when cmdGrabar is disabled.
        If RadioButton2.Checked = True Then
            opcion = 1
        Else
            opcion = 0

        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        ' Re-derives the code from RadioButton1/RadioButton2. If neither is checked, TextBox3
        ' keeps its old text but `impresion` still becomes 2.
        If RadioButton6.Checked = True Then
            impresion = 2
            If RadioButton1.Checked = True Then
                TextBox3.Text = "CON"
            ElseIf RadioButton2.Checked = True Then
                TextBox3.Text = "CRE"
            End If

        End If
    End Sub

    Private Sub RadioButton6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton6.KeyPress
        Dim intLetra As Long
        intLetra = Asc(e.KeyChar)
        If intLetra = 13 Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub RadioButton2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim intLetra As Long
        intLetra = Asc(e.KeyChar)
        If intLetra = 13 Then
            RadioButton7.Focus()
        End If
    End Sub
    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked = True Then
            ' TIC is the only radio choice that sets `impresion` to 3. MenuItem1 does the same
            ' from the menu.
            TextBox3.Text = "TIC"
            impresion = 3
        End If
    End Sub
    Private Sub RadioButton7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton7.KeyPress
        Dim intLetra As Long
        intLetra = Asc(e.KeyChar)
        If intLetra = 13 Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        TextBox3.Text = "TIC"
        impresion = 3
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' BOL is the only choice that sets `impresion` to 1.
        TextBox3.Text = "BOL"
        impresion = 1
    End Sub


    ''' <summary>
    ''' Splits `diasVencimientoTar` into instalments. Up to 30 days gives one instalment of that
    ''' length, e.g. 20 gives 1×20. An exact multiple of 30 gives 30-day instalments, e.g. 90 gives
    ''' 3×30. Otherwise one instalment spans all days, e.g. 45 gives 1×45.
    ''' </summary>
    Private Sub PrimerVencimientoTarjeta()
        frecuenciaTar = 0
        cantidadcuotasTar = 0
        If diasVencimientoTar <= 30 Then
            frecuenciaTar = diasVencimientoTar
            cantidadcuotasTar = 1
        Else
            cantidadcuotasTar = diasVencimientoTar / 30
            If Int(cantidadcuotasTar) = cantidadcuotasTar Then
                frecuenciaTar = 30
                cantidadcuotasTar = Int(cantidadcuotasTar)
            Else
                frecuenciaTar = diasVencimientoTar
                cantidadcuotasTar = 1
            End If
        End If
        ' NumericUpDown.Value throws ArgumentOutOfRangeException when the count is outside the
        ' control's Minimum and Maximum.
        NumericUpDown2.Value = cantidadcuotasTar
        ' TextBox5 must hold a date CDate can parse. A start on the 1st of a 31-day month adds one
        ' extra day: 1 Jan + 30 + 1 gives 1 Feb, while 1 Apr + 30 gives 1 May and 15 Jan + 30
        ' gives 14 Feb.
        If CDate(TextBox5.Text).Day = 1 Then
            If System.DateTime.DaysInMonth(CDate(TextBox5.Text).Year, CDate(TextBox5.Text).Month) = 31 Then
                TextBox20.Text = CDate(TextBox5.Text).AddDays(frecuenciaTar + 1)
            Else
                TextBox20.Text = CDate(TextBox5.Text).AddDays(frecuenciaTar)
            End If
        Else
            TextBox20.Text = CDate(TextBox5.Text).AddDays(frecuenciaTar)
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim intLetra As Short
        intLetra = Asc(e.KeyChar)
        ' Enter switches to the payment tab and focuses its accept button.
        If intLetra = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        ' intLetra is 0 only for a NUL character, so every ordinary key reaches the box.
        If intLetra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox31.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox20.Focus()
        End If
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        If e.KeyCode = Keys.Up Then
            NumericUpDown2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            ' Down keeps the focus on TextBox20 itself.
            TextBox20.Focus()
        End If
    End Sub

    Private Sub NumericUpDown2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown2.KeyPress
        Dim intLetra As Short
        intLetra = Asc(e.KeyChar)
        If intLetra = 13 Then
            TextBox20.Focus()
        End If
        If intLetra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Validated
        ' Both radio buttons' Validated handlers repeat this logic. Whichever one loses focus
        ' re-applies CON or CRE, so TextBox3 stays in step while cmdGrabar is enabled.
        If cmdGrabar.Enabled And RadioButton1.Checked Then
            TextBox3.Text = "CON"
            impresion = 2

        End If
        If cmdGrabar.Enabled And RadioButton2.Checked Then
            TextBox3.Text = "CRE"
            impresion = 2
        End If
    End Sub

    Private Sub RadioButton2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Validated

        If cmdGrabar.Enabled And RadioButton1.Checked Then
            TextBox3.Text = "CON"
            impresion = 2
        End If
        If cmdGrabar.Enabled And RadioButton2.Checked Then
            TextBox3.Text = "CRE"
            impresion = 2
        End If

    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        ' Delegates to Modificar.
        Modificar()
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        ' An empty invoice number gets a message and the focus back.
        If TextBox21.Text = "" Then
            Mensaje("Ingrese un Nuevo Numero de Factura")
            TextBox21.Focus()
        Else
            ' A positive result from Descripcion_Tabla on VENTAS.NUMVENTA for Principal.EmpCodigo
            ' is treated as "number already in use", and the focus returns to the box.
            If sentFuncion.Descripcion_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox21.Text, Principal.EmpCodigo) > 0 Then
                Mensaje("Esta Numero de Factura ya Existe....")
                TextBox21.Focus()
            Else
                FctNueva = Label65.Text
                ' String concatenation appends "1" to Label65's number, e.g. "00045" becomes
                ' "000451". `ActuaFactura` becomes 1 if that number exists in VENTAS and 0
                ' otherwise.
                FctNueva = Label65.Text + "1"
                ' FctNueva1 is built from TextBox21 the same way.
                FctNueva1 = TextBox21.Text + "1"
                Cont1111 = sentFuncion.Descripcion_Tabla("CODVENTA", "VENTAS", "NUMVENTA", FctNueva, Principal.EmpCodigo)
                If Cont1111 > 0 Then

                    ActuaFactura = 1
                Else

                    ActuaFactura = 0


                End If
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim intLetra As Short
        intLetra = Asc(e.KeyChar)
        ' Enter sends the focus to cmdGrabar. As with TextBox20, only a NUL character is
        ' suppressed below.
        If intLetra = 13 Then
            cmdGrabar.Focus()
        End If

        If intLetra = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub
End Class
End Namespace
