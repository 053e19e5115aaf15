Namespace stock
Partial Public Class ventasydevoluciones

    ''' <summary>
    ''' Shows the sales and returns of the dates, sellers, brands and products chosen (condicionwhere),
    ''' by brand, or by product of each brand when Detalle is checked.
    ''' </summary>
    Private Sub InformeMovimientoVentas(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMarcas As String, ByVal desProductos As String)
        MostrarInforme(New infVentasyDevoluciones, SentInformes.infVentasyDevoluciones(condicionwhere, rbdetalle.Checked, fechaDesde, fechaHasta, desMarcas, desProductos))
    End Sub

End Class
End Namespace
