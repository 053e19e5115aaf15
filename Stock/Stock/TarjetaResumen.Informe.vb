Namespace stock
Partial Public Class TarjetaResumen

    ''' <summary>
    ''' The card coupons of the sales of the ranges (Condiciones, on TJ the card) and the processors'
    ''' settlements of the same ranges (Condiciones1), one a settlement with Detalle, else summed by month.
    ''' </summary>
    Private Sub infTarjetaResumen()
        Dim datos As DataSet = informe.InfControlTarjeta(Label18.Text, Label30.Text, Fecha1.Text, Fecha2.Text, Condiciones.Replace("TJ.", "T."), -1)
        datos.Merge(informe.InfComisionTarjeta(Label18.Text, Label30.Text, Fecha1.Text, Fecha2.Text, Condiciones1, RadioButton1.Checked))
        MostrarInforme(New InfControlTarjeta, datos)
    End Sub

End Class
End Namespace
