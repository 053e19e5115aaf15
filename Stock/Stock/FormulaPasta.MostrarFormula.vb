Namespace Stock
Partial Public Class FormulaPasta

    ''' <summary>Shows the formula of that code, as the pasta order's formula dialog (OrdenProdEditarFormulaPasta) opens it.</summary>
    Protected Sub MostrarFormula(ByVal codigo As Long)
        AsignarDataBindsBuscar(codigo)
    End Sub

End Class
End Namespace
