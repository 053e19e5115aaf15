Namespace stock
Partial Public Class ResumenReferencia

    ''' <summary>
    ''' Shows the stock movements of the products of the ranges (condiciones on P, F, L and R, built by
    ''' ArmarCondicion) between the dates, in the layout of the product's card.
    ''' </summary>
    Private Sub FichaArticulo()
        MostrarInforme(New Reportes.infFichaArticulo, informe.InfFichaArticulo("", "", TextBox15.Text.Trim, TextBox16.Text.Trim, condiciones, orden))
    End Sub

End Class
End Namespace
