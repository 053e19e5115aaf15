Namespace stock
Partial Public Class RangoChequesEspeciales

    ''' <summary>Shows the cheques received and paid out by the registers and dates of the ranges (ArmarCondicion).</summary>
    Private Sub infRangoPlanillaCaja()
        MostrarInforme(New infRangoPlanillaCaja, informe.infRangoPlanillaCaja(TextBox1.Text.Trim, TextBox2.Text.Trim, condicionesIngreso, condicionesEgreso))
    End Sub

End Class
End Namespace
