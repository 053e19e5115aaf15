' Handles keys and validation for the promotions form. Each input box filters keystrokes, moves
' focus on Enter and on the Up and Down arrows, and checks its code against a database table when
' it loses focus. Code boxes follow one pattern: the key returned for a typed code goes into the
' box's Tag, and a nearby label shows the description. Pressing "*" calls Buscar_Tabla, and the
' choice comes back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. Enter walks a fixed chain of fields, and Enter in TxtMoneda4
' calls GrabarPROMOCIONES, while a zero Tag marks a code that was rejected or cleared.
Namespace Stock
Partial Public Class Promociones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to them; TextBox5, TextBox8,
    ''' TextBox9 and TextBox10 pair with Label21, Label23, Label26 and Label28, which receive the
    ''' description for the code in each box.
    ''' </summary>
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' Amount box of the TxtMoneda control type; Enter or Down in TxtMoneda3 lands here, and Enter
    ''' or Down here moves on to TextBox2.
    ''' </summary>
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' Checks the number in TextBox4 against MONEDA. Validar_Tabla's result is stored in Tag; a
    ''' zero result shows the not-found message and pulls focus back so the entry must be corrected,
    ''' and any other result fills Label13 with the description for the same number. A blank box is
    ''' skipped, leaving Tag and Label13 as they were.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            TextBox4.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox4.Focus()
            Else
                Label13.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Date-entry filter: only digits, '/', Backspace, Enter and '*' pass; any other character is
    ''' zeroed in v and later swallowed through Handled. '*' replaces the text with today's short
    ''' date, and Enter jumps to TextBox4.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)
        ' InStr returns 0 when the character is outside the allowed set, so 'a' gives 0 and is
        ' dropped, while '7' gives a position above 0 and passes.
        If InStr("/0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*", Chr(v)) = 0 Then
            v = 0
        Else
            If v = Keys.Enter Then
                TextBox4.Focus()
            End If
        End If
        If v = Asc("*") Then
            ' The whole text is replaced and the '*' itself is swallowed, so the box holds only
            ' the date in the current culture's short format.
            TextBox6.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If v = 0 Then
            e.Handled = True
        End If

        ' Inserts the separator before the third and sixth characters: with '12' typed, pressing
        ' '0' first appends '/' and the keystroke then lands after it, giving '12/0'; at length 5,
        ' '12/03' plus '2' becomes '12/03/2'. Backspace, Enter, rejected keys and a typed '/'
        ' never trigger it.
        If Not v = 8 And Not v = 0 And Not v = Keys.Enter And Not e.KeyChar = "/" And (TextBox6.Text.Trim.Length = 2 Or TextBox6.Text.Trim.Length = 5) Then
            TextBox6.AppendText("/")
        End If
    End Sub
    ''' <summary>
    ''' When IsDate accepts the text, it is parsed with CDate and written back, so it reappears in
    ''' the system's date format. Otherwise the message is shown, the box is emptied and focus
    ''' returns for a new entry. An empty box is accepted as it is.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Not TextBox6.Text = "" Then
            If IsDate(TextBox6.Text) Then
                TextBox6.Text = CDate(TextBox6.Text)
            Else
                Mensaje("La fecha no es correcta")
                TextBox6.Text = ""
                TextBox6.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Up goes to TextBox2 and Down to TextBox4, the same target as Enter in the key-press handler.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox4.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox3 and Down to TextBox9; from there the Down arrow walks TextBox9,
    ''' TextBox12, TxtMoneda2, TextBox5, TextBox3, TextBox8, TxtMoneda3, TxtMoneda5 and TextBox2
    ''' through the handlers below.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox9.Focus()


        End Select
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dGdetalle_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGdetalle.Move

    End Sub

    Private Sub dGdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGdetalle.Navigate

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda4, where Enter saves. Handled is set only for a character with code
    ''' 0, so ordinary keys still reach the control.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If v = Keys.Enter Then
            TxtMoneda4.Focus()
        End If

        If v = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub

    Private Sub TextBox3_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Checks the barcode in TextBox3 against CODIGOBARRA: Validar_Tabla's result becomes the
    ''' product key in Tag, and the description fills Label15. A zero result only shows the message
    ''' and does not pull focus back, unlike TextBox4. A blank box resets Tag to 0 and clears
    ''' Label15, so a cleared product leaves no old key behind.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim <> "" Then
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo)
            If TextBox3.Tag = 0 Then
                Mensaje("Código no existe")

            Else
                Label15.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo)
            End If
        Else
            TextBox3.Tag = 0
            Label15.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Up goes to TextBox5 and Down to TextBox8, the same target as Enter in the key-press handler.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()

            Case Keys.Down
                TextBox8.Focus()


        End Select
    End Sub
    ''' <summary>
    ''' Accepts letters including ñ and accented vowels, digits, '/', '&amp;', '#', '@', Backspace,
    ''' Enter and '*'. Enter jumps to TextBox8. '*' opens the PRODUCTOS search, which also lists the
    ''' CODIGOORIGINAL column; a non-zero shared key fills Tag, the barcode text and Label15, and a
    ''' zero key leaves the box as it was.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)
        If InStr("abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/&#@" & "0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*", Chr(v)) = 0 Then
            v = 0
        Else
            If v = Keys.Enter Then
                TextBox8.Focus()
            End If
            If v = Asc("*") Then
                ' Buscar_Tabla hands back its choice only through the shared Campo_* values, which
                ' are read right after the call.
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label15.Text = Campo_descripcion_tablas
                End If
                ' The '*' is swallowed so it never appears in the code text.
                e.Handled = True
            End If
        End If
        If v = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves on to TxtMoneda5; as in the other amount boxes, Handled is set only for a
    ''' character with code 0.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If v = Keys.Enter Then
            TxtMoneda5.Focus()
        End If

        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    ''' <summary>
    ''' TxtMoneda2 sits between TextBox12 above and TextBox5 below; the arrows and Enter of
    ''' TextBox10 and TextBox12 also lead here.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()

            Case Keys.Down
                TextBox5.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox8 and Down to TxtMoneda5.
    ''' </summary>
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()

            Case Keys.Down
                TxtMoneda5.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Enter goes to TextBox5, the same target as the Down arrow.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If v = Keys.Enter Then
            TextBox5.Focus()
        End If

        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    ''' <summary>
    ''' TxtMoneda4 is reached by Enter from TxtMoneda1; its arrows step back to TxtMoneda1 or on to
    ''' TxtMoneda2.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()

            Case Keys.Down
                TxtMoneda2.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Enter here calls GrabarPROMOCIONES, the only call to it in these handlers, so the Enter step
    ''' from TxtMoneda1 to TxtMoneda4 ends with a save.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If v = Keys.Enter Then
            GrabarPROMOCIONES()

        End If

        If v = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up goes to TxtMoneda2 and Down to TextBox3.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()

            Case Keys.Down
                TextBox3.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Unlike the other code boxes, this one takes its allowed characters from StringCadena, so
    ''' Enter and '*' take effect only if that string contains them. Any other character is zeroed
    ''' and swallowed at the end.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(v)) = 0 Then
            v = 0
        End If

        If v = Keys.Enter Then
            TextBox3.Focus()

        End If
        ' A read-only box ignores '*', so the SUCURSAL search cannot replace a value the form has
        ' locked; a non-zero shared key fills Tag, the number and Label21.
        If v = Asc("*") And Not TextBox5.ReadOnly = True Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' All checking for TextBox5 is done by validacion_codigo_tabla_dependiente, which receives
    ''' cmdEliminar, the box and Label21 with the SUCURSAL column names. The text it returns goes to
    ''' Mensaje, and no Validar_Tabla lookup follows, unlike TextBox8, TextBox9, TextBox10 and
    ''' TextBox12.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox5, Me.Label21, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    ''' <summary>
    ''' Up goes to TxtMoneda3 and Down to TextBox2.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down
                TextBox2.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2, the same target as the Down arrow.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If v = Keys.Enter Then
            TextBox2.Focus()
        End If

        If v = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub


    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub


    ''' <summary>
    ''' Up goes to TextBox1 and Down to TextBox12.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()

            Case Keys.Down
                TextBox12.Focus()


        End Select

    End Sub

    ''' <summary>
    ''' Uses the same character set as TextBox3. Enter goes to TextBox12, and '*' searches
    ''' TIPOCLIENTE; a non-zero shared key fills Tag, the number and Label26.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If InStr("abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/&#@" & "0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*", Chr(v)) = 0 Then
            v = 0
        Else
            If v = Keys.Enter Then
                TextBox12.Focus()

            End If
            If v = Asc("*") Then
                Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label26.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Runs the dependent-table check first and shows its message. Then Validar_Tabla repeats the
    ''' lookup, so Tag and Label26 end with the key and description for the typed number. A zero key
    ''' shows the not-found message without pulling focus back, and a blank box skips the second
    ''' lookup.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox9, Me.Label26, "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo))
        If TextBox9.Text.Trim <> "" Then
            TextBox9.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox9.Text, EmpCodigo)
            If TextBox9.Tag = 0 Then
                Mensaje("Código no existe")
            Else
                Label26.Text = sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox9.Text, EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox5_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Up goes to TextBox9 and Down to TxtMoneda2, the same targets TextBox12 uses.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda2.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Uses the same characters as TextBox8. Enter goes to TxtMoneda2, and '*' searches
    ''' SUBCATEGORIAPRODUCTO, writing the choice into Tag, the number and Label28.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If InStr("abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/&#@" & "0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*", Chr(v)) = 0 Then
            v = 0
        Else
            If v = Keys.Enter Then
                TxtMoneda2.Focus()

            End If
            If v = Asc("*") Then
                Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub-Categoría", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label28.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Same two-step check as TextBox9, against SUBCATEGORIAPRODUCTO. A zero key also returns focus
    ''' to the box, so an unknown subcategory number must be corrected before moving on.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox10, Me.Label28, "CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "NUMSUBCATEGORIA", EmpCodigo))
        If TextBox10.Text.Trim <> "" Then
            TextBox10.Tag = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox10.Text, EmpCodigo)
            If TextBox10.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox10.Focus()
            Else
                Label28.Text = sentFuncion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox10.Text, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up goes to TextBox3 and Down to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Same filter and search table as TextBox10, but the choice goes into TextBox8 and Label23,
    ''' and Enter moves to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If InStr("abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/&#@" & "0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*", Chr(v)) = 0 Then
            v = 0
        Else
            If v = Keys.Enter Then
                TxtMoneda3.Focus()

            End If
            If v = Asc("*") Then
                Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub-Categoría", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label23.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' Two-step check on SUBCATEGORIAPRODUCTO like TextBox10's, writing to TextBox8.Tag and Label23
    ''' and returning focus when the key is zero.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox8, Me.Label23, "CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "NUMSUBCATEGORIA", EmpCodigo))
        If TextBox8.Text.Trim <> "" Then
            TextBox8.Tag = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox8.Text, EmpCodigo)
            If TextBox8.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox8.Focus()
            Else
                Label23.Text = sentFuncion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox8.Text, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank amount becomes 0 and is passed to TextoSQL, so TxtMoneda1 is not left empty after
    ''' validation; a non-blank value is left alone.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TxtMoneda1.Text.Trim = "" Then
            TxtMoneda1.Text = 0
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Nuevo()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so TextBox11 follows the option: 0
    ''' while RadioButton1 is checked, 1 otherwise. CargarDatos is set to True before VerificarDatos
    ''' is called.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            TextBox11.Text = 0
        Else
            TextBox11.Text = 1
        End If
        CargarDatos = True
        VerificarDatos()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub

    Private Sub TextBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseClick

    End Sub

    ''' <summary>
    ''' Same targets as TextBox10: Up goes to TextBox9 and Down to TxtMoneda2.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda2.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Uses the shared character set. Enter goes to TxtMoneda2, and '*' searches TIPOLISTA, filling
    ''' Tag, the number and Label30 when the shared key is non-zero.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim v As Int16
        v = Asc(e.KeyChar)

        If InStr("abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/&#@" & "0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*", Chr(v)) = 0 Then
            v = 0
        Else
            If v = Keys.Enter Then
                TxtMoneda2.Focus()

            End If
            If v = Asc("*") Then
                Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precio", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox12.Tag = Campo_clave_tablas
                    TextBox12.Text = Campo_numero_tablas
                    Label30.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If v = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' Two-step check against TIPOLISTA like TextBox9's: the dependent-table check's message comes
    ''' first, then Validar_Tabla sets Tag and Label30. A zero key shows the message but leaves
    ''' focus free to move.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdEliminar, Me.TextBox12, Me.Label30, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo))
        If TextBox12.Text.Trim <> "" Then
            TextBox12.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox12.Text, EmpCodigo)
            If TextBox12.Tag = 0 Then
                Mensaje("Código no existe")
            Else
                Label30.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox12.Text, EmpCodigo)
            End If
        End If
    End Sub
End Class
End Namespace
