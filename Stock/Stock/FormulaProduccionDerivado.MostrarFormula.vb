Namespace Stock
Partial Public Class FormulaProduccionDerivado

    ''' <summary>Shows the formula of that code, as the derived products' order's formula dialog (OrdenProdEditarFormulaDerivados) opens it.</summary>
    Protected Sub MostrarFormula(ByVal codigo As Long)
        AsignarDataBindsBuscar(codigo)
    End Sub

End Class
End Namespace
