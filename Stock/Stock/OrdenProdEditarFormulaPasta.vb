Namespace Stock
''' <summary>
''' The formula of a pasta order's recipe, opened to be changed (Orden de Producción de Pasta's
''' cmdEditFotmula): the pasta formulas' screen on the formula given in Textbox4.Tag, which answers
''' OK once a formula is saved, with its number (Textbox4), its code (Textbox4.Tag) and its product
''' (TextBox2.Tag).
''' </summary>
Public Class OrdenProdEditarFormulaPasta
    Inherits FormulaPasta

    Private Sub Abrir(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Val(Textbox4.Tag) > 0 Then MostrarFormula(CLng(Val(Textbox4.Tag)))
    End Sub

    ''' <summary>After the screen's own save: a saved formula leaves the buttons browsing.</summary>
    Private Sub Grabado(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If cmdGrabar.Enabled Then Exit Sub
        Textbox4.Tag = funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONPASTAFORMULA", "NUMFORMULA", Textbox4.Text.Trim, EmpCodigo)
        DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace
