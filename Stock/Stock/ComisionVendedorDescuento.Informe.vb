Namespace stock
Partial Public Class ComisionVendedorDescuento

    ''' <summary>The sellers' commissions by the discount band of their sales, summed by seller and band, in the currency and rate chosen.</summary>
    Private Sub InformeComisionDescuentos()
        MostrarInforme(New infComisionVendedorDescuento, informe.InfComisionDescuentos(TextBox2.Text, TextBox13.Text, ComboBox5.Tag, ComboBox5.Text, TxtMoneda1.Text, canDecimales,
                                                                                      condicionVendedor, condicionPorcentaje, False))
    End Sub

    ''' <summary>The same commissions, one row a sale.</summary>
    Private Sub InformeComisionDescuentosDetallado()
        MostrarInforme(New infComisionVendedorDescuento, informe.InfComisionDescuentos(TextBox2.Text, TextBox13.Text, ComboBox5.Tag, ComboBox5.Text, TxtMoneda1.Text, canDecimales,
                                                                                      condicionVendedor, condicionPorcentaje, True))
    End Sub

End Class
End Namespace
