Namespace Stock
''' <summary>What the copies of the debit note screen (Debitos, VentasActivoFijoFE...) build alike.</summary>
Partial Module Pantallas

    ''' <summary>The note's lines (detVentas): what MakeDataSet and MakeDataSet_Debitos write and SentVentas.Ventas.insertar reads.</summary>
    Public Function LineasNota() As DataTable
        Dim detVentas As New DataTable("detVentas")
        detVentas.Columns.Add("Lin", GetType(Long))
        detVentas.Columns.Add("CodProducto", GetType(Long))
        detVentas.Columns.Add("CodMoneda", GetType(Long))
        detVentas.Columns.Add("Eliminado", GetType(Short))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "DescuentoLinea", "Exenta", "Gravada", "Iva", "PorIva", "PorDesc", "Descuento",
                                       "UltimoCosto", "precioventabruto", "precioventaneto", "precioventalista", "Costopromedio", "Porcencomi", "LINEAPEDIDO"}
            detVentas.Columns.Add(columna, GetType(String))
        Next
        Return detVentas
    End Function

End Module
End Namespace
