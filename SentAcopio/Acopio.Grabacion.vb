Imports System.Data.SqlClient

''' <summary>
''' What Planilla de Acopio saves: a collection (ACOPIO) of the orders checked on it
''' (ACOPIODETALLE; each order marked PEDIDO.ACOPIO = 1 while it is in one) and the products that the
''' stock did not cover (ACOPIONOCUBIERTO), in one transaction; each change audited.
''' </summary>
Partial Public Class Acopio

    ''' <summary>
    ''' A new collection of the voucher type, branch, distributor (codVendedor) and driver, numbered
    ''' after the last of its voucher type, with the orders of pedidos whose ACOPIO is checked.
    ''' </summary>
    Public Function InsertarAcopio(ByVal codComprobante As Object, ByVal codSucursal As Object, ByVal ip As String, ByVal codVendedor As Object, ByVal fechaAcopio As String,
                                   ByVal pedidos As DataTable, ByVal numTipoComprobante As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                   ByVal codChofer As Object, ByVal noCubiertos As DataTable) As Boolean
        Return sentfuncion.EnTransaccion(Function(comando)
                                             comando.CommandText = "SELECT ISNULL(MAX(CODACOPIO), 0) + 1, (SELECT ISNULL(MAX(CAST(NUMACOPIO AS NUMERIC(18))), 0) + 1 FROM ACOPIO WHERE CODCOMPROBANTE = @COMPROBANTE) FROM ACOPIO"
                                             comando.Parameters.AddWithValue("@COMPROBANTE", Val(codComprobante & ""))
                                             Dim codigo As Long, numero As Long
                                             Using lector As SqlDataReader = comando.ExecuteReader()
                                                 lector.Read()
                                                 codigo = CLng(lector(0)) : numero = CLng(lector(1))
                                             End Using
                                             comando.CommandText = "INSERT INTO ACOPIO (CODACOPIO, NUMACOPIO, CODCOMPROBANTE, CODVENDEDOR, CODSUCURSAL, CODCHOFER, FECHAACOPIO, CODEMPRESA, CODUSUARIO, FECGRA) " &
                                                 "VALUES (@CODIGO, @NUMERO, @COMPROBANTE, @VENDEDOR, @SUCURSAL, @CHOFER, @FECHA, @EMPRESA, @USUARIO, GETDATE())"
                                             comando.Parameters.AddWithValue("@CODIGO", codigo)
                                             comando.Parameters.AddWithValue("@NUMERO", CStr(numero))
                                             comando.Parameters.AddWithValue("@VENDEDOR", Val(codVendedor & ""))
                                             comando.Parameters.AddWithValue("@SUCURSAL", Val(codSucursal & ""))
                                             comando.Parameters.AddWithValue("@CHOFER", Val(codChofer & ""))
                                             comando.Parameters.AddWithValue("@FECHA", CDate(fechaAcopio))
                                             comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
                                             comando.Parameters.AddWithValue("@USUARIO", codUsuario)
                                             comando.ExecuteNonQuery()
                                             Detalle(comando, codigo, pedidos, noCubiertos)
                                             auditoria.InsertarTabla("Acopio", numTipoComprobante & " " & numero, fechaAcopio, 1, 0, 0, codUsuario, codEmpresa, comando)
                                             Return True
                                         End Function)
    End Function

    ''' <summary>The collection's date changes, and its orders and uncovered products are those of the screen now.</summary>
    Public Function ModificarAcopio(ByVal codAcopio As Object, ByVal pedidos As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal numAcopio As String,
                                    ByVal codComprobante As Object, ByVal fechaAcopio As String, ByVal noCubiertos As DataTable) As Boolean
        Return sentfuncion.EnTransaccion(Function(comando)
                                             Quitar(comando, Val(codAcopio & ""))
                                             comando.CommandText = "UPDATE ACOPIO SET FECHAACOPIO = @FECHA, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODACOPIO = @CODIGO"
                                             comando.Parameters.AddWithValue("@FECHA", CDate(fechaAcopio))
                                             comando.Parameters.AddWithValue("@USUARIO", codUsuario)
                                             comando.ExecuteNonQuery()
                                             Detalle(comando, Val(codAcopio & ""), pedidos, noCubiertos)
                                             auditoria.InsertarTabla("Acopio", numAcopio, fechaAcopio, 0, 1, 0, codUsuario, codEmpresa, comando)
                                             Return True
                                         End Function)
    End Function

    ''' <summary>The collection goes; its orders are free for another one.</summary>
    Public Function Eliminar(ByVal codAcopio As Long, ByVal detalle As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal numAcopio As String,
                             ByVal codComprobante As Object, ByVal fechaAcopio As String) As Boolean
        Return sentfuncion.EnTransaccion(Function(comando)
                                             Quitar(comando, codAcopio)
                                             comando.CommandText = "DELETE FROM ACOPIO WHERE CODACOPIO = @CODIGO"
                                             comando.ExecuteNonQuery()
                                             comando.Parameters.Clear()
                                             auditoria.InsertarTabla("Acopio", numAcopio, fechaAcopio, 0, 0, 1, codUsuario, codEmpresa, comando)
                                             Return True
                                         End Function)
    End Function

    ''' <summary>Frees the orders of the collection and removes its lines; leaves @CODIGO set on the command.</summary>
    Private Shared Sub Quitar(ByVal comando As SqlCommand, ByVal codAcopio As Long)
        comando.Parameters.Clear()
        comando.Parameters.AddWithValue("@CODIGO", codAcopio)
        comando.CommandText = "UPDATE PEDIDO SET ACOPIO = 0 WHERE CODPEDIDO IN (SELECT CODPEDIDO FROM ACOPIODETALLE WHERE CODACOPIO = @CODIGO) " &
            "DELETE FROM ACOPIODETALLE WHERE CODACOPIO = @CODIGO DELETE FROM ACOPIONOCUBIERTO WHERE CODACOPIO = @CODIGO"
        comando.ExecuteNonQuery()
    End Sub

    ''' <summary>The checked orders of pedidos into the collection (and marked), and the products that the stock did not cover.</summary>
    Private Shared Sub Detalle(ByVal comando As SqlCommand, ByVal codAcopio As Long, ByVal pedidos As DataTable, ByVal noCubiertos As DataTable)
        For Each pedido As DataRow In pedidos.Rows
            If pedido.RowState = DataRowState.Deleted OrElse Not (pedido("ACOPIO") IsNot DBNull.Value AndAlso CBool(pedido("ACOPIO"))) Then Continue For
            comando.Parameters.Clear()
            comando.Parameters.AddWithValue("@CODIGO", codAcopio)
            comando.Parameters.AddWithValue("@PEDIDO", Val(pedido("CODPEDIDO") & ""))
            comando.CommandText = "INSERT INTO ACOPIODETALLE (CODACOPIO, CODPEDIDO) VALUES (@CODIGO, @PEDIDO) UPDATE PEDIDO SET ACOPIO = 1 WHERE CODPEDIDO = @PEDIDO"
            comando.ExecuteNonQuery()
        Next
        comando.CommandText = "INSERT INTO ACOPIONOCUBIERTO (CODACOPIO, CODPEDIDO, CODPRODUCTO, CANTIDADSOLICITADA, CANTIDADSISTEMA, CANTIDADATENDIDA, CANTIDADPENDIENTE, " &
            "ESTADO, OBSERVACION) VALUES (@CODIGO, @PEDIDO, @PRODUCTO, @SOLICITADA, @SISTEMA, @ATENDIDA, @PENDIENTE, @ESTADO, @OBSERVACION)"
        For Each fila As DataRow In noCubiertos.Rows
            If fila.RowState = DataRowState.Deleted Then Continue For
            comando.Parameters.Clear()
            comando.Parameters.AddWithValue("@CODIGO", codAcopio)
            comando.Parameters.AddWithValue("@PEDIDO", Val(fila("CodPedido") & ""))
            comando.Parameters.AddWithValue("@PRODUCTO", Val(fila("CodProducto") & ""))
            For Each columna In {"CantidadSolicitada", "CantidadSistema", "CantidadAtendida", "CantidadPendiente"}
                Dim cantidad As Decimal
                Decimal.TryParse(fila(columna) & "", cantidad)
                comando.Parameters.AddWithValue("@" & columna.Substring(8).ToUpper, cantidad)
            Next
            comando.Parameters.AddWithValue("@ESTADO", fila("Estado") & "")
            comando.Parameters.AddWithValue("@OBSERVACION", fila("Observacion") & "")
            comando.ExecuteNonQuery()
        Next
    End Sub

End Class
