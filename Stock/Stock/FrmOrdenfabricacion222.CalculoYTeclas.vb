' Implements the keyboard and validation behaviour of a fabrication-order entry form, as one part
' of a partial form class. Enter (code 13) moves focus along fixed chains of fields. '*' (code 42)
' opens a lookup through Buscar_Tabla. The lookup reports its pick through the shared fields
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, which each handler copies
' into the box's Tag, Text and, for most boxes, a matching label. Validated handlers require a
' garment quantity, reject an order number that already exists, and resolve a size-curve number
' into its code and description. Two button handlers switch which panel is visible.
Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Enter branch takes no action, so the only effect is to swallow a NUL character (code 0).
    ''' Setting Handled keeps it from reaching the box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Select Case Asc(e.KeyChar)
            Case Is = 13

        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    
    Private Sub CalcularActualUtilizado()

        Dim Cantidad_Solic_1 As Decimal = 0
        Dim Cantidad_Solic_2 As Decimal = 0

        Dim Total As Decimal = Cantidad_Solic_1 - Cantidad_Solic_2

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda5_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub TxtMoneda19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CalcularActualUtilizado()
        Dim Cantidad_Solic_1 As Decimal
        Dim Cantidad_Solic_2 As Decimal

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CalcularActualUtilizado()

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

    End Sub

    Private Sub TxtMoneda5_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Lets the user pick a size from the TALLE table by typing '*'. The lookup fills the shared
    ''' Campo_*_tablas fields, and this handler reads them right after the call returns. No label is
    ''' updated here, unlike the curve and product boxes.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Select Case Asc(e.KeyChar)
            Case Is = 13

        End Select
        ' This check runs after the Select Case, so an Enter key never reaches it. Only the
        ' asterisk itself opens the lookup.
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" is treated as no selection. In that case Tag and Text keep whatever
            ' they held before the lookup.
            If Campo_clave_tablas <> "0" Then
                ' Tag keeps the internal key and Text shows the visible number. Later code that
                ' needs the key reads Tag, not Text, so the two must be set together.
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
            End If
            ' Marking the key handled keeps the '*' out of the box's text, whether or not a row
            ' was chosen.
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Text that is empty or only whitespace counts as missing, because of Trim. The user is warned
    ''' and focus goes back to the quantity box. Any non-blank text, numeric or not, is accepted
    ''' here.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated

        ' The control is cast to TextBox so its Text can be read the same way as a plain text box.
        If CType(TxtMoneda1, TextBox).Text.Trim = "" Then
            MsgBox("Debe ingresar la cantidad de Prendas solicitada", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            TxtMoneda1.Focus()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Checks for a duplicate order number by asking Descripcion_Tabla for NUMORDENFABRICACION in
    ''' ORDENFABRICACION where that column equals the typed text, for the company in EmpCodigo. Any
    ''' answer other than "0" is read as an order that already exists.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' The check runs only while the save button is enabled. When saving is not possible, a
        ' number matching a stored order raises no warning.
        If cmdGrabar.Enabled = True Then
            If sentFuncion.Descripcion_Tabla("NUMORDENFABRICACION", "ORDENFABRICACION", "NUMORDENFABRICACION", TextBox1.Text, EmpCodigo) <> "0" Then
                MsgBox("Ya esta cargada esta Orden de Fabricacion", MsgBoxStyle.Exclamation)
                ' Focus goes back to the order-number box so the user can correct it. The warning
                ' does not clear the text.
                TextBox1.Focus()
            Else

            End If
        End If

    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case Is = 13

        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub

    Private Sub TxtMoneda5_TextChanged_2(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case Asc(e.KeyChar)
            Case Is = 13

        End Select
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown


    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged


    End Sub


    ''' <summary>
    ''' Arrow keys give vertical navigation around the size-curve box: Up returns to TxtMoneda5 and
    ''' Down moves on to TextBox4. KeyDown is used because arrow keys produce no KeyPress character.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                TxtMoneda5.Focus()
            Case Keys.Down

                TextBox4.Focus()

        End Select
    End Sub


    ''' <summary>
    ''' Enter goes to TextBox4, the same field the Down arrow reaches, so both ways forward agree.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13

                TextBox4.Focus()

        End Select

        ' Looks up a size curve in CURVA_TALLE. The selected key goes into Tag, the curve number
        ' into Text and the description into Label19, so all three stay consistent until
        ' TextBox11_Validated re-resolves them.
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("CURVA_TALLE", "DESCRIPCION", "CODCURVATALLE", "NUMCURVATALLE", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows Panel1 and hides Panel3, Panel4 and Panel5. Panel2 is not touched, so its visibility
    ''' stays as it was.
    ''' </summary>
    Private Sub cmdVistaPrevia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVistaPrevia.Click
        Panel1.Visible = True

        Panel3.Visible = False
        Panel4.Visible = False

        Panel5.Visible = False
    End Sub

    ''' <summary>
    ''' Runs whenever focus leaves the curve box, including after a '*' lookup. The code and
    ''' description are therefore resolved again from the visible number, not trusted from the
    ''' lookup.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

        ' The first lookup maps the typed curve number (NUMCURVATALLE) to its internal code
        ' (CODCURVATALLE) for this company. The result is stored in Tag.
        TextBox11.Tag = sentFuncion.Validar_Tabla("CODCURVATALLE", "CURVA_TALLE", "NUMCURVATALLE", TextBox11.Text, EmpCodigo)
        ' The second lookup reads the description by CODCURVATALLE using the Tag written on the
        ' previous line, so the two calls must stay in this order. Whatever the first call returns
        ' for an unknown number becomes the key for this one.
        Label19.Text = sentFuncion.Validar_Tabla("DESCRIPCION", "CURVA_TALLE", "CODCURVATALLE", TextBox11.Tag, EmpCodigo)

        ' Brings Panel1 to the front and hides Panel4 before the message and curve load, so the
        ' curve area is what the user sees.
        Panel1.BringToFront()
        Panel4.Visible = False
        Panel1.Visible = True
        ' Hands the save button, the curve box, its label and the table and column names to
        ' validacion_codigo_tabla_dependiente. Its result goes to Mensaje with no second argument.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label19, "CODCURVATALLE", "CURVA_TALLE", "DESCRIPCION", "NUMCURVATALLE", EmpCodigo), Nothing)
        ' Called last, after Tag and Label19 have been refreshed, so it sees the resolved curve.
        CargarCurvaTalle()
    End Sub

    ''' <summary>
    ''' Starts the Enter chain for the quantity fields. Its order is TxtMoneda3, 7, 8, 9, 10, 11,
    ''' 13, 14, 16, 20, 17, 19, 22, 21, 23 and then Volcar1. It does not follow the numeric order of
    ''' the names, so change the chain only by editing the target in each handler.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda7.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Enter moves from TxtMoneda7 to TxtMoneda8, continuing the chain begun in TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress


        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda8.Focus()
        End Select


    End Sub

    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress


        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda9.Focus()
        End Select


    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress


        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda10.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda11.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The chain skips TxtMoneda12: Enter here goes straight to TxtMoneda13.
    ''' </summary>
    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda13.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda14.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The chain skips TxtMoneda15: TxtMoneda14 leads directly to TxtMoneda16.
    ''' </summary>
    Private Sub TxtMoneda14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda14.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda16.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The chain jumps ahead here, from TxtMoneda16 to TxtMoneda20. It then comes back to
    ''' TxtMoneda17 in the next handler.
    ''' </summary>
    Private Sub TxtMoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda20.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Steps back from TxtMoneda20 to TxtMoneda17. This undoes the jump made in
    ''' TxtMoneda16_KeyPress.
    ''' </summary>
    Private Sub TxtMoneda20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda20.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda17.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda18 is not in the chain: Enter goes from TxtMoneda17 to TxtMoneda19.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda19.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The order reverses here: TxtMoneda19 goes to TxtMoneda22, and TxtMoneda22 then goes back to
    ''' TxtMoneda21.
    ''' </summary>
    Private Sub TxtMoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda22.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda22.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda21.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda21 leads to TxtMoneda23, the last quantity field before Volcar1.
    ''' </summary>
    Private Sub TxtMoneda21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda21.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda23.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Switches from Panel1 to Panel3 and hides Panel4. BringToFront makes sure Panel3 is drawn
    ''' over any panel that overlaps it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel1.Visible = False
        Panel3.Visible = True
        Panel4.Visible = False
        Panel3.BringToFront()
        ' Focus starts on TextBox5, the first product box, so data entry on Panel3 begins at its
        ' first row.
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Ends the quantity chain. Enter from TxtMoneda23 moves to Volcar1 instead of another field.
    ''' </summary>
    Private Sub TxtMoneda23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda23.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                Volcar1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' First product row. Enter moves to TextBox25, and '*' opens a PRODUCTOS lookup whose
    ''' description goes into Label33. Each later product box repeats this pattern with its own next
    ''' field and label.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox25.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            ' Passes PRODUCTOS with DESPRODUCTO, CODPRODUCTO and NUMCOLOR as the column arguments.
            ' As with the other lookups, the remaining arguments are empty strings.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' As in the size lookup, a key of "0" leaves the box, its Tag and Label33 unchanged.
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Quantity pair after a product row: Enter goes from TxtMoneda24 to TxtMoneda25, then on to
    ''' TxtMoneda26.
    ''' </summary>
    Private Sub TxtMoneda24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda24.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda25.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda26.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Second product row. Enter goes to TextBox26, and the chosen product's description goes into
    ''' Label50.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox26.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label50.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves TxtMoneda28 on to TxtMoneda29. This handler appears before the one for TxtMoneda27,
    ''' but the Enter order is 27, 28, 29.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda29.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda28.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Third product row. Enter goes to TextBox27, and the lookup description goes into Label51.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox27.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label51.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda30 to TxtMoneda31, then to TxtMoneda32.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda31.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda32.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Fourth product row. Enter goes to TextBox28, and the lookup description goes into Label52.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox28.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label52.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda33 to TxtMoneda34, then to TxtMoneda35.
    ''' </summary>
    Private Sub TxtMoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda34.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda35.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Fifth product row. Enter goes to TextBox29, and the lookup description goes into Label53.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox29.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label53.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda36 to TxtMoneda37, then to TxtMoneda38.
    ''' </summary>
    Private Sub TxtMoneda36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda36.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda37.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda37.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda38.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Sixth product row. Enter goes to TextBox30, and the lookup description goes into Label54.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox30.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label54.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda39 to TxtMoneda40, then to TxtMoneda41.
    ''' </summary>
    Private Sub TxtMoneda39_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda39.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda40.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda40.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda41.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Seventh product row. Enter goes to TextBox31, and the lookup description goes into Label55.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox31.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label55.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda42 to TxtMoneda43, then to TxtMoneda44.
    ''' </summary>
    Private Sub TxtMoneda42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda42.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda43.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda43_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda43.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda44.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Eighth product row. Enter goes to TextBox32, and the lookup description goes into Label56.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TextBox32.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label56.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda45 to TxtMoneda46, then to TxtMoneda47.
    ''' </summary>
    Private Sub TxtMoneda45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda45.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda46.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda46_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda46.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda47.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' From this row on, Enter goes straight to a quantity field instead of a TextBox2x/3x field.
    ''' Here it lands on TxtMoneda48, and the description goes into Label57.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda48.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label57.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda48 to TxtMoneda49, then to TxtMoneda50.
    ''' </summary>
    Private Sub TxtMoneda48_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda48.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda49.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda49_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda49.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda50.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Enter from TextBox19 goes to TxtMoneda54, and its description goes into Label59. This
    ''' handler appears before the one for TextBox18, whose quantities start at TxtMoneda51.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda54.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label59.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from TextBox18 goes to TxtMoneda51, and the chosen product's description goes into
    ''' Label58.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda51.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label58.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda51 to TxtMoneda52, then to TxtMoneda53, continuing the row started
    ''' in TextBox18.
    ''' </summary>
    Private Sub TxtMoneda51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda51.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda52.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda52_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda52.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda53.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Enter goes from TxtMoneda54 to TxtMoneda55, then to TxtMoneda56, continuing the row started
    ''' in TextBox19.
    ''' </summary>
    Private Sub TxtMoneda54_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda54.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda55.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda55_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda55.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda56.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Enter from TextBox20 goes to TxtMoneda57, and the lookup description goes into Label60.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda57.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label60.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from TextBox21 goes to TxtMoneda60, and the lookup description goes into Label61.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda60.Focus()
        End Select

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = Campo_numero_tablas
                Label61.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Continues the TextBox21 row: Enter goes from TxtMoneda60 to TxtMoneda61, then to
    ''' TxtMoneda62.
    ''' </summary>
    Private Sub TxtMoneda60_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda60.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda61.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda61_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda61.KeyPress

        Select Case Asc(e.KeyChar)
            Case Is = 13
                TxtMoneda62.Focus()
        End Select

    End Sub

End Class

End Namespace
