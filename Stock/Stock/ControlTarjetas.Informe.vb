Namespace stock
Partial Public Class ControlTarjetas

    ''' <summary>
    ''' Shows the card coupons of the ranges (Condiciones, built by ArmarCondicion1): those paid with
    ''' Cobrado, those pending with Pendiente, all with Todos.
    ''' </summary>
    Private Sub infControlTarjeta()
        MostrarInforme(New InfControlTarjeta, informe.InfControlTarjeta(Label18.Text, Label30.Text, Fecha1.Text, Fecha2.Text, Condiciones,
                                                                       If(RadioButton1.Checked, 1, If(RadioButton2.Checked, 0, -1))))
    End Sub

End Class
End Namespace
