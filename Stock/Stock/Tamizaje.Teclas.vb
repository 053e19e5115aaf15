' Handles keyboard navigation and field validation for the Tamizaje screening form. Enter moves
' focus through a fixed chain of boxes, and '*' in the cost-centre box opens a lookup that fills
' the box, its Tag and Label15. The Validated handlers check typed codes and refocus the offending
' box with a WinPopup1 message. The cédula check reads form state kept elsewhere: the detAjustes
' rows, EstadoDetalle, Linea, the save button caption and the planilla number in TextBox1.
Namespace Stock
Partial Public Class Tamizaje
    Inherits System.Windows.Forms.Form


    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown

    End Sub


    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        ' Character 13 is Enter, which moves the cursor to TxtMoneda7 as the next field in the
        ' chain.
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda7.Focus()
        End Select

        ' A null character is marked handled so it never reaches the text box.
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        ' Enter here continues the chain at TxtMoneda5, which in turn leads to TxtMoneda7.
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda5.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        ' The input is trimmed and upper-cased before comparing, so " bp " passes, while a blank
        ' or any other value shows the prompt and puts focus back on the box.
        If TextBox12.Text.Trim <> "" Then
            If TextBox12.Text.Trim.ToUpper <> "AP" And TextBox12.Text.Trim.ToUpper <> "BP" Then
                Mensaje("Favor, ingrese AP o BP", WinPopup1)
                TextBox12.Focus()
            End If
        Else
            Mensaje("Favor, ingrese AP o BP", WinPopup1)
            TextBox12.Focus()
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub


    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        With TextBox11
            ' Unlike TextBox12, a blank value is accepted here; only non-empty text other than DM
            ' or HTA is rejected.
            If .Text.Trim.ToUpper <> "" Then
                If .Text.Trim.ToUpper <> "DM" And .Text.Trim.ToUpper <> "HTA" Then
                    Mensaje("Favor ingresar DM o HTA", WinPopup1)
                    .Focus()
                    Exit Sub
                End If
            End If
        End With
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        ' Only a blank or an X in either case is allowed, so the box acts as a checkbox-like flag.
        If TextBox14.Text.Trim <> "" And TextBox14.Text.Trim.ToUpper <> "X" Then
            Mensaje("Favor ingresar 'X' o dejar en blanco, según sea el caso", WinPopup1)
            TextBox14.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox11_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' An empty box skips every duplicate and database check.
        If Val(TextBox10.Text.Trim.Length) = 0 Then Exit Sub

        Dim I As Integer
        For I = 0 To detAjustes.Rows.Count - 1
            ' With EstadoDetalle at 2 the row at Linea - 1 is skipped so the line being edited is
            ' not compared with itself, and a match elsewhere only refocuses without a message.
            ' With EstadoDetalle at 0 every row is compared and a match shows a message. Other
            ' values skip the grid check.
            If EstadoDetalle = 2 And I <> Linea - 1 Then
                If detAjustes.Rows(I)("NumCedula") = TextBox10.Text Then
                    TextBox10.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(I)("NumCedula") = TextBox10.Text Then
                        Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                        TextBox10.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' A result above zero only warns that the cédula is already a client; the value is kept
        ' and the planilla checks still run.
        If funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "RTRIM(LTRIM(NUMCLIENTE))", TextBox10.Text.Trim, EmpCodigo) > 0 Then
            Mensaje("El tamizado ya es un paciente.", WinPopup1)
        End If

        ' With the &Grabar caption, any planilla that already holds this cédula rejects it and
        ' clears the box. Quotes are doubled so the cédula stays inside the SQL string literal.
        If cmdGrabar.Text = "&Grabar" Then
            If Val(funcion.ExecuteScalar("SELECT MAX(CODTAMIZAJE) FROM TAMIZAJEDETALLE WHERE NUMCEDULA = '" & Replace(TextBox10.Text.Trim, "'", "''") & "'")) > 0 Then
                Mensaje("Cédula del Tamizado ya ingresado en otra planilla", WinPopup1)
                TextBox10.Text = ""
                TextBox10.Focus()
            Else
                Exit Sub
            End If
        Else
            If TextBox1.Text.Trim.Length <> 0 Then
                ' In the other mode the planilla numbered in TextBox1 is excluded. For example,
                ' with TextBox1 at 15 and the cédula stored only in planilla 15, no other planilla
                ' matches and the sub exits without a message.
                If Val(funcion.ExecuteScalar("SELECT MAX(CODTAMIZAJE) FROM TAMIZAJEDETALLE WHERE CODTAMIZAJE <> " & Val(TextBox1.Text.Trim) & " AND NUMCEDULA = '" & Replace(TextBox10.Text.Trim, "'", "''") & "'")) > 0 Then
                    Mensaje("Cédula del Tamizado ya fue ingresado en otra planilla.", WinPopup1)
                    TextBox10.Focus()
                Else
                    Exit Sub
                End If
            End If
        End If

    End Sub


    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub


    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        ' Arrow keys move focus vertically: Up goes to TextBox6, Down goes to TextBox9.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TextBox9.Focus()
        End If

        ' Character 42 is '*', which opens the CENTROCOSTO lookup.
        If Asc(e.KeyChar) = 42 Then
            'LLAMADO DEL FORMULARIO DE AYUDA
            Buscar_Tabla_Ultimo("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a row was picked: its key goes to Tag, its number to Text and
            ' its description to Label15.
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the '*' out of the box.
            e.Handled = True
        End If

        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim <> "" Then
            ' The result string from the dependent-table check is shown through Mensaje without a
            ' popup control. Tag and Label15 are then reloaded from CENTROCOSTO for the typed
            ' number.
            Dim Resultado As String = funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label15, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo)
            Mensaje(Resultado, Nothing)

            TextBox16.Tag = sentFuncion.Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox16.Text, EmpCodigo)
            Label15.Text = sentFuncion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox16.Text, EmpCodigo)
        End If
    End Sub

End Class
End Namespace
