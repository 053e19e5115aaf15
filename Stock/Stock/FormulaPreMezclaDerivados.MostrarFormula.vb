Namespace Stock
Partial Public Class FormulaPreMezclaDerivados

    ''' <summary>Shows the formula of that code, as the pre-mix order's formula dialog (OrdenProdEditarFormulaPreMezcla) opens it.</summary>
    Protected Sub MostrarFormula(ByVal codigo As Long)
        AsignarDataBindsBuscar(codigo)
    End Sub

End Class
End Namespace
