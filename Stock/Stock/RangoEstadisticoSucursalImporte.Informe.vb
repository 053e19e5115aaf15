Namespace stock
Partial Public Class RangoEstadisticoSucursalImporte

    ''' <summary>The amounts sold in each branch to the customers of the ranges (condiciones) in each month of fechadesde-fechahasta (MesesAfectados).</summary>
    Private Sub EstadisticoVentasImporte()
        MostrarInforme(New Reportes.infEstadisticoVentasImportePorSucursal, informe.infEstadisticoVentasImporte(fechadesde, fechahasta, condiciones, True))
    End Sub

End Class
End Namespace
