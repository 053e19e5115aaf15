''' <summary>
''' The chickens' production that a transfer of balanced feed starts or updates (TransferenciasDetalle),
''' as the production transfers do it (TransferenciasProduccion).
''' </summary>
Partial Public Class TransferenciasBalanceado

    Public Function IniciarProduccionPollos(ByVal codTransferencias As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal SucursalDestino As Integer,
                                            ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable,
                                            ByVal iniciarProduccionPollo As Boolean, ByVal CODPOLLITO As Int64) As Boolean
        Return New TransferenciasProduccion().IniciarProduccionPollos(codTransferencias, codMoneda, codUsuario, codEmpresa, SucursalDestino, CodLote, fecha, cotizacion1, cotizacion2,
                                                                      detalles, iniciarProduccionPollo, CODPOLLITO)
    End Function

    Public Function IniciarProduccionPollosProductos(ByVal codTransferencias As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal SucursalDestino As Integer,
                                                     ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable,
                                                     ByVal iniciarProduccionPolloProductos As Boolean, ByVal CODPOLLITO As Int64, ByVal CODPOLLO As Int64) As Boolean
        Return New TransferenciasProduccion().IniciarProduccionPollosProductos(codTransferencias, codMoneda, codUsuario, codEmpresa, SucursalDestino, CodLote, fecha, cotizacion1,
                                                                               cotizacion2, detalles, iniciarProduccionPolloProductos, CODPOLLITO, CODPOLLO)
    End Function

    Public Function Produccion(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                               ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable,
                               ByVal actualizarProduccionBalanceado As Boolean, ByVal actualizarProduccionProducto As Boolean, ByVal CODPOLLITO As Long) As Boolean
        Return New TransferenciasProduccion().Produccion(codTransferencias, codMoneda, codUsuario, codEmpresa, codSucursal, CodLote, fecha, cotizacion1, cotizacion2, detalles,
                                                         actualizarProduccionBalanceado, actualizarProduccionProducto, CODPOLLITO)
    End Function

End Class
