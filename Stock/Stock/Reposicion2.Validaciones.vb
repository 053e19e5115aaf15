' Validates the inputs of the stock replenishment form and moves focus between them from the
' keyboard. The sale period is entered as a from date (Fecha2) and a to date (Fecha4), and the
' stock to keep (TextBox10) and the stock cap (TextBox11) come after it. The field order is
' Fecha2, Fecha4, TextBox10, TextBox11, TextBox9: Up steps back, and Down or Enter steps forward.
' Each Validated handler shows a message and puts focus back on the field when its value fails.
' Leaving a valid TextBox11 asks whether to generate the replenishment, and an OK answer calls
' CargaVentasPeriodo. Validaciones repeats the presence and date-order checks for the whole form.
Imports System.Data.SqlClient
Imports Stock.Funciones
Imports Stock.ProcesoStock
Namespace Stock
Partial Public Class Reposicion2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' When both dates are filled, DateDiff in days gives the length of the sale period and writes
    ''' it to TextBox12. For example, from the 1st to the 8th of a month gives 7. Equal dates give
    ''' 0, and a reversed pair gives a negative count; both are rejected and focus goes to Fecha4.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        If (Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "") Then
            Dim diferencia As Integer = DateDiff("d", Fecha2.FechaCadena, Fecha4.FechaCadena)
            If (diferencia <= 0) Then
                MsgBox("Debe de haber por lo menos un dia de venta")
                Fecha4.Focus()
            Else
                TextBox12.Text = CStr(diferencia)
            End If

        Else
            If (Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "") Then
                MsgBox("Debe ingresar Desde Fecha y Hasta Fecha, de Venta")
                Fecha2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move to the previous and next field. From Fecha4 the next field is TextBox10, and
    ''' Enter goes there too.
    ''' </summary>
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox10.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same day count as Fecha2_Validated. If either date is still empty, the user is
    ''' asked for both and focus returns to Fecha2, the first field of the period.
    ''' </summary>
    Private Sub Fecha4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
        If (Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "") Then

            Dim diferencia As Integer = DateDiff("d", Fecha2.FechaCadena, Fecha4.FechaCadena)
            If (diferencia <= 0) Then
                MsgBox("Debe de haber por lo menos un dia de venta")
                Fecha4.Focus()
            Else
                TextBox12.Text = CStr(diferencia)
            End If
        Else
            ' Reaching this branch means at least one date is empty, so this test always holds
            ' here.
            If (Fecha2.FechaCadena = "" Or Fecha4.FechaCadena = "") Then
                MsgBox("Debe ingresar Desde Fecha y Hasta Fecha, de Venta")
                Fecha2.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' TextBox10 sits between Fecha4 above and TextBox11 below.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The character code of Enter (13) is the same as the value of Keys.Enter, so this comparison
    ''' detects Enter. A null character (code 0) is swallowed.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox11.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Blank text is reported first. OrElse stops before CInt when the text is not numeric, so CInt
    ''' only ever converts numeric text. CInt rounds, so "0.4" becomes 0 and is rejected as not
    ''' greater than 0.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe Ingresar Stock a Mantener", Nothing)
            TextBox10.Focus()
        ElseIf Not IsNumeric(TextBox10.Text.Trim) OrElse CInt(TextBox10.Text.Trim) <= 0 Then
            Principal.Mensaje("Debe ser mayor a 0", Nothing)
            TextBox10.Focus()
        End If
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves on to TextBox9, the field after the stock cap.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox9.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The Exit Sub calls keep the confirmation prompt from appearing while the cap is invalid.
    ''' Each time a valid cap is validated, the user is asked again whether to generate the
    ''' replenishment.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe Ingresar Stock Tope", Nothing)
            TextBox11.Focus()
            Exit Sub
        ElseIf Not IsNumeric(TextBox11.Text.Trim) OrElse CInt(TextBox11.Text.Trim) <= 0 Then
            Principal.Mensaje("Debe ser mayor a 0", Nothing)
            TextBox11.Focus()
            Exit Sub
        End If
        If (MsgBox("¿Desea generar la reposicion de este periodo?", MsgBoxStyle.OkCancel, "Reposicion") = MsgBoxResult.Ok) Then
            CargaVentasPeriodo()
        End If
    End Sub

    ''' <summary>
    ''' Checks the fields in form order and stops at the first failure: it shows a message, focuses
    ''' that field and returns False. It returns True only when every check passes. The stock boxes
    ''' are checked only for being non-empty here; the numeric and greater-than-zero rules live in
    ''' their Validated handlers.
    ''' </summary>
    Public Function Validaciones()
        If Fecha2.FechaCadena = "" Then
            Principal.Mensaje("Debe Ingresar fecha desde", Nothing)
            Fecha2.Focus()
            Return (False)
        End If

        If Fecha4.FechaCadena = "" Then
            Principal.Mensaje("Debe Ingresar fecha hasta", Nothing)
            Fecha4.Focus()
            Return (False)
        End If

        If (Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "") Then
            ' Equal dates fail this check, as the Validated handlers reject a zero-day
            ' period.
            If Fecha4.FechaDate <= Fecha2.FechaDate Then
                Principal.Mensaje("La Fecha Desde debe ser menor", Nothing)
                Fecha2.Focus()
                Return (False)
            End If
        End If

        ' The stock to keep is required, and its absence is reported before the cap is checked.
        If TextBox10.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe Ingresar Stock a Mantener", Nothing)
            TextBox10.Focus()
            Return (False)
        End If

        If TextBox11.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe Ingresar Stock Tope", Nothing)
            TextBox11.Focus()
            Return (False)
        End If
        Return (True)
    End Function
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub
    Private Sub Fecha4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub
End Class
End Namespace
