Namespace stock
Partial Public Class ProductoReposicion

    ''' <summary>The days of stock of the product between the dates, as FN_DIAS_STOCK gives them for the branch.</summary>
    Private StockDias As Object

End Class
End Namespace
