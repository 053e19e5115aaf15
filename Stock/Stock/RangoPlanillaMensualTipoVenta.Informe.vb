Namespace stock
Partial Public Class RangoPlanillaMensualTipoVenta

    ''' <summary>
    ''' Shows each day's sales, receipts and returns of the ranges (the conditions that ArmarCondicion
    ''' builds) by branch and concept.
    ''' </summary>
    Private Sub infComisionVendedor()
        MostrarInforme(New infPlanillaMensual, informe.infPlanillaMensual(Label18.Text, Label30.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicionesVenta, condicionesIngreso, condicionesDevolucion))
    End Sub

End Class
End Namespace
