' Drives keyboard entry on a merchandise-receipt form for purchases delivered with remission.
' Arrow keys move focus between fields, KeyPress handlers filter characters, Enter advances to the
' next field and '*' opens a lookup. The lookups (Buscar_Tabla_Ultimo, buscar_tabla) report the
' chosen row through the shared fields Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas, which each handler reads right after the call, keeping the key in the
' box's Tag and the visible number in its Text. Validating the comprobante type loads its
' description and Timbrado. Validating the purchase number rejects unknown, invoiced or fully
' received purchases before loading a pending one and locking the header fields.
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports BD.Datos
Imports Reportes
Imports EsquemasFacturacionElectronica

Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up returns to the purchase number box and Down moves on to TextBox6; no other key is
    ''' intercepted, so the rest reach the box as usual.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                TextBox4.Focus()

            Case Keys.Down

                TextBox6.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Down keeps focus on TextBox6 itself, so only Up leaves this box.
    ''' </summary>
    Private Sub TextBox6_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.Up

                TextBox4.Focus()

            Case Keys.Down

                TextBox6.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Only Down acts, jumping to TextBox2; Up is matched but does nothing.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

            Case Keys.Down
                TextBox2.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Steps between TextBox6 above and TextBox30 below.
    ''' </summary>
    Private Sub TextBox29_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.Up

                TextBox6.Focus()

            Case Keys.Down

                TextBox30.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Middle link of the TextBox29, TextBox30, TextBox31 chain.
    ''' </summary>
    Private Sub TextBox30_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.Up

                TextBox29.Focus()

            Case Keys.Down

                TextBox31.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Down leaves the chain for TextBox3, the comprobante type box.
    ''' </summary>
    Private Sub TextBox31_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.Up

                TextBox30.Focus()

            Case Keys.Down

                TextBox3.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Both arrows go to TxtMoneda13, and Handled = True stops the arrow from also being processed
    ''' by TextBox9 itself.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode

            Case Keys.Down

                TxtMoneda13.Focus()
                e.Handled = True

            Case Keys.Up

                TxtMoneda13.Focus()
                e.Handled = True

        End Select

    End Sub

    Private Sub TxtMoneda4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

    End Sub

    ''' <summary>
    ''' Mirror of TextBox9's handler, so the arrows bounce focus between these two fields.
    ''' </summary>
    Private Sub TxtMoneda13_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.Down

                TextBox9.Focus()
                e.Handled = True

            Case Keys.Up

                TextBox9.Focus()
                e.Handled = True

        End Select

    End Sub

    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDetalle.KeyDown

    End Sub

    ''' <summary>
    ''' Keys are filtered through StringCadena first; any character not in it becomes 0 and is
    ''' swallowed at the end. Because the '*' test comes after the filter, the lookup only opens
    ''' when '*' is part of StringCadena.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim Key As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Key)) = 0 Then

            Key = 0

        Else

            If Key = 13 Then TextBox4.Focus()

        End If

        If Key = 42 Then

            ' On return, a Campo_clave_tablas of 0 means nothing was picked, so the box keeps its
            ' previous Tag and Text.
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas

            End If

            ' Key is zeroed so the '*' itself is not typed into the box.
            Key = 0

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' No character filter here; Enter and '*' are the only keys acted on.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then

            ' Enter moves to the branch box and runs TextBox17_Validated directly, with Nothing
            ' for sender and args, so the branch is processed as soon as focus arrives rather than
            ' when the box is left.
            TextBox17.Focus()

            TextBox17_Validated(Nothing, Nothing)

        End If

        If Key = 42 Then

            Dim dbs08 As New DataSet

            ' The search is limited to purchases whose ESTADO is 0 or null, dated 2018 or later
            ' and flagged COMPRASREMISION = 1, with the filter ending in an open C.CODEMPRESA
            ' comparison; the remaining argument pairs add comprobante type, supplier surname, RUC
            ' and cédula as extra columns with their headers.
            Call Buscar_Tabla_Ultimo("COMPRAS C " &
                                     "INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                                     "INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR",
                                     "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103)",
                                     "C.CODCOMPRA",
                                     "C.NUMCOMPRA",
                                     "Buscar Compra",
                                     "ISNULL(C.ESTADO,0) = 0 AND YEAR(FECHACOMPRA)>=2018 AND ISNULL(C.COMPRASREMISION,0) = 1 AND C.CODEMPRESA = ",
                                     "",
                                     "",
                                     "TC.NUMTIPOCOMPRO",
                                     "Tipo Comprobante",
                                     "RTRIM(P.APELLIDO)",
                                     "Proveedor",
                                     "ISNULL(P.RUC,'')",
                                     "RUC",
                                     "ISNULL(P.NUMCEDULA,'')",
                                     "Cédula")

            ' Here the key is compared with the string "0", unlike the numeric 0 test in the other
            ' lookups. The chosen CODCOMPRA goes into Tag, and number and date are read back from
            ' COMPRAS by that key; style 103 gives dd/mm/yyyy, the same shape TextBox5 builds by
            ' hand.
            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMCOMPRA)", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)
                TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10), FECHACOMPRA, 103)", "COMPRAS", "CODCOMPRA", TextBox4.Tag, EmpCodigo)

            End If
            Key = 0
        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Builds a dd/mm/yyyy date: when a digit is typed while the text has 2 or 5 characters, a '/'
    ''' is appended before the digit lands, so typing 1, 2, 0, 3 gives "12/03". Other characters
    ''' pass through unfiltered, and Enter sends focus back to TextBox4.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim Key As Short = Asc(e.KeyChar)

        If Key >= 48 And Key <= 57 Then

            If (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")

        End If

        If Key = 13 Then TextBox4.Focus()

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Filters through StringCadena; Enter continues to TextBox29.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Key)) = 0 Then

            Key = 0

        Else

            If Key = 13 Then TextBox29.Focus()

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter on an empty TextBox9 asks whether to save, with No as the default button; Yes only
    ''' focuses cmdGrabar, so saving still needs the button itself. No, or Enter on a non-empty box,
    ''' goes to TxtMoneda13.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then

            If TextBox9.Text = "" Then

                Dim resp = MessageBox.Show("Desea grabar la Entrega con Remisión?", "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                If resp = DialogResult.Yes Then

                    cmdGrabar.Focus()

                Else

                    TxtMoneda13.Focus()

                End If

            Else

                TxtMoneda13.Focus()

            End If

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' '*' picks a LINEA row with buscar_tabla, then rebinds the box to a DataSet fetched for the
    ''' chosen key. Existing bindings are cleared first because WinForms raises an error when a
    ''' second binding targets the same Text property.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox15.Focus()
        If Key = 42 Then

            Dim Dbla As New DataSet
            Call buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox14.DataBindings.Clear()

            Dbla.Dispose()
            Dbla.Clear()
            Dbla = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)

            ' The bound column is Table.NUMCODIGO, so DsRecorrerTabla must return a table named
            ' Table with that column; the Text is trimmed after the binding fills it.
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", Dbla, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim

            TextBox14.Tag = Campo_clave_tablas

            ' Handled keeps the '*' out of the box.
            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same LINEA lookup as TextBox14, with Enter moving on to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox16.Focus()
        If Key = 42 Then

            Dim Dbla As New DataSet
            Call buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox15.DataBindings.Clear()

            Dbla.Dispose()
            Dbla.Clear()
            Dbla = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)

            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", Dbla, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim

            TextBox15.Tag = Campo_clave_tablas

            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Uses its own allowlist instead of StringCadena: letters including ñ and accented vowels,
    ''' digits, / &amp; # @, backspace, Enter, space and '*', which is listed explicitly so the
    ''' branch lookup can always open.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim Key As Short = Asc(e.KeyChar)

        Dim Cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " " & "*"

        If InStr(Cadena, Chr(Key)) = 0 Then

            Key = 0

        Else

            If Key = 13 Then TextBox6.Focus()

            If Key = 42 Then

                ' A picked SUCURSAL fills Tag with its key, Text with its number and Label31 with
                ' its description, all taken from the shared lookup fields.
                Call Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> 0 Then

                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas

                End If

                Key = 0

            End If

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' RUBRO lookup following the TextBox14 pattern; Enter goes to TextBox19.
    ''' </summary>
    Private Sub TextBox18_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox19.Focus()
        If Key = 42 Then

            Dim Dbla As New DataSet
            Call buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox18.DataBindings.Clear()

            Dbla.Dispose()
            Dbla.Clear()
            Dbla = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)

            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", Dbla, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim

            TextBox18.Tag = Campo_clave_tablas

            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same RUBRO lookup as TextBox18; Enter goes to TextBox18.
    ''' </summary>
    Private Sub TextBox16_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox18.Focus()
        If Key = 42 Then

            Dim Dbla As New DataSet
            Call buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox16.DataBindings.Clear()

            Dbla.Dispose()
            Dbla.Clear()
            Dbla = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)

            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", Dbla, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim

            TextBox16.Tag = Campo_clave_tablas

            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' As in TextBox3 the filter runs first, so '*' reaches the TIPOCOMPROBANTE lookup only if
    ''' StringCadena contains it. Val converts the shared key before the fetch, and unlike the LINEA
    ''' and RUBRO boxes the Tag is left unchanged.
    ''' </summary>
    Private Sub TextBox19_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Key)) = 0 Then

            Key = 0

        Else

            If Key = 13 Then TextBox20.Focus()

        End If

        If Key = 42 Then

            Dim dta17 As New DataSet
            Call buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")

            TextBox19.DataBindings.Clear()
            dta17.Dispose()
            dta17.Clear()

            dta17 = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dta17, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim

            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same as TextBox19, moving on to TextBox22 on Enter.
    ''' </summary>
    Private Sub TextBox21_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Key)) = 0 Then

            Key = 0

        Else

            If Key = 13 Then TextBox22.Focus()

        End If

        If Key = 42 Then

            Dim dta17 As New DataSet

            Call buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")

            TextBox21.DataBindings.Clear()
            dta17.Dispose()
            dta17.Clear()

            dta17 = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dta17, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim

            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Looks up VENTAS by NUMVENTA and binds the chosen sale number, while Tag keeps the raw key.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TextBox21.Focus()
        If Key = 42 Then

            Dim Dbla As New DataSet
            Call buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox20.DataBindings.Clear()

            Dbla.Dispose()
            Dbla.Clear()
            Dbla = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)

            TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Dbla, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim

            TextBox20.Tag = Campo_clave_tablas

            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same sale lookup as TextBox20; Enter ends at Button2.
    ''' </summary>
    Private Sub TextBox22_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then Button2.Focus()
        If Key = 42 Then

            Dim Dbla As New DataSet
            Call buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox22.DataBindings.Clear()

            Dbla.Dispose()
            Dbla.Clear()
            Dbla = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)

            TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", Dbla, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim

            TextBox22.Tag = Campo_clave_tablas

            e.Handled = True

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter branches on the checkbox: checked goes straight to cmdGrabar, unchecked continues to
    ''' TextBox9.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then

            If CheckBox1.Checked = False Then

                TextBox9.Focus()

            Else

                cmdGrabar.Focus()

            End If

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter recalculates through Calculos before moving on, so derived totals reflect the amount
    ''' just confirmed; focus then goes to txtFocus after its text is set to "linea". The Enter key
    ''' itself is not suppressed here.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then

            Dim intPreciototal As String = TxtMoneda2.Text

            Calculos()

            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same as TxtMoneda2, but Key is zeroed so the Enter keystroke is also swallowed.
    ''' </summary>
    Private Sub TxtMoneda13_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then
            Calculos()

            txtFocus.Text = "linea"
            txtFocus.Focus()

            Key = 0
        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Accepts only digits, backspace, Enter and space.
    ''' </summary>
    Private Sub TextBox29_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        Dim Cadena = "0123456789" & vbBack & vbCr & " "

        If InStr(Cadena, Chr(Key)) = 0 Then

            Key = 0

        Else

            If Key = 13 Then TextBox30.Focus()

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Appends '/' at lengths 2 and 5 for any key other than backspace, Enter included, so at those
    ''' lengths the slash is added whatever is typed.
    ''' </summary>
    Private Sub TextBox30_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key <> 8 Then

            If (TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5) Then TextBox30.AppendText("/")

        End If

        If Key = 13 Then TextBox31.Focus()

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same slash logic as TextBox30; Enter then moves to TextBox9.
    ''' </summary>
    Private Sub TextBox31_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key <> 8 Then

            If (TextBox31.Text.Length = 2 Or TextBox31.Text.Length = 5) Then TextBox31.AppendText("/")

        End If

        If Key = 13 Then TextBox9.Focus()

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same filter-then-lookup pattern as TextBox3 over TIPOCOMPROBANTE, with Enter leading to
    ''' TextBox29.
    ''' </summary>
    Private Sub TextBox35_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Key)) = 0 Then

            Key = 0

        Else

            If Key = 13 Then TextBox29.Focus()

        End If

        If Key = 42 Then

            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                TextBox35.Tag = Campo_clave_tablas
                TextBox35.Text = Campo_numero_tablas

            End If

            Key = 0

        End If

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter jumps to TxtMoneda13 without recalculating.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TxtMoneda13.Focus()

        If Key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter hands focus to txtFocus with the "linea" text, without calling Calculos.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then
            Dim prv = TxtMoneda4.Text
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Key = 0 Then e.Handled = True

    End Sub

    Private Sub GroupBox7_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then

        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up returns to TextBox4; Down leaves the checkbox only when it is checked, going to
    ''' cmdGrabar.
    ''' </summary>
    Private Sub CheckBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.Up

                TextBox4.Focus()

            Case Keys.Down

                If CheckBox1.Checked = True Then

                    cmdGrabar.Focus()

                Else

                    CheckBox1.Focus()

                End If

        End Select

    End Sub

    ''' <summary>
    ''' The result of validacion_codigo_tabla_dependiente, which receives cmdGrabar, the box and
    ''' Label20, is shown first; the description is then read again by NUMTIPOCOMPRO when the box
    ''' has text and a nonzero Tag.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If TextBox3.Text.Length > 0 Then

            If Not (TextBox3.Tag = 0) Then

                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

                If TextBox3.Text = "" Then Mensaje("Este comprobante no tiene un rango de numero asignado") : TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = "" : TextBox3.Focus()

            End If

        End If

        ' nomImpresora is cleared before reading the comprobante's last record for this machine,
        ' company and branch; Timbrado takes nrotimbrado from the last row read.
        nomImpresora = ""

        ' Errors from the query or the reading are swallowed, leaving Timbrado at its previous
        ' value; the inner Finally closes the reader once it was opened.
        Try

            dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)

            Try

                While dr.Read()

                    Timbrado = dr("nrotimbrado")

                End While

            Catch ex As Exception

            Finally

                dr.Close()

            End Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled and checks the typed purchase before loading it for
    ''' receipt.
    ''' </summary>
    Private Sub TextBox4_Validated(sender As Object, e As System.EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled = True Then

            If TextBox4.Text = "" Then

                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub

            End If

            Dim MsgDetalle As String
            Dim estadoRemision As Boolean
            Dim cantidadCompletados As Long
            Dim cantidadIncompletos As Long
            Dim ValorFacturado As Long

            estadoRemision = True
            cantidadCompletados = 0
            cantidadIncompletos = 0
            ValorFacturado = 0

            Dim coenca As Long

            coenca = TextBox3.Tag

            ' existeCompro matches number, date and comprobante type, while TextBox1 adds
            ' COMPRASREMISION = 1, so the two can differ for a purchase not flagged as a
            ' remission. Quotes in the date are doubled so the text stays one SQL literal.
            existeCompro = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND FECHACOMPRA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & coenca & "  ", "")
            TextBox1.Text = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND ISNULL(COMPRASREMISION,0) =  1 AND FECHACOMPRA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & coenca & " ", "")

            ' The remission detail reader is opened before the invoiced check, which is why that
            ' early exit closes it first.
            dr = sentRecepcionMercaderia.drDetalleRemision2(Val(TextBox1.Text))

            ValorFacturado = sentFuncion.Validar_Tabla("ESTADO", "COMPRAS", "CODCOMPRA", existeCompro, EmpCodigo, "")

            ' ESTADO 1 on the purchase marks it as invoiced, and delivery is refused.
            If (ValorFacturado = 1) Then

                dr.Close()
                Mensaje("Este comprobante ya fue facturado, no se puede entregar")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub

            End If

            ' Each detail line whose CANTIDADCOMPRA equals CANTIDADRECEPCION counts as complete;
            ' any other line marks the remission pending. With 3 lines where 2 match and one has
            ' 10 bought but 4 received, estadoRemision ends False and the purchase loads. A
            ' purchase with no detail rows is also treated as pending.
            If (dr.HasRows) Then

                While dr.Read()

                    If dr("CANTIDADCOMPRA") = dr("CANTIDADRECEPCION") Then
                        cantidadCompletados = cantidadCompletados + 1
                    Else
                        cantidadIncompletos = cantidadIncompletos + 1
                        estadoRemision = False
                    End If

                End While

                dr.Close()

            Else

                estadoRemision = False
                dr.Close()

            End If


            ' An unknown purchase re-enables the three header boxes and sends the user to the
            ' date, since the date is part of the match.
            If (existeCompro = 0) Then

                Mensaje("Comprobante  no Existe, VERIFIQUE LA FECHA DEL MISMO ")
                TextBox5.Focus()
                TextBox3.Enabled = True
                TextBox4.Enabled = True
                TextBox5.Enabled = True

            Else

                Dim cantidadRemision2 As Integer = sentFuncion.Validar_Tabla("CODCOMPRA", "REMISIONCOMPRAS", "CODCOMPRA", existeCompro, EmpCodigo, "")

                ' Pending purchases load through CargarDatosComprobante with the remission
                ' CODCOMPRA from TextBox1, and the header boxes are locked so the key cannot
                ' change while the loaded detail is received; a fully received one is rejected and
                ' its number cleared.
                If estadoRemision = False Then

                    MsgDetalle = TextBox1.Text
                    CargarDatosComprobante(MsgDetalle)
                    DeshabilitarBotones()

                    TextBox6.Focus()

                    TextBox3.Enabled = False
                    TextBox4.Enabled = False
                    TextBox5.Enabled = False

                Else
                    Mensaje("Este comprobante ya fue recibido en su totalidad")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If

            End If

        End If

    End Sub

End Class
End Namespace
