' Checks the expiry date entered in Fecha3 and uses it to suggest a lot number. When manejavenc is
' 1, the date must be filled, valid and later than today. It is then moved to the last day of its
' month and looked up with the tags of TextBox9 and TextBox35 to fill TextBox29. Otherwise the
' date is cleared. Arrow and Enter keys on TextBox29 move focus to nearby fields.
Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje, WinPopup1)
        If manejavenc = 1 Then
            ' The masked field shows this text when no digits were typed.
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento", WinPopup1)
                Fecha3.Focus()
                Exit Sub
            End If
            If Not IsDate(Fecha3.FechaCadena) Then


                Fecha3.Focus()
            Else
                ' Today's short date string is converted back to a Date, so the time of day is
                ' ignored. Past dates stop here and today's date stops just below.
                If Fecha3.FechaDate < Now.ToShortDateString Then

                    Mensaje("La Fecha de Vencimiento es menor a la Fecha actual", WinPopup1)
                    Fecha3.Focus()
                    Exit Sub
                End If
                If Fecha3.FechaDate = Now.ToShortDateString Then

                    Mensaje("La Fecha de Vencimiento es igual a la Fecha actual", WinPopup1)
                    Fecha3.Focus()
                    Exit Sub
                End If

                Dim fechas As Date
                fechas = Fecha3.FechaCadena

                Dim mesa As Integer = fechas.Month

                Dim anoa As Integer = fechas.Year

                Dim utimodiaa As Integer = System.DateTime.DaysInMonth(anoa, mesa)

                ' Built as day/month/year without padding: 15/2/2024 gives 29 days and
                ' "29/2/2024".
                Dim fecha As String = utimodiaa & "/" & mesa & "/" & anoa

                ' Any result other than "0" is taken as the lot for that product, branch and month
                ' end.
                If funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox35.Tag & " AND FECHAVCTO = '" & fecha & "'--", fecha, EmpCodigo) <> "0" Then

                    TextBox29.Text = funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox35.Tag & " AND FECHAVCTO = '" & fecha & "'--", fecha, EmpCodigo)

                End If
            End If
        Else
            Fecha3.Text = ""

        End If


    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            ' Up returns to the date and Down goes on to TextBox35.
            Case Keys.Up
                Fecha3.Focus()

            Case Keys.Down
                TextBox35.Focus()
        End Select
    End Sub

    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter (13) moves on to TxtMoneda3.
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.TextChanged

    End Sub

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated

    End Sub

    Private Sub TextBox11_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.RightToLeftChanged

    End Sub

End Class
End Namespace
