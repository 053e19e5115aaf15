Imports System.Data.SqlClient

''' <summary>
''' The transactions between cost centres of the Transacciones screen (issue 25): a document
''' (TRANSACCION) from one centre to another, in a currency, and its lines (TRANSACCIONDETALLE: the
''' product, its quantity, its account and amount), saved in one transaction and audited.
''' </summary>
Partial Public Class Transferencias

    ''' <summary>A new transaction under the next code, which it returns (0 when nothing was saved).</summary>
    Public Function InsertarTransaccion(ByVal centroOrigen As Object, ByVal centroDestino As Object, ByVal codComprobante As Object, ByVal numero As String, ByVal fecha As String,
                                        ByVal codMoneda As Object, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codEmpresa As Long, ByVal codUsuario As Long,
                                        ByVal detalles As DataTable, ByVal ip As String, ByVal total As String, ByVal codSucursal As Long) As Long
        Dim codigo As Long = 0
        If Not funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "SELECT ISNULL(MAX(CODTRANSACCION), 0) + 1 FROM TRANSACCION"
                                         codigo = CLng(comando.ExecuteScalar())
                                         comando.CommandText = "INSERT INTO TRANSACCION (CODTRANSACCION, CODCENTROORIGEN, CODCENTRODESTINO, CODCOMPROBANTE, NUMTRANSACCION, FECHATRANSACCION, " &
                                             "CODMONEDA, COTIZACION1, COTIZACION2, TOTAL, CODEMPRESA, CODSUCURSAL, CODUSUARIO, FECGRA) VALUES (@CODIGO, @ORIGEN, @DESTINO, @COMPROBANTE, " &
                                             "@NUMERO, @FECHA, @MONEDA, @COTIZACION1, @COTIZACION2, @TOTAL, @EMPRESA, @SUCURSAL, @USUARIO, GETDATE())"
                                         Transaccion(comando, codigo, centroOrigen, centroDestino, codComprobante, numero, fecha, codMoneda, cotizacion1, cotizacion2, total, codEmpresa, codSucursal, codUsuario)
                                         comando.ExecuteNonQuery()
                                         LineasTransaccion(comando, codigo, detalles)
                                         Call New SentAuditoria.Auditoria().InsertarTabla("Transacciones", numero, fecha, 1, 0, 0, codUsuario, codEmpresa, comando)
                                         Return True
                                     End Function) Then Return 0
        Return codigo
    End Function

    ''' <summary>The transaction takes the screen's header and lines.</summary>
    Public Function ModificarTransaccion(ByVal codigo As Object, ByVal codMoneda As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal centroOrigen As Object,
                                         ByVal centroDestino As Object, ByVal codComprobante As Object, ByVal numero As String, ByVal fecha As String, ByVal cotizacion1 As String,
                                         ByVal cotizacion2 As String, ByVal total As String, ByVal detalles As DataTable, ByVal codSucursal As Long) As Boolean
        Return funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "UPDATE TRANSACCION SET CODCENTROORIGEN = @ORIGEN, CODCENTRODESTINO = @DESTINO, CODCOMPROBANTE = @COMPROBANTE, " &
                                             "NUMTRANSACCION = @NUMERO, FECHATRANSACCION = @FECHA, CODMONEDA = @MONEDA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, TOTAL = @TOTAL, " &
                                             "CODSUCURSAL = @SUCURSAL, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODTRANSACCION = @CODIGO AND CODEMPRESA = @EMPRESA " &
                                             "DELETE FROM TRANSACCIONDETALLE WHERE CODTRANSACCION = @CODIGO"
                                         Transaccion(comando, CLng(Val(codigo & "")), centroOrigen, centroDestino, codComprobante, numero, fecha, codMoneda, cotizacion1, cotizacion2, total, codEmpresa, codSucursal, codUsuario)
                                         comando.ExecuteNonQuery()
                                         LineasTransaccion(comando, CLng(Val(codigo & "")), detalles)
                                         Call New SentAuditoria.Auditoria().InsertarTabla("Transacciones", numero, fecha, 0, 1, 0, codUsuario, codEmpresa, comando)
                                         Return True
                                     End Function)
    End Function

    ''' <summary>The transaction goes with its lines.</summary>
    Public Function EliminarTransaccion(ByVal codigo As Object, ByVal detalles As DataTable, ByVal centroOrigen As Object, ByVal centroDestino As Object, ByVal codUsuario As Long,
                                        ByVal codEmpresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codComprobante As Object, ByVal codProducto As Object,
                                        ByVal fecha As String, ByVal numero As String, ByVal total As String) As Boolean
        Return funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "DELETE FROM TRANSACCIONDETALLE WHERE CODTRANSACCION = @CODIGO DELETE FROM TRANSACCION WHERE CODTRANSACCION = @CODIGO AND CODEMPRESA = @EMPRESA"
                                         comando.Parameters.AddWithValue("@CODIGO", Val(codigo & ""))
                                         comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
                                         comando.ExecuteNonQuery()
                                         comando.Parameters.Clear()
                                         Call New SentAuditoria.Auditoria().InsertarTabla("Transacciones", numero, fecha, 0, 0, 1, codUsuario, codEmpresa, comando)
                                         Return True
                                     End Function)
    End Function

    ''' <summary>The codes of the company's transactions, in order.</summary>
    Public Function DsRecorrerCodigoTransaccion(ByVal codEmpresa As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT CODTRANSACCION FROM TRANSACCION WHERE CODEMPRESA = @EMPRESA ORDER BY CODTRANSACCION", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The transaction with its centres, voucher type and currency (number and description), its date as dd/mm/yyyy and its user.</summary>
    Public Function DsRecorrerDescripciontTransaccion(ByVal codigo As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT T.CODTRANSACCION, T.CODCENTROORIGEN, RTRIM(CO.NUMCENTRO) AS NUMCENTROORIGEN, RTRIM(CO.DESCENTRO) AS DESCENTROORIGEN, " &
            "T.CODCENTRODESTINO, RTRIM(CD.NUMCENTRO) AS NUMCENTRODESTINO, RTRIM(CD.DESCENTRO) AS DESCENTRODESTINO, T.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
            "RTRIM(T.NUMTRANSACCION) AS NUMTRANSACCION, CONVERT(VARCHAR(10), T.FECHATRANSACCION, 103) AS FECHATRANSACCION, T.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
            "RTRIM(M.DESMONEDA) AS DESMONEDA, T.COTIZACION1, T.COTIZACION2, T.TOTAL, RTRIM(ISNULL(U.DESUSUARIO, '')) AS USUARIO FROM TRANSACCION T " &
            "LEFT JOIN CENTROCOSTO CO ON CO.CODCENTRO = T.CODCENTROORIGEN LEFT JOIN CENTROCOSTO CD ON CD.CODCENTRO = T.CODCENTRODESTINO " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = T.CODMONEDA " &
            "LEFT JOIN USUARIO U ON U.CODUSUARIO = T.CODUSUARIO WHERE T.CODTRANSACCION = @CODIGO", "@CODIGO", codigo)
    End Function

    ''' <summary>The transaction's lines in their order: the product (code, barcode, description), quantity, account and amount.</summary>
    Public Function DsRecorrerDetalleTransaccion(ByVal codigo As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT D.LINEANUMERO, D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, " &
            "RTRIM(ISNULL(D.CUENTACONTABLE, '')) AS CUENTACONTABLE, D.TOTAL FROM TRANSACCIONDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE D.CODTRANSACCION = @CODIGO ORDER BY D.LINEANUMERO", "@CODIGO", codigo)
    End Function

    Private Shared Sub Transaccion(ByVal comando As SqlCommand, ByVal codigo As Long, ByVal centroOrigen As Object, ByVal centroDestino As Object, ByVal codComprobante As Object,
                                   ByVal numero As String, ByVal fecha As String, ByVal codMoneda As Object, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                   ByVal total As String, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codUsuario As Long)
        comando.Parameters.Clear()
        comando.Parameters.AddWithValue("@CODIGO", codigo)
        comando.Parameters.AddWithValue("@ORIGEN", Val(centroOrigen & ""))
        comando.Parameters.AddWithValue("@DESTINO", Val(centroDestino & ""))
        comando.Parameters.AddWithValue("@COMPROBANTE", Val(codComprobante & ""))
        comando.Parameters.AddWithValue("@NUMERO", If(numero, "").Trim)
        comando.Parameters.AddWithValue("@FECHA", CDate(fecha))
        comando.Parameters.AddWithValue("@MONEDA", Val(codMoneda & ""))
        comando.Parameters.AddWithValue("@COTIZACION1", Val(cotizacion1 & ""))
        comando.Parameters.AddWithValue("@COTIZACION2", Val(cotizacion2 & ""))
        comando.Parameters.AddWithValue("@TOTAL", Val(total & ""))
        comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        comando.Parameters.AddWithValue("@SUCURSAL", codSucursal)
        comando.Parameters.AddWithValue("@USUARIO", codUsuario)
    End Sub

    ''' <summary>The lines of detalles (Cantidad and Total as the screen shows them, in the session's culture).</summary>
    Private Shared Sub LineasTransaccion(ByVal comando As SqlCommand, ByVal codigo As Long, ByVal detalles As DataTable)
        comando.CommandText = "INSERT INTO TRANSACCIONDETALLE (CODTRANSACCION, LINEANUMERO, CODPRODUCTO, CANTIDAD, CUENTACONTABLE, TOTAL) VALUES (@CODIGO, @LINEA, @PRODUCTO, @CANTIDAD, @CUENTA, @TOTAL)"
        Dim linea As Integer = 0
        For Each fila As DataRow In detalles.Rows
            If fila.RowState = DataRowState.Deleted Then Continue For
            linea += 1
            Dim cantidad, total As Decimal
            Decimal.TryParse(fila("Cantidad") & "", cantidad)
            Decimal.TryParse(fila("Total") & "", total)
            comando.Parameters.Clear()
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@LINEA", linea)
            comando.Parameters.AddWithValue("@PRODUCTO", Val(fila("CodProducto") & ""))
            comando.Parameters.AddWithValue("@CANTIDAD", cantidad)
            comando.Parameters.AddWithValue("@CUENTA", fila("Cuentacontable") & "")
            comando.Parameters.AddWithValue("@TOTAL", total)
            comando.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>
    ''' The transfer goes back to be sent again to the authority: its signed document, CDC and
    ''' answer are cleared, so that the next send builds them anew.
    ''' </summary>
    Public Function RegenerarXMLTransf(ByVal codTransferencia As Long, ByVal codEmpresa As Long) As Boolean
        funcion.EjecutarConParametros("UPDATE TRANFERENCIA SET XML_FIRMADO = NULL, CDC = NULL, KUDE = NULL, ESTADOSET = NULL WHERE CODTRANSFERENCIA = @CODIGO AND CODEMPRESA = @EMPRESA",
                                      "@CODIGO", codTransferencia, "@EMPRESA", codEmpresa)
        Return True
    End Function

    ''' <summary>The authority's answer on the transfer: its printed form (KUDE), the operation, the CDC, the signed document and its state.</summary>
    Public Function UpdateTransfElectronica(ByVal codTransferencia As Long, ByVal kude As String, ByVal idElectronica As Long, ByVal cdc As String, ByVal xmlFirmado As String,
                                            ByVal estado As Integer) As Boolean
        funcion.EjecutarConParametros("UPDATE TRANFERENCIA SET KUDE = @KUDE, ID_ELECTRONICA = @ID, CDC = @CDC, XML_FIRMADO = @XML, ESTADOELECTRONICO = @ESTADO WHERE CODTRANSFERENCIA = @CODIGO",
                                      "@KUDE", If(kude, ""), "@ID", idElectronica, "@CDC", If(cdc, ""), "@XML", If(xmlFirmado, ""), "@ESTADO", estado, "@CODIGO", codTransferencia)
        Return True
    End Function

End Class
