Namespace stock
Partial Public Class RangoComisionVendedoresPorcentajeResumenPorCobros

    ''' <summary>The sellers' commissions on the receipts of the dates, a row each seller, as Comisión por Vendedor shows them.</summary>
    Private Sub InformeComisionCobros()
        MostrarInforme(New infComisionVporcentajeCobros, informe.InfComisionVendedorPorcentajeCobros2("", EmpCodigo, EmpDescripcion, TextBox7.Tag, TextBox10.Tag,
                                                                                                   TextBox2.Text, TextBox13.Text, Label6.Text, Label14.Text, canDecimales, condiciones, condicionVendedor))
    End Sub

    ''' <summary>The general summary: the same rows a seller.</summary>
    Private Sub InformeComisionResumenGral()
        InformeComisionCobros()
    End Sub

    ''' <summary>The summary by the receipts' form of payment.</summary>
    Private Sub InformeComisionResumenFp()
        MostrarInforme(New infComisionVporcentajeCobros, informe.InfComisionResumenFormaPago(EmpCodigo, EmpDescripcion, TextBox2.Text, TextBox13.Text, Label6.Text, Label14.Text,
                                                                                            canDecimales, condicionVendedor))
    End Sub

    ''' <summary>Each receipt applied to an invoice of the sellers, with its commission, as Comisión por Vendedor details them.</summary>
    Private Sub InformeComisionDetalle()
        MostrarInforme(New InfComisionDetalleCobranzas, informe.InfComisionDetalle("", EmpCodigo, EmpDescripcion, TextBox7.Tag, TextBox10.Tag, TextBox2.Text, TextBox13.Text,
                                                                                   Label6.Text, Label14.Text, canDecimales, 2, condiciones, condicionVendedor))
    End Sub

End Class
End Namespace
