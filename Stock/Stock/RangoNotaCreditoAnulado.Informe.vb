Namespace stock
Partial Public Class RangoNotaCreditoAnulado

    ''' <summary>Shows the voided credit notes of the ranges (condiciones, built by ArmarCondicion).</summary>
    Private Sub infFacturasAnuladas()
        MostrarInforme(New infNotaCreditoAnulado, informe.infNotaCreditoAnulado(Label18.Text, Label19.Text, condiciones))
    End Sub

End Class
End Namespace
