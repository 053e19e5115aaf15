' Handles keyboard navigation and code checks for a grid of entry rows, where each row is a color
' code box followed by three TxtMoneda amount boxes. Pressing Enter in a box moves focus to the
' next box in its row, and Enter in a row's last amount box jumps to the next row's code box, so
' the rows can be filled from the keyboard alone. When a code box loses focus, its Validated
' handler resolves the entry through sentFuncion.Descripcion_Tabla. It rewrites the box's Tag and
' Text, fills a paired label, and then either reports a missing code or advances focus. In
' TextBox22 and TextBox23, '*' opens the Buscar_Tabla picker, whose result is read back from the
' shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas fields. TextBox24's
' Validated handler picks one of two panels and loads the matching proposal.
Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three independent checks run on each typed character: Enter (ASCII 13) moves to TxtMoneda63,
    ''' the first amount box of this row; '*' (ASCII 42) opens a lookup; and a character with code 0
    ''' is discarded. Enter is not marked handled, so the TextBox still receives it after focus has
    ''' moved.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda63.Focus()
        End If
        If KeyAscii = 42 Then
            ' Buscar_Tabla gets the table, description column, key column and number column, with
            ' every remaining argument empty. The chosen row comes back through the shared
            ' Campo_*_tablas fields, not a return value, so they must be read right after this
            ' call.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" is taken to mean nothing was picked; the box and Label62 then keep
            ' whatever they showed before.
            If Campo_clave_tablas <> "0" Then
                ' Tag holds the key while Text shows the number; the Validated handler below
                ' resolves each of them separately.
                TextBox22.Tag = Campo_clave_tablas
                TextBox22.Text = Campo_numero_tablas
                Me.Label62.Text = Campo_descripcion_tablas
            End If
            ' The '*' is swallowed whether or not a row was picked, so the asterisk never reaches
            ' the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda64_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda64.TextChanged

    End Sub

    ''' <summary>
    ''' Enter walks the TextBox22 row: TxtMoneda63 to TxtMoneda64, then TxtMoneda64 to TxtMoneda65,
    ''' whose own handler sends Enter to TextBox23, the next row's code box.
    ''' </summary>
    Private Sub TxtMoneda63_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda63.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda64.Focus()
        End If
    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub

    Private Sub TxtMoneda64_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda64.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda65.Focus()
        End If
    End Sub

    Private Sub TxtMoneda66_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda66.TextChanged

    End Sub

    ''' <summary>
    ''' Same layout as TextBox22's handler, shifted one row down: Enter goes to TxtMoneda66, and a
    ''' '*' pick fills TextBox23 and Label63 from the shared lookup fields.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda66.Focus()
        End If
        If KeyAscii = 42 Then
            ' The arguments are identical to the TextBox22 lookup, so both rows pick from the same
            ' PRODUCTOS list.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Me.Label63.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda67_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda67.TextChanged

    End Sub

    ''' <summary>
    ''' Enter continues through the TextBox23 row, going from TxtMoneda66 to TxtMoneda67 here and
    ''' from TxtMoneda67 to TxtMoneda68 in the next handler.
    ''' </summary>
    Private Sub TxtMoneda66_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda66.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda67.Focus()
        End If
    End Sub

    Private Sub TxtMoneda57_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda57.TextChanged

    End Sub

    Private Sub TxtMoneda67_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda67.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda68.Focus()
        End If
    End Sub

    Private Sub TxtMoneda58_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda58.TextChanged

    End Sub

    ''' <summary>
    ''' Part of the TextBox20 row. A found code in TextBox20 lands on TxtMoneda57, Enter moves on to
    ''' TxtMoneda58 and then TxtMoneda59, and TxtMoneda59's handler jumps to TextBox21.
    ''' </summary>
    Private Sub TxtMoneda57_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda57.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda58.Focus()
        End If
    End Sub

    Private Sub TxtMoneda58_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda58.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda59.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs once TextBox5 has lost focus and passed validation. The lookups run only while
    ''' cmdGrabar is enabled and the box holds non-blank text; in every other case, focus goes
    ''' straight back to TextBox5.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox5.Text.Trim <> "" Then
            ' Tag, which may hold a key set by an earlier pick, is resolved against
            ' PRODUCTOS.CODPRODUCTO and replaced by what Descripcion_Tabla returns. EmpCodigo is
            ' passed as the last argument of all three calls.
            Me.TextBox5.Tag = Me.sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox5.Tag, EmpCodigo)
            ' Text is overwritten with the NUMCOLOR value that Descripcion_Tabla returns for the
            ' typed number, so the box ends up showing the lookup result, not the raw input.
            Me.TextBox5.Text = Me.sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox5.Text, EmpCodigo)
            ' This call must come after the previous line, because it reads the already-replaced
            ' Text; Label33 gets the DESCOLOR that matches that value.
            Me.Label33.Text = Me.sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox5.Text, EmpCodigo)
            ' "0" in Text after the lookup is treated as not found. For example, if
            ' Descripcion_Tabla returns "0" for a typed 999, the box shows "0", the message
            ' appears, Label33 is blanked and TextBox5 is focused again.
            If Me.TextBox5.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label33.Text = ""
                Me.TextBox5.Focus()
            Else
                Me.TextBox25.Focus()
            End If
        Else
            ' The failed-lookup branch and this Else both return focus to TextBox5, so only a
            ' found code moves the cursor forward, here to TextBox25.
            Me.TextBox5.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox5's, applied to TextBox9 with Label27; a found code moves focus to
    ''' TextBox26. TxtMoneda26's Enter handler is what leads into this box.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox9.Text.Trim <> "" Then
            Me.TextBox9.Tag = Me.sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox9.Tag, EmpCodigo)
            Me.TextBox9.Text = Me.sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox9.Text, EmpCodigo)
            Me.Label27.Text = Me.sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox9.Text, EmpCodigo)
            If Me.TextBox9.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label27.Text = ""
                Me.TextBox9.Focus()
            Else
                Me.TextBox26.Focus()
            End If
        Else
            Me.TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox10 and Label51; a found code moves on to TextBox27. TxtMoneda29
    ''' leads into this box.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox10.Text.Trim <> "" Then
            Me.TextBox10.Tag = Me.sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox10.Tag, EmpCodigo)
            Me.TextBox10.Text = Me.sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox10.Text, EmpCodigo)
            Me.Label51.Text = Me.sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox10.Text, EmpCodigo)
            If Me.TextBox10.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label51.Text = ""
                Me.TextBox10.Focus()
            Else
                Me.TextBox27.Focus()
            End If
        Else
            Me.TextBox10.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox12 and Label52; a found code moves on to TextBox28. TxtMoneda32
    ''' leads in, so TextBox11 is not part of this chain.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox12.Text.Trim <> "" Then
            ' sentFuncion and Me.sentFuncion refer to the same member, so dropping the qualifier
            ' from here on changes nothing.
            Me.TextBox12.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox12.Tag, EmpCodigo)
            Me.TextBox12.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox12.Text, EmpCodigo)
            Me.Label52.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox12.Text, EmpCodigo)
            If Me.TextBox12.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label52.Text = ""
                Me.TextBox12.Focus()
            Else
                Me.TextBox28.Focus()
            End If
        Else
            Me.TextBox12.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox13 and Label53. Unlike the rows above, a found code moves to an
    ''' amount box, TxtMoneda36, not to a TextBox.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox13.Text.Trim <> "" Then
            Me.TextBox13.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox13.Tag, EmpCodigo)
            Me.TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox13.Text, EmpCodigo)
            Me.Label53.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox13.Text, EmpCodigo)
            If Me.TextBox13.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label53.Text = ""
                Me.TextBox13.Focus()
            Else
                Me.TxtMoneda36.Focus()
            End If
        Else
            Me.TextBox13.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox14 and Label54; a found code moves to TextBox30, so TextBox29 is
    ''' skipped in the forward chain.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox14.Text.Trim <> "" Then
            Me.TextBox14.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox14.Tag, EmpCodigo)
            Me.TextBox14.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox14.Text, EmpCodigo)
            Me.Label54.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox14.Text, EmpCodigo)
            If Me.TextBox14.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label54.Text = ""
                Me.TextBox14.Focus()
            Else
                Me.TextBox30.Focus()
            End If
        Else
            Me.TextBox14.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox15 and Label55; a found code moves to TextBox31. TxtMoneda41 leads
    ''' into this box.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox15.Text.Trim <> "" Then
            Me.TextBox15.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox15.Tag, EmpCodigo)
            Me.TextBox15.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox15.Text, EmpCodigo)
            Me.Label55.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox15.Text, EmpCodigo)
            If Me.TextBox15.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label55.Text = ""
                Me.TextBox15.Focus()
            Else
                Me.TextBox31.Focus()
            End If
        Else
            Me.TextBox15.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox16 and Label56; a found code moves to TextBox32. TxtMoneda44 leads
    ''' into this box.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox16.Text.Trim <> "" Then
            Me.TextBox16.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox16.Tag, EmpCodigo)
            Me.TextBox16.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox16.Text, EmpCodigo)
            Me.Label56.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox16.Text, EmpCodigo)
            If Me.TextBox16.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label56.Text = ""
                Me.TextBox16.Focus()
            Else
                Me.TextBox32.Focus()
            End If
        Else
            Me.TextBox16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox17 and Label57. From this row on, a found code always moves to the
    ''' row's first amount box, here TxtMoneda48.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox17.Text.Trim <> "" Then
            Me.TextBox17.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox17.Tag, EmpCodigo)
            Me.TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox17.Text, EmpCodigo)
            Me.Label57.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox17.Text, EmpCodigo)
            If Me.TextBox17.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label57.Text = ""
                Me.TextBox17.Focus()
            Else
                Me.TxtMoneda48.Focus()
            End If
        Else
            Me.TextBox17.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox18 and Label58; a found code moves to TxtMoneda51. TxtMoneda53's
    ''' Enter then leads to TextBox19.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox18.Text.Trim <> "" Then
            Me.TextBox18.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox18.Tag, EmpCodigo)
            Me.TextBox18.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox18.Text, EmpCodigo)
            Me.Label58.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox18.Text, EmpCodigo)
            If Me.TextBox18.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label58.Text = ""
                Me.TextBox18.Focus()
            Else
                Me.TxtMoneda51.Focus()
            End If
        Else
            Me.TextBox18.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox19 and Label59; a found code moves to TxtMoneda54, and TxtMoneda56
    ''' later hands Enter to TextBox20.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox19.Text.Trim <> "" Then
            Me.TextBox19.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox19.Tag, EmpCodigo)
            Me.TextBox19.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox19.Text, EmpCodigo)
            Me.Label59.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox19.Text, EmpCodigo)
            If Me.TextBox19.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label59.Text = ""
                Me.TextBox19.Focus()
            Else
                Me.TxtMoneda54.Focus()
            End If
        Else
            Me.TextBox19.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox20 and Label60; a found code moves to TxtMoneda57, the start of the
    ''' 57-58-59 chain handled above.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox20.Text.Trim <> "" Then
            Me.TextBox20.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox20.Tag, EmpCodigo)
            Me.TextBox20.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox20.Text, EmpCodigo)
            Me.Label60.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox20.Text, EmpCodigo)
            If Me.TextBox20.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label60.Text = ""
                Me.TextBox20.Focus()
            Else
                Me.TxtMoneda57.Focus()
            End If
        Else
            Me.TextBox20.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox21 and Label61; a found code moves to TxtMoneda60. TxtMoneda62's
    ''' Enter later leads to TextBox22.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox21.Text.Trim <> "" Then
            Me.TextBox21.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox21.Tag, EmpCodigo)
            Me.TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox21.Text, EmpCodigo)
            Me.Label61.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox21.Text, EmpCodigo)
            If Me.TextBox21.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label61.Text = ""
                Me.TextBox21.Focus()
            Else
                Me.TxtMoneda60.Focus()
            End If
        Else
            Me.TextBox21.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence for TextBox22 and Label62. A found code moves to TxtMoneda63, the same box
    ''' that Enter reaches in TextBox22_KeyPress, so both ways out of the box end in the same place.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox22.Text.Trim <> "" Then
            Me.TextBox22.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox22.Tag, EmpCodigo)
            Me.TextBox22.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox22.Text, EmpCodigo)
            Me.Label62.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox22.Text, EmpCodigo)
            If Me.TextBox22.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label62.Text = ""
                Me.TextBox22.Focus()
            Else
                Me.TxtMoneda63.Focus()
            End If
        Else
            Me.TextBox22.Focus()
        End If
    End Sub

    Private Sub TxtMoneda26_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda26.TextChanged

    End Sub

    ''' <summary>
    ''' Same sequence for TextBox23 and Label63; a found code moves to TxtMoneda66, the same target
    ''' as Enter in TextBox23_KeyPress.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Dim strMensaje As String

        If Me.cmdGrabar.Enabled = True And Me.TextBox23.Text.Trim <> "" Then
            Me.TextBox23.Tag = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Me.TextBox23.Tag, EmpCodigo)
            Me.TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", Me.TextBox23.Text, EmpCodigo)
            Me.Label63.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox23.Text, EmpCodigo)
            If Me.TextBox23.Text = "0" Then
                strMensaje = "Codigo No Existe!!!"
                Call Mensaje(strMensaje, Nothing)
                Me.Label63.Text = ""
                Me.TextBox23.Focus()
            Else
                Me.TxtMoneda66.Focus()
            End If
        Else
            Me.TextBox23.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each handler from here down maps a row's last amount box to the next row's code box. The
    ''' amount numbers step by three: TxtMoneda26 to TextBox9, TxtMoneda29 to TextBox10, then
    ''' TxtMoneda32 to TextBox12.
    ''' </summary>
    Private Sub TxtMoneda26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If
    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If
    End Sub

    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox12.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda35 leads to TextBox13. That row's validation then moves on to TxtMoneda36, and
    ''' Enter in TxtMoneda38, three numbers later, leads to TextBox14.
    ''' </summary>
    Private Sub TxtMoneda35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda35.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox13.Focus()
        End If
    End Sub

    Private Sub TxtMoneda38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda38.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox14.Focus()
        End If
    End Sub

    Private Sub TxtMoneda41_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda41.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox15.Focus()
        End If
    End Sub

    Private Sub TxtMoneda44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda44.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda47 leads to TextBox17, whose found-code branch continues at TxtMoneda48, keeping
    ''' the step of three.
    ''' </summary>
    Private Sub TxtMoneda47_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda47.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox17.Focus()
        End If
    End Sub

    Private Sub TxtMoneda50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda50.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox18.Focus()
        End If
    End Sub

    Private Sub TxtMoneda53_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda53.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox19.Focus()
        End If
    End Sub

    Private Sub TxtMoneda56_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda56.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox20.Focus()
        End If
    End Sub

    Private Sub TxtMoneda59_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda59.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox21.Focus()
        End If
    End Sub

    Private Sub TxtMoneda62_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda62.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox22.Focus()
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda65 closes the TextBox22 row and sends Enter to TextBox23, the last code box in the
    ''' chain.
    ''' </summary>
    Private Sub TxtMoneda65_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda65.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TextBox23.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Picks the panel from a numeric code. IsNumeric guards the comparison, so blank or
    ''' non-numeric text leaves both panels and their data untouched.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If IsNumeric(Me.TextBox24.Text) Then
            ' The comparison converts the text to a number, so "1" takes the first branch. Any
            ' other numeric value, such as "2" or "0", falls through to the Shop branch.
            If Me.TextBox24.Text = 1 Then
                Me.Panel4.Visible = True 'PRODUCCION INTERNA EN LINEA
                CargarPropuestaProduccion()
            Else
                ' Neither branch sets Visible to False. BringToFront puts Panel5 above overlapping
                ' controls, including Panel4 if it was shown earlier.
                Me.Panel5.Visible = True 'PRODUCCION INTERNA EN SHOP
                Me.Panel5.BringToFront()
                CargarPropuestaProduccionShop()
            End If

        End If
    End Sub

End Class
End Namespace
