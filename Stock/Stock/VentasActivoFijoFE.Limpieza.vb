Namespace Stock
''' <summary>
''' What the fixed-asset sale screen (a copy of the electronic debit note) calls and its files do
''' not hold, as that screen does it (Pantallas): its header and its line cleared, its bindings
''' cleared, its buttons' two states, and its lines' table.
''' </summary>
Partial Public Class VentasActivoFijoFE

    ''' <summary>The header, totals, lines and instalments of the sale on screen (Pantallas.VaciarNota).</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.DataSource = Nothing
        Estado = 0
        cuentacuota = 0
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

    Private Sub MakeTable()
        detVentas = LineasNota()
    End Sub

End Class
End Namespace
