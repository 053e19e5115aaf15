Namespace stock
Partial Public Class RangoRemisionAnulado

    ''' <summary>Shows the voided delivery notes of the ranges (condiciones, built by ArmarCondicion).</summary>
    Private Sub infFacturasAnuladas()
        MostrarInforme(New Reportes.InfRemisionesAnuladasVertical, informe.infRemisionAnulado(Label18.Text, Label19.Text, condiciones))
    End Sub

End Class
End Namespace
