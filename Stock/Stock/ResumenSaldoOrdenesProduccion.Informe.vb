Namespace stock
Partial Public Class ResumenSaldoOrdenesProduccion

    ''' <summary>The balance of the production orders of the products of the ranges (condiciones) and the dates of the orders (condicionorden), as SaldoOrdenesProduccion shows it.</summary>
    Private Sub Informes()
        MostrarInforme(New infSaldoOrdenesProduccion, informe.InfSaldoOrdenesProduccion(condiciones & condicionorden, Orden))
    End Sub

End Class
End Namespace
