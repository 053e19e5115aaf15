Namespace stock
Partial Public Class RangoFacturasPendientesconCondicion

    ''' <summary>Shows the invoices of the ranges (condiciones, built by ArmarCondicion) that still owe, in the order chosen.</summary>
    Private Sub infFacturasAnuladas()
        MostrarInforme(New infFacturasPendientesCondicion, informe.infFacturasPendientesCondicion(Label18.Text, Label19.Text, condiciones, orden))
    End Sub

End Class
End Namespace
