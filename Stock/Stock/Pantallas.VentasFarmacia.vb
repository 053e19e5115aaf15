Namespace Stock
''' <summary>What the pharmacy and manual sale screens (VentasFarmacia, VentasFarmaciaManuales, VentasManual) build alike.</summary>
Partial Module Pantallas

    ''' <summary>
    ''' Their sale's lines: the note's (LineasNota), and the product whose social support a
    ''' discount line belongs to (CodProductoApoyo), which MakeDataSet writes and filters on.
    ''' </summary>
    Public Function LineasVentaFarmacia() As DataTable
        Dim lineas As DataTable = LineasNota()
        lineas.Columns.Add("CodProductoApoyo", GetType(Long))
        Return lineas
    End Function

    ''' <summary>The sale's adjustments (detAjustes): the lines sent to a cost centre (VENTASAJUSTE).</summary>
    Public Function AjustesVenta() As DataTable
        Dim ajustes As New DataTable("detAjustes")
        ajustes.Columns.Add("CODPRODUCTO", GetType(Long))
        ajustes.Columns.Add("CODCENTRO", GetType(Long))
        Return ajustes
    End Function

End Module
End Namespace
