' A partial form class that gives keyboard-focus cues and small input helpers. Radio buttons turn
' yellow when focused and transparent when left, and RadioButton1 and RadioButton2 also start
' Timer1, whose Tick clears both highlights and stops itself. The Fecha boxes jump the selection
' between day, month and year parts as the caret moves. AsignarDataBindsBuscar_Mod reloads
' dsMoverVentas and briefly binds three total boxes only to read their text. It then turns that
' comma-decimal text into numbers, writes the total into TxtMoneda51 and unbinds again.
' CantidadesNeg sets fixed fonts on two groups of currency boxes.
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sending TAB whenever this box gets focus passes focus straight on to the next control in tab
    ''' order, so keyboard navigation can never stop here. SendKeys targets the active window, so
    ''' this only works while the form is active.
    ''' </summary>
    Private Sub TextBox46_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox46.GotFocus
        SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Besides the highlight, Timer1 is started so the yellow is cleared on the next tick even if
    ''' focus stays on the button.
    ''' </summary>
    Private Sub RadioButton1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.Enter
        RadioButton1.BackColor = Color.Yellow
        Timer1.Start()
    End Sub

    Private Sub RadioButton2_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.Enter
        RadioButton2.BackColor = Color.Yellow
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' RadioButton5 to RadioButton8 do not start the timer, so their highlight lasts until their
    ''' Leave handler runs.
    ''' </summary>
    Private Sub RadioButton5_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton5.Enter
        RadioButton5.BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton6_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton6.Enter
        RadioButton6.BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton7_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton7.Enter
        RadioButton7.BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton8_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton8.Enter
        RadioButton8.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' For RadioButton1 and RadioButton2 the colour may already be transparent, because Timer1's
    ''' tick resets them; setting it again is harmless.
    ''' </summary>
    Private Sub RadioButton1_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.Leave
        RadioButton1.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton2_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.Leave
        RadioButton2.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton5_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton5.Leave
        RadioButton5.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton6_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton6.Leave
        RadioButton6.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton7_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton7.Leave
        RadioButton7.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton8_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton8.Leave
        RadioButton8.BackColor = Color.Transparent
    End Sub
    ''' <summary>
    ''' Every call builds new Font objects and assigns them. The first group of boxes gets 10.25
    ''' point bold and the second gets 8.25 point regular. Only the font changes, not text or
    ''' colour, and a box outside both lists keeps whatever font it had.
    ''' </summary>
    Public Sub CantidadesNeg()
        TxtMoneda17.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda178.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda177.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda176.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda175.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda174.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda173.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda172.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda32.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda33.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda34.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda36.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda37.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda38.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda39.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda40.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda41.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda164.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda163.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda162.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda161.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda160.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda159.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda158.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda42.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda43.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda44.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda45.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda46.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda47.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda48.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda49.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda50.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda171.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda170.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda169.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda168.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda167.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda166.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda165.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda53.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda54.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda55.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda56.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda57.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda58.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda59.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda60.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda66.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda151.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda68.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda62.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda67.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda69.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda154.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda61.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda156.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda179.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda181.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda51.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        TxtMoneda52.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
        ' From here the listed boxes are set to the smaller regular font rather than the bold one.
        TxtMoneda83.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda84.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda85.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda86.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda87.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda88.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda89.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda90.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda92.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda101.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda102.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda103.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda104.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda105.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda106.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda107.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda108.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda110.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda119.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda120.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda121.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda122.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda123.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda124.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda125.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda126.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
        TxtMoneda128.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
    End Sub
    ''' <summary>
    ''' The tick clears both buttons whichever one started the timer. Stopping right away makes the
    ''' timer fire once per start.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        RadioButton1.BackColor = Color.Transparent
        RadioButton2.BackColor = Color.Transparent
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' parametro_busqueda goes through Val, so the lookup receives it as a Double. The method's
    ''' only visible output is the total written into TxtMoneda51.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar_Mod(ByVal parametro_busqueda As Int64)
        ' A control can hold only one binding per property, and adding a second Text binding
        ' raises an error. So the earlier bindings are cleared before new ones are added below.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()

        ' The old dataset is disposed and emptied, then the variable is replaced by the dataset
        ' returned for this code and Principal.EmpCodigo.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion_Mod(Val(parametro_busqueda), Principal.EmpCodigo)

        ' A "Table.COLUMN" data member binds to that column of the table named Table. The current
        ' row's value is pushed into Text at once, which is why the next lines can read it.
        TxtMoneda190.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda191.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda192.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))

        Dim Curext As String = TxtMoneda190.Text
        Dim CurGrav As String = TxtMoneda191.Text
        Dim CurIva As String = TxtMoneda192.Text


        ' The text uses dots for thousands and a comma for decimals, but Val only accepts a dot as
        ' the decimal point and stops at the first character it cannot read. For example
        ' "1.234,50" becomes "1234,50" and then "1234.50", and Val gives 1234.5. Without the swap,
        ' Val("1.234,50") would give 1.234.
        Curext = Curext.Replace(".", "")
        Curext = Curext.Replace(",", ".")
        CurGrav = CurGrav.Replace(".", "")
        CurGrav = CurGrav.Replace(",", ".")
        CurIva = CurIva.Replace(".", "")
        CurIva = CurIva.Replace(",", ".")

        ' The IVA total is added only when TextBox4 holds exactly 15 or 13 characters. For
        ' example, exenta 100, gravada 200 and IVA 20 give 320 in that case and 300 otherwise. An
        ' empty or unreadable total counts as 0, because Val returns 0 for it.
        If TextBox4.TextLength = 15 Or TextBox4.TextLength = 13 Then
            ' The Double sum is converted to text with the current culture's number format before
            ' TextoText formats it.
            TxtMoneda51.Text = Val(Curext) + Val(CurGrav) + Val(CurIva)
        Else
            TxtMoneda51.Text = Val(Curext) + Val(CurGrav)
        End If

        TxtMoneda51.TextoText(TxtMoneda51.Text)
        ' The Validated handler is called directly with Nothing for both arguments, so it must not
        ' rely on sender or e.
        TxtMoneda51_Validated(Nothing, Nothing)

        ' Clearing the bindings again leaves the boxes detached from dsMoverVentas. TxtMoneda51
        ' was set by assignment, not binding, so its total stays.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()
    End Sub

    ''' <summary>
    ''' The caret position is compared with 2 and 5, the spots just after a two-digit day and month
    ''' in a dd?mm?yyyy layout. Typing "12" leaves the caret at 2, which selects the two month
    ''' characters at 3-4. At 5 it selects the four year characters at 6-9. Other positions change
    ''' nothing. The sender is late-bound, so it must expose SelectionStart and Select(start,
    ''' length).
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        Dim sSelection As String
        sSelection = sender.SelectionStart
        Select Case sSelection

            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Focusing a date box selects the day part so typing overwrites it. The TextChanged
        ' handler above then advances the selection.
        sender.Select(0, 2)
    End Sub

    ''' <summary>
    ''' This handler and the next three are empty: the events are wired but have no effect.
    ''' </summary>
    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

    End Sub

    Private Sub GroupBox11_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox11.Enter

    End Sub

    Private Sub TextBox31_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox31.TextChanged

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' Up and Down move focus to TextBox35 and TextBox36, and other keys are ignored here. The key
    ''' is not marked handled, so the box still receives it.
    ''' </summary>
    Private Sub TxtWhatsapp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWhatsapp.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox35.Focus()
            Case Keys.Down
                TextBox36.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Empty handler: validating this box triggers no extra action.
    ''' </summary>
    Private Sub TxtWhatsapp_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWhatsapp.Validated

    End Sub
End Class
End Namespace
