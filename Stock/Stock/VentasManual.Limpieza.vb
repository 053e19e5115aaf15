Namespace Stock
''' <summary>
''' What this sale screen calls and its files do not hold, as its copies (VentasCaja, the debit
''' note screens) do it through Pantallas: its header and line cleared, its bindings cleared,
''' its buttons' two states, its lines' and adjustments' tables, and the data
''' classes that hold its orders not covered and its quotes.
''' </summary>
Partial Public Class VentasManual

    ''' <summary>The orders not covered (another version of the sales' data class holds them) and the quotes a sale is made from.</summary>
    Private sentVentasAut As New SentVentasAut.Form1
    Private sentPresupuestos As New sentVentasDistribuidora.VentasDistribuidora
    ''' <summary>The customers' records at each branch (the record number it asks for).</summary>
    Private sentFichas As New SentClientesFichas.ClientesFichas

    ''' <summary>The header, totals, lines and instalments of the sale on screen.</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        MakeTable()
        detCobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        Estado = 0
    End Sub

    ''' <summary>The line being entered.</summary>
    Private Sub limpiarDetalle()
        VaciarNota(Me, True)
        EstadoDetalle = 0
        Linea = 0
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    ''' <summary>The sale's lines, and the social supports they take up (apoyos, by CodApoyo).</summary>
    Private Sub MakeTable()
        detVentas = LineasVentaFarmacia()
        apoyos = New DataTable("apoyos")
        apoyos.Columns.Add("CodApoyo", GetType(Long))
    End Sub

    Private Sub MakeTableAjuste()
        detAjustes = AjustesVenta()
    End Sub

End Class
End Namespace
