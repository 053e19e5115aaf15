Namespace stock
Partial Public Class RangoEstadisticoCompraVentaAnual

    ''' <summary>The quantities bought and sold of each product of the ranges (condiciones) in each month of fechadesde-fechahasta (MesesAfectados).</summary>
    Private Sub EstadisticoCompraVentaAnual()
        MostrarInforme(New infEstadisticoCompraVentaAnual, informe.infEstadisticoCompraVentaAnual(fechadesde, fechahasta, condiciones))
    End Sub

End Class
End Namespace
