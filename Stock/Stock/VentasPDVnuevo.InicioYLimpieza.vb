Namespace Stock
''' <summary>
''' What the point-of-sale screen (a copy of the sale-with-collection screen VentasCobro) calls and its
''' files do not hold, as VentasCobro keeps it: its start joined to its Load (its tables made, a new
''' sale), its header and line cleared, its bindings cleared and its buttons' two states (Pantallas),
''' its lines' table.
''' </summary>
Partial Public Class VentasPDVnuevo

    ''' <summary>The screen opens on a new sale, with its lines', instalments' and payments' tables made and its settings and price priority read.</summary>
    Private Sub VentasPDVnuevo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MakeTable()
        MakeTableFpago()
        MakeTableFormaCobro() : MakeTableCheque() : MakeTableTarjeta() : MakeTableNotaCredito()
        MoverLinea(TextBox9, False)
        CargarDatos = True
        Configuraciones()
        OrdenPrioridad()
        Nuevo()
    End Sub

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

    ''' <summary>The sale's lines (Pantallas.LineasNota) with the price list and the package's costs and quantity that MakeDataSet writes.</summary>
    Private Sub MakeTable()
        detVentas = LineasNota()
        For Each columna As String In {"codlista", "numlista", "ultimocostopaquete", "costopppaquete", "CantPaquete"}
            detVentas.Columns.Add(columna, GetType(String))
        Next
    End Sub

End Class
End Namespace
