Namespace stock
Partial Public Class RangoPlanillaMensual

    ''' <summary>
    ''' Shows each day's sales and receipts of the ranges (the conditions that ArmarCondicion
    ''' builds) by branch and concept.
    ''' </summary>
    Private Sub infComisionVendedor()
        MostrarInforme(New infPlanillaMensual, informe.infPlanillaMensual(Label18.Text, Label30.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicionesVenta, condicionesIngreso, Nothing))
    End Sub

End Class
End Namespace
