Namespace stock
Partial Public Class PropuestaVentaTarjetas

    ''' <summary>
    ''' The movements of the proposal: with Ventas the card coupons of the sales of the ranges
    ''' (Condiciones), with Cobros the processors' settlements (CondicionesCobros) summed by month.
    ''' </summary>
    Private Sub infControlTarjeta()
        If RadioButton1.Checked Then
            MostrarInforme(New InfControlTarjeta, informe.InfControlTarjeta(Label18.Text, Label30.Text, Fecha1.Text, Fecha2.Text, Condiciones, -1))
        Else
            MostrarInforme(New InfComisionTarjeta, informe.InfComisionTarjeta(Label18.Text, Label30.Text, Fecha1.Text, Fecha2.Text, CondicionesCobros, False))
        End If
    End Sub

End Class
End Namespace
