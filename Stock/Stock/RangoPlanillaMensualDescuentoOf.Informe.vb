Namespace stock
Partial Public Class RangoPlanillaMensualDescuentoOf

    ''' <summary>Shows each day's sales of the dates (condicionesVenta, built by ArmarCondicion) with their discounts.</summary>
    Private Sub infDescuento()
        MostrarInforme(New infPlanillaMensualDescuento, informe.infPlanillaMensualDescuento(Fecha1.FechaCadena, Fecha2.FechaCadena, condicionesVenta))
    End Sub

End Class
End Namespace
