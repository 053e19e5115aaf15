''' <summary>
''' What TransferenciasProduccion's screen calls for a transfer out of a production or into a
''' finished one: a product sent back from an open production (of chickens or of hens) comes off it
''' as Produccion/ProduccionGallina write a product into it, with the lines' quantities negative;
''' the chickens sent on from a finished production as the hens' are.
''' </summary>
Partial Public Class TransferenciasProduccion

    Public Function ProduccionDevolucion(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                                         ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable,
                                         ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean, ByVal CODPOLLITO As Long,
                                         ByVal CodLote As String) As Boolean
        Return Produccion(codTransferencias, codMoneda, codUsuario, codEmpresa, codSucursal, CodLote, fecha, cotizacion1, cotizacion2, Devueltos(detalles), True,
                          actualizarProduccionProducto, CODPOLLITO)
    End Function

    Public Function ProduccionGallinaDevolucion(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                ByVal codSucursal As Integer, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                                ByVal detalles As DataTable, ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean,
                                                ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLote As String) As Boolean
        Return ProduccionGallina(codTransferencias, codMoneda, codUsuario, codEmpresa, codSucursal, CodLote, fecha, cotizacion1, cotizacion2, Devueltos(detalles), True,
                                 actualizarProduccionProducto, CODPOLLITO, CODPOLLO)
    End Function

    Public Function ActualizarProduccionFinalizada(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                   ByVal SucursalOrigen As Integer, ByVal SucursalDestino As Integer, ByVal fecha As String, ByVal cotizacion1 As String,
                                                   ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal actualizarProduccionProducto As Boolean,
                                                   ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLoteOrigen As String, ByVal CodLoteDestino As String) As Boolean
        Return ActualizarFinalizada("PRODUCCIONPOLLO", codTransferencias, codMoneda, codUsuario, codEmpresa, SucursalOrigen, SucursalDestino, fecha, cotizacion1, cotizacion2,
                                    detalles, actualizarProduccionProducto, CODPOLLITO, CODPOLLO, CodLoteOrigen, CodLoteDestino)
    End Function

    ''' <summary>The transfer's lines with their quantities negative (what leaves the production).</summary>
    Private Shared Function Devueltos(ByVal detalles As DataTable) As DataTable
        Dim lineas As DataTable = detalles.Copy
        For Each fila As DataRow In lineas.Rows
            If fila.RowState <> DataRowState.Deleted Then fila("Cantidad") = -CDec(fila("Cantidad"))
        Next
        Return lineas
    End Function

End Class
