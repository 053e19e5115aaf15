Namespace stock
Partial Public Class RangoComisionVendedoresPorcentajeDetalladoPorFecha

    ''' <summary>Shows each seller's sales less returns, by day, and its commission, for the ranges (ArmarCondicion).</summary>
    Private Sub InformeComisionFecha()
        MostrarInforme(New infComisionFecha, informe.infComisionFecha(Label6.Text, Label14.Text, TextBox2.Text, TextBox13.Text, condiciones, condicionesDevolucion))
    End Sub

End Class
End Namespace
