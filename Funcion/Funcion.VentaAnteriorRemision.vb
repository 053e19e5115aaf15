Partial Public Class Funcion

    ''' <summary>
    ''' Whether the customer already bought at the branch: a sale other than the number given, and
    ''' not one left open (state 5, which the sales' lists pass over). A wholesale customer's later
    ''' sales may then be under the wholesale minimum.
    ''' </summary>
    Public Function VentaAnterior(ByVal codSucursal As Long, ByVal codCliente As Long, ByVal numVenta As String) As Boolean
        Return Tabla_Parametros("SELECT TOP 1 CODVENTA FROM VENTAS WHERE CODSUCURSAL = @SUCURSAL AND CODCLIENTE = @CLIENTE AND RTRIM(NUMVENTA) <> @NUMERO AND ISNULL(ESTADO, 0) <> 5",
                                "@SUCURSAL", codSucursal, "@CLIENTE", codCliente, "@NUMERO", If(numVenta, "").Trim).Rows.Count > 0
    End Function

    ''' <summary>Runs the delivery note's voiding (the statement given); False when it fails.</summary>
    Public Function AnularRemision(ByVal consulta As String) As Boolean
        Try
            Return ExecuteNonQuery(consulta) > 0
        Catch ex As System.Data.SqlClient.SqlException
            Return False
        End Try
    End Function

End Class
