Namespace stock
Partial Public Class RangoEstadisticoVentaConsolidadoStock

    ''' <summary>Shows what each product sold in the ranges (condiciones, built by ArmarCondicion) and its stock.</summary>
    Private Sub Informe()
        MostrarInforme(New Reportes.infEstadisticoVentasCantidad, Principal.informe.infEstadisticoVentaConsolidadoStock(Label2.Text, Label9.Text, TextBox2.Text, TextBox13.Text, condiciones))
    End Sub

End Class
End Namespace
