Namespace stock
Partial Public Class RangoCobranzasVendedorVenta

    ''' <summary>Shows, for each seller of the range (condicionVendedor), what it sold and what was collected of its invoices in the dates, with their commissions.</summary>
    Private Sub InformeComparativoComision()
        MostrarInforme(New infComisionFecha, informe.infComparativoComision(TextBox2.Text, TextBox13.Text, Label6.Text, Label14.Text, condicionVendedor))
    End Sub

End Class
End Namespace
