Namespace Stock
''' <summary>
''' A restaurant table as the table screens (MesaDetalle, MesaDetalleRapida, DetalleMesaRapida2,
''' MesaFactura) pass it on: the table is a customer (ClienteCodigo), and its open estimate
''' (Presupuesto) holds what it has ordered, with the waiter (Mozo) and times that SentMesa.Mesa
''' reads from it. A table with no open estimate (Presupuesto 0) is free.
''' </summary>
Public Class DetalleMesa
    Public Property NombreMesa As String = ""
    Public Property ClienteCodigo As Long
    Public Property ClienteDescripcion As String = ""
    Public Property Presupuesto As Long
    Public Property Mozo As String = ""
    Public Property TiempoInicial As Date
    Public Property TiempoUltimoConsumo As Date

    Private totalConsumo As Decimal
    Private totalConsumoPendiente As Decimal

    ''' <summary>
    ''' True while the table is free: it has no open estimate yet, so the detail screen asks for a
    ''' waiter and opens one.
    ''' </summary>
    Public Function getEstado() As Boolean
        Return Presupuesto = 0
    End Function

    Public Sub setTotalConsumo(ByVal importe As Decimal)
        totalConsumo = importe
    End Sub

    Public Sub setTotalConsumoPendiente(ByVal importe As Decimal)
        totalConsumoPendiente = importe
    End Sub

    ''' <summary>
    ''' The table that is the customer codCliente, with its open estimate (if any), waiter, times and
    ''' totals read through SentMesa.Mesa, as the table screens show it.
    ''' </summary>
    Public Shared Function DeCliente(ByVal codCliente As Long) As DetalleMesa
        Dim mesa As New SentMesa.Mesa
        Dim dm As New DetalleMesa With {.ClienteCodigo = codCliente}
        dm.NombreMesa = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Str(codCliente), EmpCodigo)
        dm.ClienteDescripcion = funcion.Descripcion_Tabla("NOMBRE", "CLIENTES", "CODCLIENTE", Str(codCliente), EmpCodigo)
        dm.Presupuesto = mesa.getPresupuestoCodigo(codCliente)
        dm.Mozo = mesa.getMozo(dm.Presupuesto)
        dm.TiempoInicial = mesa.getTiempoInicial(dm.Presupuesto)
        dm.TiempoUltimoConsumo = mesa.getTiempoUltimoConsumo(dm.Presupuesto)
        dm.setTotalConsumoPendiente(mesa.getTotalConsumoPendiente(dm.Presupuesto))
        dm.setTotalConsumo(mesa.getTotalConsumo(dm.Presupuesto))
        Return dm
    End Function
End Class
End Namespace
