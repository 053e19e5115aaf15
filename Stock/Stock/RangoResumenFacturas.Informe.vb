Namespace stock
Partial Public Class RangoResumenFacturas

    ''' <summary>
    ''' Shows the invoices of the ranges (condiciones, built by ArmarCondicion) with their exempt,
    ''' taxed, VAT and total amounts, as RangoResumenIVA shows them.
    ''' </summary>
    Private Sub infResumenIVA()
        MostrarInforme(New Reportes.infVentasIVA, informe.infResumenIVA(Label6.Text, Label5.Text, Label7.Text, Label17.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label15.Text, condiciones))
    End Sub

End Class
End Namespace
