Namespace stock
Partial Public Class RangoMovimientosExtraordinarios

    ''' <summary>Shows the stock adjustments of the company (condiciones) in the order of the three order boxes (orden).</summary>
    Private Sub MovimientosExtraordinarios()
        MostrarInforme(New infMovimientosExtraordinarios, informe.infMovimientosExtraordinarios(condiciones, orden))
    End Sub

End Class
End Namespace
