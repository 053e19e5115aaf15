' Handles the discount, document-type, card-payment and cost-centre parts of a point-of-sale sales
' form, mostly by moving keyboard focus between fields and checking what the user typed. Discount
' fields are checked against limits, and then the line amounts in detVentasPunto are recalculated
' or MakeTotales is called to refresh the totals. Choosing a document type writes a code into
' TextBox3 and pairs it with a print mode in impresion: BOL with 1, CON or CRE with 2, TIC with 3.
' Most edits take effect only while cmdGrabar is enabled. Invoice numbers and cost centres are
' looked up through sentFuncion, scoped to Principal.EmpCodigo.
Imports Funcion.Funcion
Imports CrystalDecisions.Shared
Imports Stock.Principal
Imports vb = Microsoft.VisualBasic
Imports System.Drawing.Color

Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    ''' <summary>
    ''' Hiding the payment panel clears the payment, cheque and card entries and all four modify
    ''' flags, so the next opening starts a new entry and does not edit an old one. Showing it
    ''' always returns to the first tab.
    ''' </summary>
    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged
        If Not Panel3.Visible Then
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

    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If cmdGrabar.Enabled = True Then
            ' An empty field becomes 0 so the Decimal conversion below does not fail on blank
            ' text.
            If CType(TxtMoneda17, TextBox).Text.Length = 0 Then CType(TxtMoneda17, TextBox).Text = 0
            Dim porDescuento As Decimal = CType(CType(TxtMoneda17, TextBox).Text, Decimal)
            ' PorcientoDescuento is the largest percentage allowed without authorisation. Above
            ' it, the field is reset and porDescuento is set to zero, so the recalculation below
            ' clears the line discounts.
            If porDescuento > PorcientoDescuento Then
                PorcientoDescuento = Math.Round(PorcientoDescuento, 2)
                Mensaje("UD. necesita autorización para realizar un Descuento mayor a  " & PorcientoDescuento & " % !!...")

                TxtMoneda17.TextoSQL(0)
                porDescuento = 0

                CType(TxtMoneda17, TextBox).Focus()
            End If

            'recalcular los descuentos porcentuales si la empresa no trabaj a con descuento global
            If CALCDESC = 1 Then
                MakeTotales()
            Else
                If detVentasPunto.Rows.Count > 0 Then
                    Dim i As Integer
                    Dim canti, preuve, descu As Decimal
                    For i = 0 To detVentasPunto.Rows.Count - 1
                        canti = CType(detVentasPunto.Rows(i)("cantidad"), Decimal)
                        preuve = CType(detVentasPunto.Rows(i)("precioventabruto"), Decimal)
                        ' Worked example: cantidad 2, precioventabruto 150 and 10 percent give
                        ' Descuento (2*150*10)/100 = 30, and precioventaneto 150 - 15 = 135. Both
                        ' are rounded to canDecimales.
                        descu = (canti * preuve * porDescuento) / 100
                        descu = System.Math.Round(descu, canDecimales)
                        detVentasPunto.Rows(i)("Descuento") = descu
                        detVentasPunto.Rows(i)("precioventaneto") = detVentasPunto.Rows(i)("precioventabruto") - System.Math.Round((preuve * porDescuento) / 100, canDecimales)
                        MakeTotales()
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' A courtesy amount larger than the invoice total in TxtMoneda12 is reset. MakeTotales runs in
    ''' both cases, so the totals match whatever the field holds afterwards.
    ''' </summary>
    Private Sub TxtMoneda31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda31.Validated
        If cmdGrabar.Enabled = True Then
            If CType(TxtMoneda31, TextBox).Text.Length = 0 Then CType(TxtMoneda31, TextBox).Text = 0
            Dim montoGentileza As Decimal
            Dim montoTotal As Decimal = CType(CType(TxtMoneda12, TextBox).Text, Decimal)
            montoGentileza = CType(CType(TxtMoneda31, TextBox).Text, Decimal)
            If montoGentileza > montoTotal Then
                Mensaje("No puede realizar un descuento de gentileza mayor al Total de factura!!...")
                TxtMoneda31.TextoSQL(0)
                CType(TxtMoneda31, TextBox).Focus()
            End If
            MakeTotales()
        End If
    End Sub

    Private Sub TxtMoneda31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both send focus to TextBox17.
    ''' </summary>
    Private Sub TxtMoneda31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Val reads the leading number of the text. Values outside 0 to 100 keep focus in the field,
    ''' but the text is not changed here.
    ''' </summary>
    Private Sub TxtMoneda32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda32.Validated
        If CType(TxtMoneda32, TextBox).Text = "" Then CType(TxtMoneda32, TextBox).Text = 0
        If Val(CType(TxtMoneda32, TextBox).Text) > 100 Or Val(CType(TxtMoneda32, TextBox).Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            CType(TxtMoneda32, TextBox).Focus()
        End If
    End Sub

    Private Sub TxtMoneda32_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda32.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda32_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda32.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Arrow keys move through the grid of entry fields: Up to TextBox9, Down to TxtMoneda4, Left
    ''' to TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown
        Select Case e.KeyCode
            'UP AND DOWN ARROW KEYS
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim ans
        'solo numero sin puntos y comas
        ans = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(ans, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Opens the document-type panel with an empty type code and focus on the cash option, so the
    ''' user picks the type before TextBox3 is filled again.
    ''' </summary>
    Private Sub llamarcomprobante()
        Panel4.Visible = True
        Panel4.BringToFront()
        TextBox3.Text = ""
        RadioButton1.Focus()

    End Sub


    ''' <summary>
    ''' Accepting sets opcion to 1 and hands focus back to TextBox9. Cancelling sets opcion to 0 and
    ''' also restores the cash option and re-enables GroupBox4 and cmdCobro.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        opcion = 1
        Panel4.Visible = False
        Panel4.SendToBack()
        TextBox9.Focus()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        opcion = 0
        RadioButton1.Checked = True
        GroupBox4.Enabled = True
        cmdCobro.Enabled = True
        Panel4.Visible = False
        Panel4.SendToBack()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Unchecking this button means cash: TextBox13 becomes "0", the code becomes CON and the
    ''' payment form is cleared. Checking it means credit: "1" and CRE. opcion is set outside the
    ''' cmdGrabar check, so it follows the button even when saving is disabled.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            'CONTADO----------CONTADO-----------CONTADO-----
            If Me.RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                TextBox3.Text = "CON"
                impresion = 2
                'forma pago
                LimpiaFormaPago()
            Else
                'CREDITO----------CREDITO-----------CREDITO---
                TextBox13.Text = "1"
                TextBox3.Text = "CRE"
                impresion = 2
            End If
        End If
        If RadioButton2.Checked Then
            opcion = 1
        Else
            opcion = 0
        End If
    End Sub

    ''' <summary>
    ''' This option keeps print mode 2 and takes its code from whichever of the cash or credit
    ''' buttons is checked. If neither is checked, TextBox3 is left as it was.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged

        If RadioButton6.Checked Then
            impresion = 2
            If RadioButton1.Checked Then
                TextBox3.Text = "CON"
            ElseIf RadioButton2.Checked Then
                TextBox3.Text = "CRE"
            End If
        End If
    End Sub

    Private Sub RadioButton6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton6.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' RadioButton2 has a second KeyPress handler, and both run for each key. This one sends Enter
    ''' to RadioButton7, while the other sends it to TextBox3.
    ''' </summary>
    Private Sub RadioButton2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            RadioButton7.Focus()
        End If
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If RadioButton7.Checked Then
            TextBox3.Text = "TIC"
            impresion = 3
        End If
    End Sub

    Private Sub RadioButton7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton7.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' These menu items set the code and print mode directly, without going through the radio
    ''' buttons.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        TextBox3.Text = "TIC"
        impresion = 3
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        TextBox3.Text = "BOL"
        impresion = 1
    End Sub


    ''' <summary>
    ''' Turns diasVencimientoTar into a number of card instalments and a period. Up to 30 days gives
    ''' one instalment of that length, for example 20 gives 1 of 20. An exact multiple of 30 gives
    ''' monthly instalments, for example 90 gives 3 of 30. Any other count gives one instalment of
    ''' the full length, for example 45 gives 1 of 45.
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

        ' The instalment count is shown in NumericUpDown2, and the first due date is written to
        ' TextBox20 from the date in TextBox5.
        NumericUpDown2.Value = cantidadcuotasTar

        ' When the start date is the 1st of a 31-day month, one extra day is added. For example, 1
        ' March plus 30 + 1 days lands on 1 April, so a 30-day period starting on the 1st stays on
        ' the 1st of the next month.
        If CType(TextBox5.Text, Date).Day = 1 Then
            If Date.DaysInMonth(CType(TextBox5.Text, Date).Year, CType(TextBox5.Text, Date).Month) = 31 Then
                TextBox20.Text = CType(TextBox5.Text, Date).AddDays(frecuenciaTar + 1)
            Else
                TextBox20.Text = CType(TextBox5.Text, Date).AddDays(frecuenciaTar)
            End If
        Else
            TextBox20.Text = CType(TextBox5.Text, Date).AddDays(frecuenciaTar)
        End If
    End Sub

    ''' <summary>
    ''' Enter ends card entry by switching to the second tab and focusing the button that confirms
    ''' the payment method.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If KeyAscii = 0 Then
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
            TextBox20.Focus()
        End If
    End Sub

    Private Sub NumericUpDown2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox20.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Whenever either button loses focus with saving enabled, TextBox3 is rewritten as CON or CRE
    ''' with print mode 2. This replaces a TIC or BOL code set earlier.
    ''' </summary>
    Private Sub RadioButton1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Validated

        If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
            TextBox3.Text = "CON"
            impresion = 2
        End If

        If cmdGrabar.Enabled = True And RadioButton2.Checked = True Then
            TextBox3.Text = "CRE"
            impresion = 2
        End If
    End Sub

    Private Sub RadioButton2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Validated


        If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
            TextBox3.Text = "CON"
            impresion = 2
        End If

        If cmdGrabar.Enabled = True And RadioButton2.Checked = True Then
            TextBox3.Text = "CRE"
            impresion = 2
        End If
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub


    ''' <summary>
    ''' If the typed number already exists in VENTAS, nothing is changed. Otherwise Label65's text
    ''' with "1" appended is looked up, for example "1500" becomes "15001", and ActuaFactura records
    ''' whether that number exists (1) or not (0).
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated 'nro factura

        If CType(sentFuncion.Descripcion_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox21.Text, Principal.EmpCodigo), Double) > 0 Then
        Else
            FctNueva = Label65.Text
            FctNueva = Label65.Text & "1"
            ' FctNueva1 keeps the typed number with the same "1" suffix, for use elsewhere in the
            ' class.
            FctNueva1 = TextBox21.Text & "1"
            Cont1111 = CType(sentFuncion.Descripcion_Tabla("CODVENTA", "VENTAS", "NUMVENTA", FctNueva, Principal.EmpCodigo), Long)
            If Cont1111 > 0 Then
                ActuaFactura = 1

            Else
                ActuaFactura = 0
            End If

        End If


    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox34.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

    Private Sub TextBox35_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        ' '*' opens the cost-centre search, but only while TextBox28 is editable. A non-zero key
        ' from the search fills the internal code into Tag, the number into Text and the name into
        ' Label72. e.Handled keeps the '*' out of the field.
        If KeyAscii = 42 And TextBox28.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar CENTRO COSTO", "", "", "", "", "", "", "", "", "", "", "")
            If Not CDbl(MdBuscador.Campo_clave_tablas) = 0 Then
                TextBox35.Tag = MdBuscador.Campo_clave_tablas
                TextBox35.Text = MdBuscador.Campo_numero_tablas
                Label72.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The number is upper-cased before it is looked up. Validar_Tabla returns the internal code,
    ''' or 0 when the number does not exist. On 0, the name label stays blank and focus returns to
    ''' the field so it can be corrected.
    ''' </summary>
    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        If cmdGrabar.Enabled = True Then
            TextBox35.Text = TextBox35.Text.ToUpper
            Label72.Text = ""
            TextBox35.Tag = sentFuncion.Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", CType(TextBox35.Text, String), CType(Principal.EmpCodigo, String))
            If (TextBox35.Tag = 0) Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox35.Focus()
                Exit Sub
            End If
            Label72.Text = CType(sentFuncion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox35.Text, Principal.EmpCodigo), String)
        End If
    End Sub

    Private Sub Label70_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label70.Click

    End Sub


    Private Sub TextBox34_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down move between invoice number, TextBox34 and cost centre. e.Handled stops the key
    ''' from also reaching the control.
    ''' </summary>
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            'UP AND DOWN ARROW KEYS
            Case Keys.Up
                TextBox21.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox34.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox34.KeyDown
        Select Case e.KeyCode
            'UP AND DOWN ARROW KEYS
            Case Keys.Up
                TextBox21.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox35.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox35.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down stays on the cost centre because it is the last field in this group.
    ''' </summary>
    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            'UP AND DOWN ARROW KEYS
            Case Keys.Up
                TextBox34.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox35.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
End Class
End Namespace
