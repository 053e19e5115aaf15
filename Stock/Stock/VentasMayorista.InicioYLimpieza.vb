Namespace stock
''' <summary>
''' What the wholesale sales screen calls and its files do not hold, as its copies (VentasNetas,
''' VentasCaja) do it through Pantallas: its data classes made when it is created, its header and
''' line emptied, its bindings cleared, its buttons' two states, its lines' table, today's date.
''' </summary>
Partial Public Class VentasMayorista

    ''' <summary>Its data classes and lines' table first: the designer's settings already run its handlers.</summary>
    Public Sub New()
        sentFuncion = New Funcion.Funcion
        sentfuncion2 = New Funcion.Cadenas
        sentVentas = New SentVentas.Ventas
        sentPresupuesto = New SentPresupuestoVenta.PresupuestoVenta
        sentIva = New SentIva.Iva
        SentSaldoCliente = New SentSaldoCliente.SaldoCliente
        sentautorizacion = New SentAutorizacion.Autorizacion
        sentdetpc = New SentDetallePc.DetPc
        MakeTable()
        InitializeComponent()
        limpiar()
    End Sub

    ''' <summary>The header, totals, lines and instalments of the sale on screen: new empty tables.</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        dgDetalle.DataSource = Nothing
        myDataSet = New DataSet
        MakeTable()
        myDataSet2 = New DataSet
        MakeTableFpago()
        Estado = 0
        cuentacuota = 0
    End Sub

    ''' <summary>The line being entered.</summary>
    Private Sub limpiarDetalle()
        VaciarNota(Me, True)
        EstadoDetalle = 0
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

    ''' <summary>A new lines table: the sales lines' columns and the line's discount and price percentage that MakeDataSet writes.</summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        ColumnasLineasVenta(detVentas)
        detVentas.Columns.Add("DescuentoLinea", GetType(String))
        detVentas.Columns.Add("PorcenPrecio", GetType(String))
    End Sub

    ''' <summary>Today as dd/MM/yyyy.</summary>
    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

End Class
End Namespace
