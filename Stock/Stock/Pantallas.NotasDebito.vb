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

    ''' <summary>
    ''' Binds the form's controls to the first row of datos' table "Table": each (control's name, property,
    ''' column) triple, as the copies' AsignarDataBindsBuscar bind a record before their bindings are cleared.
    ''' </summary>
    Public Sub Enlazar(ByVal pantalla As Form, ByVal datos As DataSet, ByVal ParamArray enlaces() As String)
        For i As Integer = 0 To enlaces.Length - 3 Step 3
            pantalla.Controls.Find(enlaces(i), True)(0).DataBindings.Add(New Binding(enlaces(i + 1), datos, "Table." & enlaces(i + 2)))
        Next
    End Sub

End Module
End Namespace
