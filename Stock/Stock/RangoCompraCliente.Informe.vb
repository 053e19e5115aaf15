Namespace stock
Partial Public Class RangoCompraCliente

    ''' <summary>Shows the sales of the customers, branches and dates of the ranges (condiciones, built by ArmarCondicion).</summary>
    Private Sub infCompraCliente()
        MostrarInforme(New infCompraCliente, informe.infCompraCliente(Label7.Text, Label8.Text, Label11.Text, Label10.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, orden))
    End Sub

End Class
End Namespace
