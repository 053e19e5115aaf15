Namespace stock
Partial Public Class ComisionTarjeta

    ''' <summary>
    ''' Shows the commissions of the card payments of the ranges (Condiciones, built by
    ''' ArmarCondicion1), one row a payment with Detalle, else summed by month.
    ''' </summary>
    Private Sub infComisionTarjeta()
        MostrarInforme(New InfComisionTarjeta, informe.InfComisionTarjeta(Label18.Text, Label30.Text, Fecha1.Text, Fecha2.Text, Condiciones, RadioButton1.Checked))
    End Sub

End Class
End Namespace
