Namespace Stock
''' <summary>
''' The payment dialog's cheque boxes checked as the purchase screen's payment panel (Compras)
''' checks them: the cheque type proposes the chequebook's next number, the number is checked
''' against the cheques already issued, the due date must be a date and the account must belong
''' to the bank, in the payment's currency.
''' </summary>
Partial Public Class ComprasFormaPago

    ''' <summary>
    ''' The cheque type (TextBox4): the next number of the chequebook of that bank, account and
    ''' type, cleared when it passes the chequebook's last number or no chequebook is found.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox4, Label7, "CODTIPOCHEQUE", "TIPOCHEQUE", "DESTIPOCHEQUE", "NUMTIPOCHEQUE", CStr(EmpCodigo)), WinPopup1)
        Dim condicion As String = "CODBANCO = " & Val(TextBox30.Tag) & "  and CODTIPOCHEQUE = " & Val(TextBox4.Tag) & " AND NUMCUENTA"
        Dim siguiente As String = funcion.Descripcion_Tabla("ULTIMONUMERO+1", "CHEQUERA", condicion, TextBox29.Text.Trim, EmpCodigo)
        If CLng(funcion.Descripcion_Tabla("RANGO2", "CHEQUERA", condicion, TextBox29.Text.Trim, EmpCodigo)) < Val(siguiente) Then
            Mensaje("El número de Cheque generado supera el rango establecido, verifique la chequera", WinPopup1)
            TextBox27.Text = ""
        Else
            TextBox27.Text = If(siguiente = "0", "", siguiente)
        End If
    End Sub

    ''' <summary>A number that the bank's cheques already hold is kept only if the user says so.</summary>
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If Not cmdAceptaFormaPago.Enabled OrElse TextBox30.Text.Length = 0 OrElse TextBox27.Text.Length = 0 Then Exit Sub
        TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
        If funcion.Validar_Tabla_cod_string("NUMBOLETA", "DEBITOS", "CODBANCO = " & TextBox30.Tag & " AND NUMBOLETA", TextBox27.Text.Trim, EmpCodigo) Then
            If MsgBox("¿Este cheque ya fue ingresado al sistema, desea sumar el total de esta factura al total del cheque?", MsgBoxStyle.YesNo, "Cheque") = MsgBoxResult.No Then
                TextBox27.Text = ""
                TextBox27.Focus()
            End If
        Else
            Mensaje("Cheque nuevo", WinPopup1)
        End If
    End Sub

    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdAceptaFormaPago.Enabled AndAlso TextBox28.Text.Trim <> "" AndAlso Not IsDate(TextBox28.Text.Trim) Then
            Mensaje("La fecha esta mal escrita", WinPopup1)
            TextBox28.Text = ""
        End If
    End Sub

    ''' <summary>The bank's account (TextBox29): its description, and its currency (Label50.Tag) against the payment's.</summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox29, Label50, "CODBANCO", "CUENTABANCARIA", "DESCRIPCION", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", CStr(EmpCodigo)), WinPopup1)
        If TextBox30.Text.Trim <> "" And TextBox29.Text.Trim <> "" Then
            Label50.Tag = funcion.Descripcion_Tabla("CODMONEDA", "CUENTABANCARIA", "CODBANCO = " & Val(TextBox30.Tag) & " AND NUMCUENTA", TextBox29.Text, EmpCodigo)
            If Val(Label50.Tag) <> Val(TextBox24.Tag) Then
                Mensaje("La moneda de la cuenta es distinta a la ingresada", WinPopup1)
                TextBox29.Focus()
            End If
        End If
    End Sub

End Class
End Namespace
