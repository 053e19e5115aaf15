Namespace Stock
''' <summary>
''' What the cash sale screen (a copy of the debit note screens) calls and its files do not hold, as
''' those screens do it (Pantallas): its captions, its header and its line cleared, its bindings
''' cleared, its buttons' two states, and today's date as its boxes take it.
''' </summary>
Partial Public Class VentasCaja

    Private Sub Texto()
        SinRotulos(Me)
    End Sub

    ''' <summary>The header, totals, lines and instalments of the sale on screen (Pantallas.VaciarNota).</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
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

    ''' <summary>Today as dd/MM/yyyy.</summary>
    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

End Class
End Namespace
