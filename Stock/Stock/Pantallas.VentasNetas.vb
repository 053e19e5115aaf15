Namespace Stock
Partial Module Pantallas

    ''' <summary>
    ''' The columns of a sale's lines (detVentas) as the net sales screens fill them: the product,
    ''' its quantity and prices (gross, net, list, net with VAT), the exempt and taxed amounts (and
    ''' before the discount), the VAT, its rate, the discount, the commission and the costs.
    ''' </summary>
    Public Sub ColumnasLineasVenta(ByVal lineas As DataTable)
        If lineas.Columns.Count > 0 Then Exit Sub
        lineas.Columns.Add("Lin", GetType(Long))
        lineas.Columns.Add("CodProducto", GetType(Long))
        lineas.Columns.Add("CodMoneda", GetType(Long))
        lineas.Columns.Add("Eliminado", GetType(Short))
        For Each nombre As String In {"Codigo", "Descripcion", "Cantidad", "Precioventabruto", "Precioventaneto", "Precioventalista", "Precioventanetoiva",
                                      "Exenta", "Exentabruta", "Gravada", "GravadaBruta", "Iva", "PorIva", "PorDesc", "Descuento", "Porcencomi", "Costopromedio", "UltimoCosto"}
            lineas.Columns.Add(nombre, GetType(String))
        Next
    End Sub

End Module
End Namespace
