Imports System.Data.SqlClient

Partial Public Class Transferencias

    ''' <summary>The transfer that a voided sale generated, deleted with its stock given back as Eliminar does (Anulación de Venta Electrónica).</summary>
    Public Function EliminarAut(ByVal codtransferencias As Int64, ByVal detalles As DataTable, ByVal sucursalorigen As Int64, ByVal sucursaldestino As Int64, ByVal codusuario As Int64,
                                ByVal codempresa As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipocomprobante As Int64, ByVal codmoneda As Int64,
                                ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean
        Return Eliminar(codtransferencias, detalles, sucursalorigen, sucursaldestino, codusuario, codempresa, cotizacion1, cotizacion2, tipocomprobante, codmoneda, fecha, numero, importe)
    End Function

    ''' <summary>
    ''' Apertura de Inventario: a transfer not yet received by the branch is received by the system
    ''' (ACEPTADO 1, confirmed now): the goods enter the branch's stock. Returns the transfer's
    ''' code, 0 when it could not be received.
    ''' </summary>
    Public Function Insertar_Confirmacion_Obligado(ByVal codTransferencia As Object, ByVal detalles As DataTable, ByVal codSucursal As Object, ByVal fecha As Object) As Long
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            Dim comando As New SqlCommand("UPDATE TRANFERENCIA SET ACEPTADO = 1, FECHACONFIRMACION = GETDATE(), SISTEMA = 1 WHERE CODTRANSFERENCIA = @CODIGO AND ISNULL(ACEPTADO, 0) = 0", cn, trans)
            comando.Parameters.AddWithValue("@CODIGO", CLng(Val(codTransferencia & "")))
            If comando.ExecuteNonQuery() = 0 Then
                trans.Rollback()
                Return 0
            End If
            trans.Commit()
            Return CLng(Val(codTransferencia & ""))
        Catch ex As Exception
            trans.Rollback()
            Return 0
        Finally
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' The transfer of the automatic replenishment from the branch to the destination (the
    ''' warehouse or a branch), with the lines of the replenishment (Codproducto, Cantidad and their
    ''' costs), numbered by the replenishment's shipment, through Insertar. Its code, 0 on failure.
    ''' </summary>
    Public Function InsertarTransferenciaAutRepComp(ByVal codigo As Long, ByVal origen As Int64, ByVal envio As Long, ByVal comprobante As String, ByVal fecha As String,
                                                    ByVal codMoneda As Int64, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codEmpresa As Int64, ByVal codUsuario As Int64,
                                                    ByVal detalles As DataTable, ByVal ip As String, ByVal importe As Object, ByVal observacion As String, ByVal tipoRemision As String,
                                                    ByVal responsable As Object, ByVal destino As Int64, ByVal deposito As Object) As Int64
        Return Insertar(origen, destino, CLng(Val(comprobante)), CStr(envio), fecha, codMoneda, cotizacion1, cotizacion2, codEmpresa, codUsuario, detalles, ip, CStr(importe),
                        observacion, tipoRemision, "", "", "", "", "", ip, "")
    End Function

    ''' <summary>
    ''' Ajustes de Giros Tigo: the money-transfer sales of the branch (origen) that no transfer covers
    ''' yet (condicion on V: the dates and the voucher), a row a sale line with its currency, rates,
    ''' product, costs and quantity. An open reader; closing it closes its connection.
    ''' </summary>
    Public Function ObtenerGiros(ByVal origen As Object, ByVal condicion As String, ByVal codEmpresa As Long) As SqlDataReader
        Return Lector("SELECT V.CODVENTA, V.CODSUCURSAL, V.CODMONEDA, ISNULL(V.COTIZACION1, 1) AS COTIZACION1, ISNULL(V.COTIZACION2, 1) AS COTIZACION2, D.CODPRODUCTO, " &
            "ISNULL(D.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, ISNULL(D.COSTOULTIMO, 0) AS COSTOULTIMO, D.CANTIDADVENTA AS CANTIDAD FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA " &
            "WHERE V.CODEMPRESA = @EMPRESA AND V.CODSUCURSAL = @ORIGEN AND V.CODTRANSFERENCIA IS NULL AND ISNULL(V.ESTADO, 0) = 0 " & condicion & " ORDER BY V.CODVENTA, D.LINEANUMERO",
            "@EMPRESA", codEmpresa, "@ORIGEN", CLng(Val(origen & "")))
    End Function

    ''' <summary>The sales of ObtenerGiros (the branch and condicion) take the transfer that now covers them.</summary>
    Public Sub ActualizarCodigo(ByVal origen As Object, ByVal condicion As String, ByVal codTransferencia As Long, ByVal codSucursal As Long, ByVal codEmpresa As Long)
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Try
            Dim comando As New SqlCommand("UPDATE V SET CODTRANSFERENCIA = @TRANSFERENCIA FROM VENTAS V WHERE V.CODEMPRESA = @EMPRESA AND V.CODSUCURSAL = @SUCURSAL AND V.CODTRANSFERENCIA IS NULL " & condicion, cn)
            comando.Parameters.AddWithValue("@TRANSFERENCIA", codTransferencia)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            comando.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            comando.ExecuteNonQuery()
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The transfers that covered the money-transfer sales from the branch to the destination between
    ''' the dates (of the voucher, when given), a row a line, to delete them again. An open reader.
    ''' </summary>
    Public Function RecuperarGiros(ByVal origen As Object, ByVal destino As Object, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codComprobante As Object) As SqlDataReader
        Return Lector("SELECT T.CODTRANSFERENCIA AS CODTRANSFERENCIAS, RTRIM(T.NUMTRANSFERENCIA) AS NUMTRANSFERENCIA, T.CODSUCURSAL, ISNULL(D.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, " &
            "ISNULL(D.COSTOULTIMO, 0) AS COSTOULTIMO, D.CANTIDADTRANFERENCIA AS CANTIDAD FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA " &
            "WHERE EXISTS (SELECT 1 FROM VENTAS V WHERE V.CODTRANSFERENCIA = T.CODTRANSFERENCIA AND V.CODSUCURSAL = @ORIGEN) AND T.SUCURSALDESTINO = @DESTINO " &
            "AND T.FECHATRANSFERENCIA >= CAST(@DESDE AS DATETIME) AND T.FECHATRANSFERENCIA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) " &
            "AND (@COMPROBANTE = 0 OR T.CODCOMPROBANTE = @COMPROBANTE) ORDER BY T.CODTRANSFERENCIA",
            "@ORIGEN", CLng(Val(origen & "")), "@DESTINO", CLng(Val(destino & "")), "@DESDE", fechaDesde, "@HASTA", fechaHasta, "@COMPROBANTE", CLng(Val(codComprobante & "")))
    End Function

    ''' <summary>
    ''' Insertar as the money-transfer adjustments call it: the cards, ESN and SIM lines and the
    ''' suggested number go with the transfer of another version; the quantity and the description are
    ''' its importe and observation here.
    ''' </summary>
    Public Function Insertar(ByVal SucursalOrigen As Int64, ByVal SucursalDestino As Int64, ByVal TipoComprobante As Int64, ByVal NumeroComprobante As String, ByVal Fecha As String,
                             ByVal CodMoneda As Int64, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Int64, ByVal CodUsuario As Int64,
                             ByVal detalles As DataTable, ByVal ip As String, ByVal tarjetas As DataTable, ByVal esn As DataTable, ByVal simcard As DataTable,
                             ByVal numeroSugerido As String, ByVal importe As String, ByVal imprimir As Boolean, ByVal Observacion As String) As Int64
        Return Insertar(SucursalOrigen, SucursalDestino, TipoComprobante, NumeroComprobante, Fecha, CodMoneda, Cotizacion1, Cotizacion2, CodEmpresa, CodUsuario, detalles, ip, importe,
                        Observacion, "", "", "", "", "", "", ip, "")
    End Function

    Private Shared Function Lector(ByVal consulta As String, ByVal ParamArray valores() As Object) As SqlDataReader
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Dim comando As New SqlCommand(consulta, cn)
        For i As Integer = 0 To valores.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
        Next
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function


    ''' <summary>
    ''' The TPY cards of a product whose numbers lie between desde and hasta (as text of one length)
    ''' in stock (ESTADO 0) in the branch: with modo 0 a row a card (CODIGO, CODPRODUCTO, NUMTPY,
    ''' CANTIDAD 1), as a transfer lists them; with any other modo one row with their count (CANTIDAD).
    ''' </summary>
    Public Function CargarTarjetas(ByVal codProducto As Long, ByVal desde As String, ByVal hasta As String, ByVal codSucursal As Long, ByVal modo As Integer) As SqlDataReader
        Dim filtro As String = " FROM TPYSTOCK WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND ISNULL(ESTADO, 0) = 0 " &
                               "AND LEN(RTRIM(NUMPTY)) = LEN(@DESDE) AND RTRIM(NUMPTY) BETWEEN @DESDE AND @HASTA"
        Return Lector(If(modo = 0, "SELECT CODTPY AS CODIGO, CODPRODUCTO, RTRIM(NUMPTY) AS NUMTPY, 1 AS CANTIDAD" & filtro & " ORDER BY NUMPTY", "SELECT COUNT(*) AS CANTIDAD" & filtro),
                      "@PRODUCTO", codProducto, "@SUCURSAL", codSucursal, "@DESDE", If(desde, "").Trim, "@HASTA", If(hasta, "").Trim)
    End Function

End Class
