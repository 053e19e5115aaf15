Namespace stock
Partial Public Class RangoEstadisticoClientesImporte

    ''' <summary>The amounts sold to each customer of the ranges (condiciones) in each month of fechadesde-fechahasta (MesesAfectados).</summary>
    Private Sub EstadisticoVentasImporte()
        MostrarInforme(New Reportes.infEstadisticoVentasImportePorCliente, informe.infEstadisticoVentasImporte(fechadesde, fechahasta, condiciones, False))
    End Sub

End Class
End Namespace
