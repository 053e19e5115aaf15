Namespace Stock
''' <summary>
''' What the sales screen of the two warehouses (VentasLX, a copy of the debit note screens) calls and its
''' files do not hold, as its copies do it (Pantallas): its header and line cleared, its bindings cleared,
''' its buttons' two states, and its lines' table with the warehouse (suc) and the quantities authorized
''' beyond the stock that its lines carry.
''' </summary>
Partial Public Class VentasLX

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

    ''' <summary>The lines' table (Pantallas.LineasNota) with the line's warehouse and its quantities authorized and pending.</summary>
    Private Sub MakeTable()
        detVentas = LineasNota()
        For Each columna As String In {"suc", "CantAuto", "AutoPor", "CantidadPendiente"}
            detVentas.Columns.Add(columna, GetType(String))
        Next
    End Sub

End Class
End Namespace
