' Handles keyboard navigation, field validation and installment generation for the debits form. Up
' and Down arrow handlers pass focus through two fixed rings of controls, so each Down link has a
' matching Up link in reverse. Validated handlers check dates and exchange rates, and put focus
' back on the field when a check fails. Installments are built by GeneraCuotas, from TextBox22
' validation or NumericUpDown1 changes, only while cmdGrabar is enabled and TxtMoneda7 holds a
' nonzero amount. Option Compare Text makes the "=" string tests in textfocus2_GotFocus
' case-insensitive.
Option Compare Text
Namespace stock
Partial Public Class DebitosClientes
    Inherits System.Windows.Forms.Form

    ' ---------------------------------------------------------------------------------------
    '   TEXT BOX
    ' ---------------------------------------------------------------------------------------

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        ' Top of the main ring. Down runs TextBox2, TextBox3, TextBox6, TextBox7, TextBox5,
        ' TextBox4, TxtMoneda1, TxtMoneda2, TxtMoneda6, TxtMoneda9, TxtMoneda3, TxtMoneda8,
        ' TxtMoneda7, NumericUpDown1. Up wraps from here to TxtMoneda7.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub


    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' TextBox5 follows TextBox7 in the ring, not TextBox4. Up therefore goes to
                ' TextBox7, and Down continues to TextBox4.
                TextBox7.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub

    ' ---------------------------------------------------------------------------------------
    '   TEXT BOX MONEDA
    ' ---------------------------------------------------------------------------------------

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        ' TxtMoneda3 sits between TxtMoneda9 and TxtMoneda8, not next to TxtMoneda2. Renaming or
        ' moving a control means editing both neighbours' handlers.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda9.Focus()
            Case Keys.Down
                TxtMoneda8.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TxtMoneda9.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda8.Focus()
            Case Keys.Down
                ' Down from TxtMoneda7 ends the main ring at NumericUpDown1. Its GotFocus handler
                ' may fill TextBox22 with a default date.
                NumericUpDown1.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        ' Second ring: Down cycles TxtMoneda16, TxtMoneda13, TextBox25 and back to TxtMoneda16. Up
        ' from TxtMoneda16 leaves the ring for TextBox22.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda16.Focus()
            Case Keys.Down
                TextBox25.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub

    Private Sub TextBox25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda13.Focus()
            Case Keys.Down
                TxtMoneda16.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs)
        ' Carries no Handles clause, so it reacts only if attached to a control's KeyDown by
        ' AddHandler. Up goes to TextBox6 and Down goes to TxtMoneda2.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Also has no Handles clause. Its links (Up to TxtMoneda1, Down to TextBox7) are not mirrored
    ''' by those controls' own handlers.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

#Region "FUNCIONES VARIAS GRABAR MODIFICAR AGREGARITEM"
    ''' <summary>
    ''' Acts as a two-step trigger keyed on the control's text. When the text is "linea", the first
    ''' If rewrites it to "agregarcuotas()". The second If then matches in the same call, so
    ''' agregarNuevaCuota and then agregarcuotas both run. The text stays "agregarcuotas()", so a
    ''' later focus runs only agregarcuotas.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            ' Moving focus to TxtMoneda16 puts the cursor in the second navigation ring after the
            ' installments are added.
            TxtMoneda16.Focus()
        End If
    End Sub
#End Region

#Region "CUOTAS"
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        ' Installments are regenerated only while saving is possible.
        If cmdGrabar.Enabled = True Then

            ' Val returns 0 for an empty or non-numeric text, so "" and "abc" both stop here.
            ' Focus goes to TxtMoneda6, not to TxtMoneda7 itself.
            If Val(TxtMoneda7.Text) = 0 Then
                Mensaje("Ingrese Importe del Comprobante")
                TxtMoneda6.Focus()
                Exit Sub
            End If
            ' An empty TextBox22 skips generation without a message. Only a non-empty text that is
            ' not a date is rejected.
            If TextBox22.Text.Length <> 0 Then
                If IsDate(TextBox22.Text) = False Then
                    Mensaje("No ha ingresado una fecha correcta")
                    TextBox22.Focus()
                    Exit Sub
                End If
                ' Runs only after both the amount and the first-installment date have passed their
                ' checks.
                GeneraCuotas()
            End If
        End If
    End Sub

    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        ' An empty field is accepted. Only text that IsDate rejects triggers the message and the
        ' refocus.
        If TextBox25.Text.Length <> 0 Then
            If IsDate(TextBox25.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox25.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            If IsDate(TextBox7.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox7.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated

        ' Only length is checked, so a blank space passes this test.
        If TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese la Cotización")
            TxtMoneda1.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If TxtMoneda2.Text.Length = 0 Then
            Mensaje("Ingrese la Cotización de la Moneda Secundaria")
            TxtMoneda2.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Changing the count regenerates installments under the same guards as TextBox22_Validated.
    ''' However, TextBox22 is only tested for being non-empty, not for holding a date.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        If cmdGrabar.Enabled = True Then

            If Val(TxtMoneda7.Text) = 0 Then
                Mensaje("Ingrese Importe del Comprobante")
                ' Assigning e changes only the local parameter; the event's sender and other
                ' handlers are unaffected.
                e = System.EventArgs.Empty
                TxtMoneda6.Focus()
                Exit Sub
            End If
            If TextBox22.Text.Length > 0 Then
                GeneraCuotas()
            End If
        End If
    End Sub


    Private Sub NumericUpDown1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.GotFocus
        ' When TextBox22 holds no valid date, it is defaulted from TextBox7 so that a later
        ' ValueChanged finds a date to generate from. If TextBox7 is empty or invalid, nothing is
        ' filled.
        If IsDate(TextBox22.Text) = False Then
            If TextBox7.Text.Length = 0 OrElse IsDate(TextBox7.Text) = False Then Exit Sub
            ' AddMonths clamps to the end of the target month, so day 31 followed by a 30-day
            ' month becomes day 30. The Date is written back as text by implicit conversion in the
            ' current culture's format.
            TextBox22.Text = CDate(TextBox7.Text).AddMonths(1)
        End If
    End Sub

    Private Sub TxtMoneda9_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda9.TextChanged
    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged
    End Sub

    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged

    End Sub
#End Region

End Class
End Namespace
