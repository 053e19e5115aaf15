Namespace Stock
''' <summary>
''' The payment dialog's debit and card types typed by their number: their code in the box's Tag
''' and their description in its label, as the purchase screen's payment panel validates them.
''' </summary>
Partial Public Class ComprasFormaPago

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox3, Label5, "CODTIPODEBITO", "TIPODEBITO", "DESTIPODEBITO", "NUMTIPODEBITO", CStr(EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptaFormaPago, TextBox32, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", CStr(EmpCodigo)), WinPopup1)
    End Sub

End Class
End Namespace
