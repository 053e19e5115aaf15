Namespace Stock
''' <summary>
''' What the Tigre sales screen (VentasNetas' copy) calls and its files do not hold, as its nearest built copy
''' (PresupuestoVenta2) and the document screens do it: its boxes and line emptied, its bindings
''' cleared, its buttons' two states, its lines' table, today's date, the machine and second printer
''' of the voucher.
''' </summary>
Partial Public Class VentasTigre

    ''' <summary>The machine whose voucher row numbers the sale (IpMaquina, or IpMaquina2 for the second voucher).</summary>
    Dim IpMaquinafinal As String
    ''' <summary>The second printer of that voucher row (DETPC.IMPRESORA2).</summary>
    Dim nomImpresora2 As String

    ''' <summary>The state of the line being entered: Default, a new line (EstadoDetalle 0).</summary>
    Private Enum Estados
        [Default] = 0
    End Enum

    Private Sub limpiar()
        Pantallas.VaciarNota(Me, False)
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
    End Sub

    Private Sub limpiarDetalle()
        Pantallas.VaciarNota(Me, True)
        EstadoDetalle = 0
    End Sub

    Private Sub LimpiarDatabinds()
        Pantallas.SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        Pantallas.SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Pantallas.Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Pantallas.Botones(Me, False)
    End Sub

    Private Sub MakeTable()
        Pantallas.ColumnasLineasVenta(detVentas)
    End Sub

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

End Class
End Namespace
