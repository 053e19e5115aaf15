' Keyboard and button handling for the PedidoResposicion form: a block of TxtMoneda quantity
' boxes, the TextBox3 product search box and a detail grid bound to detConci. KeyPress handlers
' let only a fixed set of characters through, and Enter moves focus forward along a fixed chain
' (7→8→…→15→61, while 16 hands off to txtFocus). KeyDown handlers let the Up and Down arrows walk
' the same boxes, from TextBox3 at the bottom to TxtMoneda61 at the top. EliminarDetalle relies on
' the form-level Linea (1-based selected line, 0 for none) and resets EstadoDetalle. Link labels
' load, clear or fill the whole box set through form methods.
Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form


    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        ' Asc gives the character's code in the current code page, so Enter arrives as 13 and
        ' backspace as 8; both are compared against the list below.
        Dim key As Short = Asc(e.KeyChar)
        ' Characters outside this list are swallowed: letters (with ñ and accented vowels),
        ' digits, / & # @ *, space, backspace and Enter. Period, comma and minus are not in it, so
        ' a value such as 1.5 cannot be typed.
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        ' InStr returns a 1-based position, or 0 when the character is absent. Setting key to 0
        ' flags a rejection for the check at the end. Example: typing "." gives InStr = 0, so key
        ' becomes 0 and e.Handled becomes True.
        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            ' Enter passes the filter, so it only moves focus to the next box; e.Handled stays
            ' False for it.
            If key = 13 Then
                TxtMoneda8.Focus()
            End If

        End If
        ' Marking the event handled stops the rejected character from reaching the text box.
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                TxtMoneda9.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                TxtMoneda10.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                TxtMoneda11.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                TxtMoneda12.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda12.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                TxtMoneda13.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                TxtMoneda14.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda14.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                TxtMoneda15.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda15.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                ' The forward chain leaves TxtMoneda15 for TxtMoneda61, not for TxtMoneda16; the
                ' Up arrow in TxtMoneda15 follows the same jump.
                TxtMoneda61.Focus()
            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda15.TextChanged

    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click

        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Deletes the selected detail line after a Yes/No prompt, then rebinds the grid. With Linea =
    ''' 0 nothing is deleted or cleared, but the grid is still rebound and focus still returns to
    ''' TextBox3.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim i As Integer

        If Linea = 0 Then
        Else
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Estadistico") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                Dim row As Integer
                ' Linea is 1-based and row indexes are 0-based. Example: Linea = 3 targets row 2.
                ' Linea is zeroed before the delete, so a second click without a new selection
                ' skips deletion.
                row = Linea - 1
                Linea = 0
                Dim i1 As Long

                Try
                    ' An index outside the table throws here; the user is told to select a line
                    ' and the method goes on with renumbering.
                    detConci.Rows(row).Delete()
                Catch ex As Exception
                    Call Mensaje("Seleccione una linea!")
                End Try

                For i = 0 To detConci.Rows.Count - 1
                    detConci.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle = 0

            Else
                ' On No, the grid row is deselected so the line no longer looks chosen.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox3.Focus()
            End If
            ' LimpiarDetalle runs after either answer, so the entry fields are cleared whether or
            ' not a row was removed.
            LimpiarDetalle()
        End If
        ' With rows left, the grid is rebound and the current cell moves to the last row, column
        ' 0. Example: 4 rows put the cursor on cell (3, 0).
        If detConci.Rows.Count <> 0 Then

            dgDetalle.DataSource = detConci


            Dim x As Integer = detConci.Rows.Count - 1
            Dim cell As New DataGridCell(x, 0)
            dgDetalle.CurrentCell = cell

        Else
            ' With no rows, the table styles are cleared along with the data source, so no column
            ' layout from the old binding remains.
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox3.Focus()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Does the same as pressing Enter in TxtMoneda16: txtFocus receives the text "linea" and
        ' then focus.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        ' Volcar1 and Volcar2 swap visibility to give a hover effect: moving over Volcar1 shows
        ' Volcar2, and leaving Volcar2 shows Volcar1 again.
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub TextBox3_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        ' Enter starts a product search only when TextBox3 holds text. Enter on an empty box does
        ' nothing, and every other key passes unchanged.
        If keyascii = 13 Then
            If TextBox3.Text = "" Then
            Else
                buscar_producto()
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    ''' <summary>
    ''' Up moves to the next higher box in the chain and Down to the previous one. Down from
    ''' TxtMoneda4 leaves the block for TextBox3. The arrow keys are not marked handled.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda5.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda6.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda7.Focus()
            Case Keys.Down : TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda8.Focus()
            Case Keys.Down : TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda9.Focus()
            Case Keys.Down : TxtMoneda7.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda10.Focus()
            Case Keys.Down : TxtMoneda8.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda11.Focus()
            Case Keys.Down : TxtMoneda9.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda12.Focus()
            Case Keys.Down : TxtMoneda10.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda12.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda13.Focus()
            Case Keys.Down : TxtMoneda11.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda13.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda14.Focus()
            Case Keys.Down : TxtMoneda12.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda14.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda15.Focus()
            Case Keys.Down : TxtMoneda13.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda15.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda61.Focus()
            Case Keys.Down : TxtMoneda14.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TxtMoneda16 is outside the 4→61 chain: Up jumps to TxtMoneda4 at the bottom and Down goes to
    ''' TxtMoneda15.
    ''' </summary>
    Private Sub TxtMoneda16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda16.KeyDown
        Dim tecla As Keys = e.KeyCode
        Select Case tecla
            Case Keys.Up : TxtMoneda4.Focus()
            Case Keys.Down : TxtMoneda15.Focus()
        End Select
    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub

    Private Sub TxtMoneda16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda16.TextChanged

    End Sub

    ''' <summary>
    ''' Uses the same character list as the other boxes, but Enter ends the chain by giving txtFocus
    ''' the text "linea" and then focus, as the Volcar2 button does.
    ''' </summary>
    Private Sub TxtMoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim permitidos As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "

        If InStr(permitidos, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                txtFocus.Text = "linea"
                txtFocus.Focus()

            End If

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub

    ''' <summary>
    ''' The work runs on Click, while the matching LinkClicked handler is empty, so any click on the
    ''' label fires it, not only a click on the link text.
    ''' </summary>
    Private Sub LinkLabel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        CargarLineaPedido()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

    End Sub
    Private Sub LinkLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        LimpiarLineaPedido()
    End Sub
    ''' <summary>
    ''' Resets all fourteen boxes (TxtMoneda4 to TxtMoneda16 plus TxtMoneda61). The integer 0 is
    ''' converted implicitly to the string "0", and each assignment raises that box's TextChanged
    ''' event.
    ''' </summary>
    Private Sub LimpiarLineaPedido()
        TxtMoneda4.Text = 0
        TxtMoneda5.Text = 0
        TxtMoneda6.Text = 0
        TxtMoneda7.Text = 0
        TxtMoneda8.Text = 0
        TxtMoneda9.Text = 0
        TxtMoneda10.Text = 0
        TxtMoneda11.Text = 0
        TxtMoneda12.Text = 0
        TxtMoneda13.Text = 0
        TxtMoneda14.Text = 0
        TxtMoneda15.Text = 0
        TxtMoneda16.Text = 0
        TxtMoneda61.Text = 0
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked

    End Sub
    ''' <summary>
    ''' The third link label fills the boxes through CargarLineaSaldo, on Click like the other two
    ''' links.
    ''' </summary>
    Private Sub LinkLabel3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel3.Click
        CargarLineaSaldo()
    End Sub

End Class
End Namespace
