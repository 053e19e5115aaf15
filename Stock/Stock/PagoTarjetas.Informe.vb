Namespace stock
Partial Public Class PagoTarjetas

    ''' <summary>
    ''' The card settlements of the branch and payment date (Condiciones on PC, the settlements), one
    ''' a settlement with Detalle, else summed by month, as Comisión de Tarjetas shows them.
    ''' </summary>
    Private Sub infPagoTarjetas()
        MostrarInforme(New InfComisionTarjeta, informe.InfComisionTarjeta(Label18.Text, Label18.Text, Fecha1.Text, Fecha1.Text, Condiciones.Replace("PC.", "PT."), RadioButton1.Checked))
    End Sub

End Class
End Namespace
