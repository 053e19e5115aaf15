''' <summary>
''' The hens' production (PRODUCCIONGALLINA and its lines), which the screens Producción actual and
''' finalizada de Gallinas keep as the chickens' one is kept: each *Gallina member runs the chickens'
''' member on the hens' tables.
''' </summary>
Partial Public Class ProduccionPollo

    ''' <summary>The production's table (its lines are this name and DETALLE): the chickens' unless a hens' member is running.</summary>
    Private tablaProduccion As String = "PRODUCCIONPOLLO"

    Private Function EnGallinas(Of T)(ByVal accion As Func(Of T)) As T
        tablaProduccion = "PRODUCCIONGALLINA"
        Try
            Return accion()
        Finally
            tablaProduccion = "PRODUCCIONPOLLO"
        End Try
    End Function

    Public Function DsProduccionActualGallina(ByVal codProduccion As Long) As DataTable
        Return EnGallinas(Function() DsProduccionActual(codProduccion))
    End Function

    Public Function DsProduccionActualDetalleGallina(ByVal codProduccion As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As DataTable
        Return EnGallinas(Function() DsProduccionActualDetalle(codProduccion, CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarProduccionGallina(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String,
                                              ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() Eliminar(codProduccion, numProduccion, codSucursal, codsucLote, sucursal, codUsuario, codEmpresa, CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarDevolucionCompraGallina(ByVal codProduccion As Long, ByVal codDevolucionCompra As Long, ByVal cantidad As String, ByVal numProduccion As String,
                                                    ByVal codSucursal As Long, ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                    ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() EliminarDevolucionCompra(codProduccion, codDevolucionCompra, cantidad, numProduccion, codSucursal, sucursal, codUsuario, codEmpresa,
                                                              CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarGastoGallina(ByVal codProduccion As Long, ByVal codCompra As Long, ByVal numProduccion As String, ByVal codSucursal As Long, ByVal codsucLote As Long,
                                         ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() EliminarGasto(codProduccion, codCompra, numProduccion, codSucursal, codsucLote, sucursal, codUsuario, codEmpresa, CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarGastoTransferidoGallina(ByVal codProduccion As Long, ByVal codTransferencia As Long, ByVal numProduccion As String, ByVal codSucursal As Long,
                                                    ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                    ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() EliminarGastoTransferido(codProduccion, codTransferencia, numProduccion, codSucursal, codsucLote, sucursal, codUsuario, codEmpresa,
                                                              CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarMortandadGallina(ByVal codProduccion As Long, ByVal codAjuste As Long, ByVal cantidad As String, ByVal numProduccion As String, ByVal codSucursal As Long,
                                             ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long,
                                             ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() EliminarMortandad(codProduccion, codAjuste, cantidad, numProduccion, codSucursal, codsucLote, sucursal, codUsuario, codEmpresa, CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarAjustePositivoGallina(ByVal codProduccion As Long, ByVal codAjuste As Long, ByVal cantidad As String, ByVal numProduccion As String,
                                                  ByVal codSucursal As Long, ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long,
                                                  ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() EliminarAjustePositivo(codProduccion, codAjuste, cantidad, numProduccion, codSucursal, codsucLote, sucursal, codUsuario, codEmpresa,
                                                            CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarEnvioBalanceadoGallina(ByVal codProduccion As Long, ByVal codTransferencia As Long, ByVal numProduccion As String, ByVal codSucursal As Long,
                                                   ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                   ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() EliminarEnvioBalanceado(codProduccion, codTransferencia, numProduccion, codSucursal, codsucLote, sucursal, codUsuario, codEmpresa,
                                                             CODPOLLITO, CODPOLLO))
    End Function

    Public Function EliminarEnvioMataderoGallina(ByVal codProduccion As Long, ByVal codsuclote As Long, ByVal codTransferencia As Long, ByVal cantidad As String,
                                                 ByVal numProduccion As String, ByVal codSucursal As Long, ByVal sucursal As String, ByVal codUsuario As Long,
                                                 ByVal codEmpresa As Long, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Boolean
        Return EnGallinas(Function() EliminarEnvioMatadero(codProduccion, codsuclote, codTransferencia, cantidad, numProduccion, codSucursal, sucursal, codUsuario, codEmpresa,
                                                           CODPOLLITO, CODPOLLO))
    End Function

    Public Function ReestablecerProduccionGallina(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal codSucursal As Long, ByVal codsucLote As Long,
                                                  ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long,
                                                  ByVal CODPOLLO As Long, ByVal cantidad As String) As Boolean
        Return EnGallinas(Function() ReestablecerProduccion(codProduccion, numProduccion, codSucursal, codsucLote, sucursal, codUsuario, codEmpresa, CODPOLLITO, CODPOLLO, cantidad))
    End Function

    Public Function ReestablecerProduccionSinTransferenciaGallina(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal codUsuario As Long,
                                                                  ByVal codEmpresa As Long) As Boolean
        Return EnGallinas(Function() ReestablecerProduccionSinTransferencia(codProduccion, numProduccion, codUsuario, codEmpresa))
    End Function

    Public Function DevolverProduccionGallina(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal CODPOLLO As Long, ByVal CODPOLLITO As Long, ByVal cantidad As String,
                                              ByVal codSucursal As Long, ByVal sucursal As String, ByVal codsucLote As String, ByVal codUsuario As Long,
                                              ByVal codEmpresa As Long) As Boolean
        Return EnGallinas(Function() DevolverProduccion(codProduccion, numProduccion, CODPOLLO, CODPOLLITO, cantidad, codSucursal, sucursal, codsucLote, codUsuario, codEmpresa))
    End Function

    ''' <summary>The hens' production closed on the date of the process (FECHAFIN), audited.</summary>
    Public Function ProcesarGallinas(ByVal codProduccion As Long, ByVal numProduccion As String, ByVal fecha As String, ByVal sucursal As String, ByVal codUsuario As Long,
                                     ByVal codEmpresa As Long) As Boolean
        Return funcion.EjecutarAuditado("UPDATE PRODUCCIONGALLINA SET FECHAFIN = @FECHA WHERE CODPRODUCCION = @PRODUCCION", "Producción actual de Gallinas",
                                        "Producción Nº " & numProduccion, sucursal, 0, 1, 0, codUsuario, codEmpresa, "@FECHA", CDate(fecha), "@PRODUCCION", codProduccion)
    End Function

    ''' <summary>
    ''' A purchase of hens taken off the production: its quantity leaves the production and the
    ''' branch's stock of the lot, and its line goes, as a return's line is taken off the other way.
    ''' </summary>
    Public Function EliminarCompraGallina(ByVal codProduccion As Long, ByVal codCompra As Long, ByVal cantidad As Object, ByVal numProduccion As String, ByVal codSucursal As Long,
                                          ByVal codsucLote As Long, ByVal sucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal CODPOLLITO As Long,
                                          ByVal CODPOLLO As Long) As Boolean
        Return funcion.EjecutarAuditado("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = @SUCURSAL AND CODPRODUCTO = @PRODUCTO AND CODSUCLOTE = @LOTE " &
                                        "UPDATE PRODUCCIONGALLINA SET CANTIDADCOMPRADA = CANTIDADCOMPRADA - @CANTIDAD, CANTIDADACTUAL = CANTIDADACTUAL - @CANTIDAD WHERE CODPRODUCCION = @PRODUCCION " &
                                        "DELETE FROM PRODUCCIONGALLINADETALLE WHERE CODPRODUCCION = @PRODUCCION AND CODCOMPRA = @COMPRA",
                                        "Producción actual de Gallinas", "Producción Nº " & numProduccion, sucursal, 0, 0, 1, codUsuario, codEmpresa, "@CANTIDAD", CDec(cantidad),
                                        "@SUCURSAL", codSucursal, "@PRODUCTO", CODPOLLITO, "@LOTE", codsucLote, "@PRODUCCION", codProduccion, "@COMPRA", codCompra)
    End Function

End Class
