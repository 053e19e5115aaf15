Namespace stock
Partial Public Class PagoComisionVendedoresPorcentajeResumenPorCobros

    ''' <summary>
    ''' The sellers' commissions on what was collected from the dates (TextBox2 to TextBox13) for the
    ''' sellers of the range (condicionVendedor), as Comisión por Vendedor sums them.
    ''' </summary>
    Private Sub InformeComisionCobrosModificado()
        MostrarInforme(New infComisionVporcentajeCobros, informe.InfComisionVendedorPorcentajeCobros2("", EmpCodigo, EmpDescripcion, TextBox7.Tag, TextBox10.Tag, TextBox2.Text, TextBox13.Text,
                                                                                                       Label6.Text, Label14.Text, canDecimales, condiciones, condicionVendedor))
    End Sub

End Class
End Namespace
