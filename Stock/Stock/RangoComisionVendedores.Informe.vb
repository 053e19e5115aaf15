Namespace stock
Partial Public Class RangoComisionVendedores

    ''' <summary>
    ''' Shows each seller's sales of the ranges and its commission at its percentage, in the sellers'
    ''' commission listing (whose seller is VN where this screen's conditions name it VE).
    ''' </summary>
    Private Sub infVendedorComision()
        MostrarInforme(New Reportes.infComisionVendedorResumen, informe.infComisionVendedor(Label11.Text, Label10.Text, Label7.Text, Label8.Text, Fecha1.FechaCadena, Fecha2.FechaCadena,
                                                                                      condiciones.Replace("VE.", "VN.")))
    End Sub

End Class
End Namespace
