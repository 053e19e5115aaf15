Namespace Stock
Partial Public Class Ventas_modifica

    ''' <summary>The cash collection of the sale read line by line (its payment lines, cheques, cards and credit notes), as the point-of-sale screens read it.</summary>
    Dim sentVentasPunto As New SentVentasPunto.VentasPunto

End Class
End Namespace
