Namespace stock
Partial Public Class RangoResumenPorSucursal

    ''' <summary>Shows what each branch's registers took in and the sales they collected, by day, for the ranges (ArmarCondicion).</summary>
    Private Sub infRangoDiarioCaja()
        MostrarInforme(New infRangoDiarioCaja, informe.infRangoDiarioCaja(TextBox1.Text.Trim, TextBox2.Text.Trim, condiciones, condicionVenta))
    End Sub

End Class
End Namespace
