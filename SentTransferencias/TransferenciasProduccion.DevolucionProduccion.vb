''' <summary>
''' What TransferenciasProduccion's screen calls for a transfer out of a production or into a
''' finished one, which the other version of the class (DralaVo.TransferenciasProduccion) holds: a
''' product sent back from an open chickens' or hens' production, the chickens sent on from a
''' finished production.
''' </summary>
Partial Public Class TransferenciasProduccion

    Public Function ProduccionDevolucion(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                                         ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable,
                                         ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean, ByVal CODPOLLITO As Long,
                                         ByVal CodLote As String) As Boolean
        Return New Global.DralaVo.TransferenciasProduccion().ProduccionDevolucion(codTransferencias, codMoneda, codUsuario, codEmpresa, codSucursal, fecha, cotizacion1, cotizacion2,
                                                                                  detalles, actualizarProduccionBalanceado, actualizarProduccionProducto, CODPOLLITO, CodLote)
    End Function

    Public Function ProduccionGallinaDevolucion(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                ByVal codSucursal As Integer, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                                ByVal detalles As DataTable, ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean,
                                                ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLote As String) As Boolean
        Return New Global.DralaVo.TransferenciasProduccion().ProduccionGallinaDevolucion(codTransferencias, codMoneda, codUsuario, codEmpresa, codSucursal, fecha, cotizacion1,
                                                                                         cotizacion2, detalles, actualizarProduccionBalanceado, actualizarProduccionProducto,
                                                                                         CODPOLLITO, CODPOLLO, CodLote)
    End Function

    Public Function ActualizarProduccionFinalizada(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                   ByVal SucursalOrigen As Integer, ByVal SucursalDestino As Integer, ByVal fecha As String, ByVal cotizacion1 As String,
                                                   ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal actualizarProduccionProducto As Boolean,
                                                   ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLoteOrigen As String, ByVal CodLoteDestino As String) As Boolean
        Return New Global.DralaVo.TransferenciasProduccion().ActualizarProduccionFinalizada(codTransferencias, codMoneda, codUsuario, codEmpresa, SucursalOrigen, SucursalDestino,
                                                                                            fecha, cotizacion1, cotizacion2, detalles, actualizarProduccionProducto, CODPOLLITO,
                                                                                            CODPOLLO, CodLoteOrigen, CodLoteDestino)
    End Function

End Class
