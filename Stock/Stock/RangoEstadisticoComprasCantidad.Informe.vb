Namespace stock
Partial Public Class RangoEstadisticoComprasCantidad

    ''' <summary>The quantities bought of each product in each branch and month of fechadesde-fechahasta (MesesAfectados) for the ranges of condiciones.</summary>
    Private Sub EstadisticoComprasCantidad()
        MostrarInforme(New Reportes.infEstadisticoComprasCantidadDep, informe.infEstadisticoComprasCantidad(fechadesde, fechahasta, condiciones))
    End Sub

End Class
End Namespace
