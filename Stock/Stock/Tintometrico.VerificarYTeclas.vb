' Validates and reads the tint-preparation inputs of the Tintometrico form, and drives keyboard
' movement between its text boxes. Verificar_datos_tintometrico checks the required boxes and
' radio groups. Carga_base_medida_marca turns the checked radio buttons into the numeric Base,
' Marca and Medida fields. The GotFocus and LostFocus handlers pass the focused control to
' MoverLinea, which places six shared line controls around it or hides them. KeyDown handlers link
' the boxes into two Up/Down loops, and KeyPress handlers filter typed characters and move on with
' Enter, recomputing two totals from amount and quantity boxes along the way.
Imports MetroFramework
Namespace Stock
Partial Public Class Tintometrico
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Checks each required input in a fixed order and stops at the first empty one, showing its
    ''' message and focusing it, so the user fixes one field at a time. For example, with both
    ''' TextBox7 and TextBox4 blank only the color code message appears. Trim makes a box holding
    ''' only spaces count as empty.
    ''' </summary>
    Private Sub Verificar_datos_tintometrico()
        If TextBox7.Text.Trim = "" Then Mensaje("Ingrese Código de Color") : TextBox7.Focus() : Exit Sub
        If TextBox8.Text.Trim = "" Then Mensaje("Ingrese Observación") : TextBox8.Focus() : Exit Sub
        If TxtMoneda3.Text.Trim = "" Then Mensaje("Ingrese Monto") : TxtMoneda3.Focus() : Exit Sub
        If TextBox4.Text.Trim = "" Then Mensaje("Ingrese Código de Cliente") : TextBox4.Focus() : Exit Sub
        If TextBox6.Text.Trim = "" Then Mensaje("Ingrese Preparador") : TextBox6.Focus() : Exit Sub
        If TxtMoneda4.Text.Trim = "" Then Mensaje("Ingrese Cantidad") : TxtMoneda4.Focus() : Exit Sub

        ' Each radio group must have one button checked. The message names the first group found
        ' empty, and focus goes to that group's first button.
        If rbBase1.Checked = False And rbBase2.Checked = False And rbBase3.Checked = False And rbBase4.Checked = False And rbBase5.Checked = False And rbBase5.Checked = False And rbBase6.Checked = False And rbBase7.Checked = False Then
            Mensaje("Ingrese una Base")
            rbBase1.Focus()
            Exit Sub
        End If

        ' Reached only when some base is checked, so a missing brand is reported only after the
        ' base question is settled.
        If rbMarca8.Checked = False And rbMarca9.Checked = False And rbMarca10.Checked = False And rbMarca11.Checked = False And rbMarca12.Checked = False Then
            Mensaje("Ingrese una Marca")
            rbMarca8.Focus()
            Exit Sub
        End If

        If rbMedida13.Checked = False And rbMedida14.Checked = False And rbMedida15.Checked = False Then
            Mensaje("Ingrese una Medida")
            rbMedida13.Focus()
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Turns the checked radio button of each group into a number. Bases map to 1 through 7, while
    ''' brands and measures start at 0, so rbMarca10 gives Marca = 2 and rbMedida15 gives Medida =
    ''' 2. If no button in a group is checked, that field keeps whatever value it already held.
    ''' </summary>
    Private Sub Carga_base_medida_marca()
        If rbBase1.Checked = True Then
            [Base] = 1
        ElseIf rbBase2.Checked = True Then
            [Base] = 2
        ElseIf rbBase3.Checked = True Then
            [Base] = 3
        ElseIf rbBase4.Checked = True Then
            [Base] = 4
        ElseIf rbBase5.Checked = True Then
            [Base] = 5
        ElseIf rbBase6.Checked = True Then
            [Base] = 6
        ElseIf rbBase7.Checked = True Then
            [Base] = 7
        End If
        If rbMarca8.Checked = True Then
            Marca = 0
        ElseIf rbMarca9.Checked = True Then
            Marca = 1
        ElseIf rbMarca10.Checked = True Then
            Marca = 2
        ElseIf rbMarca11.Checked = True Then
            Marca = 3
        ElseIf rbMarca12.Checked = True Then
            Marca = 4
        End If
        If rbMedida13.Checked = True Then
            Medida = 0
        ElseIf rbMedida14.Checked = True Then
            Medida = 1
        ElseIf rbMedida15.Checked = True Then
            Medida = 2
        End If

    End Sub


    ''' <summary>
    ''' Entering the color code box calls HabilitarCliente(False) only while TextBox4 is still
    ''' enabled, then shows the highlight lines around this box.
    ''' </summary>
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus

        If TextBox4.Enabled = True Then
            Call HabilitarCliente(False)
        End If
        MoverLinea(sender, True)


    End Sub


    ''' <summary>
    ''' Every GotFocus handler passes sender to MoverLinea with True, so the highlight follows
    ''' whichever box raised the event.
    ''' </summary>
    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' Hides the six lines. Because every box shares the same six line controls, at most one frame
    ''' is ever visible, and it sits at the box most recently passed to MoverLinea.
    ''' </summary>
    Private Sub TextBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)


    End Sub


    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub


    ''' <summary>
    ''' Closes the form when the typed character is Escape (ASCII 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()

    End Sub

    ''' <summary>
    ''' Up and Down walk the first group as a loop: TextBox1, TextBox3, TxtMoneda5, TxtMoneda1,
    ''' TextBox4, TextBox6, TxtMoneda2 and back to TextBox1, with Up going the other way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' When TextBox4 is read-only, Down skips the client and preparer boxes and lands on
    ''' TxtMoneda2; otherwise it goes to TextBox4. Both paths refresh TxtMoneda2 from the current
    ''' price and quantity.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                If TextBox4.ReadOnly Then
                    ' Total = price x quantity; for example, 250 x 3 gives "750". An empty box
                    ' leaves the total as it is.
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                    TxtMoneda2.Focus()
                Else
                    TextBox4.Focus()
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                End If
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Leaving the preparer box downward recomputes TxtMoneda2 before focusing it. This keeps the
    ''' total current even if TxtMoneda1 or TxtMoneda5 changed after TxtMoneda1 was left.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then Me.TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                TxtMoneda2.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Down from the total wraps back to TextBox1, closing the first loop.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Second loop: TextBox7, TextBox8, TxtMoneda4, TextBox10, TextBox11, TextBox12, TxtMoneda3,
    ''' TxtMoneda6 and back to TextBox7, with Up reversing the order.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda6.Focus()
            Case Keys.Down
                Me.TextBox8.Focus()
        End Select
    End Sub


    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TxtMoneda4.Focus()
        End Select
    End Sub


    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
    End Sub


    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()
            Case Keys.Down
                Me.TextBox11.Focus()
        End Select
    End Sub


    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox12.Focus()
        End Select
    End Sub


    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub


    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox12.Focus()
            Case Keys.Down
                Me.TxtMoneda6.Focus()
        End Select
    End Sub


    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Enter ends entry in this group by writing "linea" into txtFocus and moving focus there;
    ''' TxtMoneda2 does the same on Enter. This box applies no character filter, so every other key
    ''' is typed normally.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Shared KeyPress pattern: a character missing from StringCadena is reset to 0 and swallowed
    ''' through e.Handled. Enter moves focus forward only when StringCadena contains it, since
    ''' otherwise it is rejected first. Here Enter goes to TextBox3.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, backspace (8), Enter (13) and "*", taken from a local list rather than
    ''' StringCadena. Any other key, such as a letter or a comma, is dropped, while "*" is accepted
    ''' and typed into the box.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim CadenaValida = "0123456789" + Chr(8) + Chr(13) + "*"
        If InStr(CadenaValida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Uses the same local character list as TxtMoneda5. Enter recomputes the total, then chooses
    ''' TxtMoneda2 or TextBox4 from TextBox4.ReadOnly, in the same way as the Down arrow.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim CadenaValida = "0123456789" + Chr(8) + Chr(13) + "*"
        If InStr(CadenaValida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox4.ReadOnly Then
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then Me.TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                    TxtMoneda2.Focus()
                Else
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = TxtMoneda1.Text * TxtMoneda5.Text
                    TextBox4.Focus()
                End If
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Besides the StringCadena filter, "+" calls CargarCliente while TextBox4 is editable and is
    ''' not typed, and "*" opens the client search. Both keys act only if StringCadena contains
    ''' them, because a rejected character has already been set to 0.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = Asc("+") And TextBox4.ReadOnly = False Then
                Call CargarCliente()
                e.Handled = True

            End If
        End If

        If KeyAscii = Asc("*") Then

            ' Opens the shared lookup over CLIENTES, with extra columns for first name, ID number,
            ' RUC and entry date. The date is formatted with SQL Server CONVERT style 103.
            ' Afterwards the code reads the result from campo_clave_tablas and
            ' campo_numero_tablas.
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "CONVERT(VARCHAR (10), FECHAINGRESO,103)", "Fecha de Ingreso", "")

            ' A key of 0 leaves TextBox4 and Label11 unchanged. Otherwise the key goes to Tag and
            ' the number to Text, and Label11 shows the trimmed surname and first name, fetched
            ' through funcion.Descripcion_Tabla for EmpCodigo.
            If campo_clave_tablas <> 0 Then
                TextBox4.Tag = campo_clave_tablas
                TextBox4.Text = campo_numero_tablas
                Label11.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)

            End If
            ' Cleared whether or not a client was chosen, so the "*" itself never lands in the
            ' box.
            KeyAscii = 0

        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
        End If

        ' Works like the client lookup, but Label14 takes its text straight from
        ' campo_descripcion_tablas instead of a second query.
        If KeyAscii = Asc("*") Then
            Call Buscar_Tabla("PREPARADOR", "DESPREPARADOR", "CODPREPARADOR", "NUMPREPARADOR", "Buscar Preparador", "", "", "", "", "", "", "", "", "", "", "", "")

            If campo_clave_tablas <> 0 Then
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = campo_numero_tablas
                Label14.Text = campo_descripcion_tablas

            End If
            KeyAscii = 0

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter hands focus to txtFocus with "linea", the same exit TxtMoneda6 uses, instead of
    ''' continuing the arrow loop.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtFocus.Text = "linea"
                Me.txtFocus.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Filters with StringCadena rather than the digit list used by TxtMoneda1 and TxtMoneda5.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' The line amount is TxtMoneda3 x TxtMoneda4; for example, 120 x 2 gives 240. An
                ' empty quantity or amount skips the calculation. Enter does not move focus from this box.
                If Me.TxtMoneda4.Text <> "" AndAlso Me.TxtMoneda3.Text <> "" Then Me.TxtMoneda6.Text = Me.TxtMoneda3.Text * TxtMoneda4.Text
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Draws a frame around control a from six line controls. Because a is typed Object, its
    ''' Location, Width and Height are read late-bound at run time. BringToFront keeps the lines
    ''' above the boxes they overlap. Mostrar only switches visibility, and the positions are
    ''' recalculated on every call.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        ' For a box at (100, 50) that is 80 wide and 20 high: Linea1 runs down from (98, 25) for
        ' 45 and Linea2 crosses the bottom at y 69 for 84. Linea3 drops down the right edge at x
        ' 179 for 22, and Linea4 is a 15-wide stub at (164, 48). Linea5 rises from (162, 25) for
        ' 25, and Linea6 crosses the top at y 25 for 64, leaving a raised tab over the left part
        ' of the box.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

    Public Sub HabilitarCliente(ByVal _estado As Boolean)
    End Sub

End Class
End Namespace
