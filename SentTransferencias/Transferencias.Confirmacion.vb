Imports System.Data.SqlClient

''' <summary>
''' What Confirmación de Transferencias calls: the transfers that come to a branch, their lines with
''' the lot and expiry, the confirmation of the lines received, the change in its form, and the
''' stock of a lot.
''' </summary>
Partial Public Class Transferencias

    ''' <summary>Modificar in the form without the remission's data (motive, responsibles, vehicle): Modificar2.</summary>
    Public Function Modificar(ByVal cod_transferencia As Int64, ByVal codigo_moneda As Int64, ByVal codigo_usuario As Int64, ByVal codigo_empresa As Int64,
                              ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String,
                              ByVal fecha_transferencia As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String,
                              ByVal detalles As DataTable, ByVal Observacion As String) As Boolean
        Return Modificar2(cod_transferencia, codigo_moneda, codigo_usuario, codigo_empresa, sucursalorigen, sucursaldestino, codigo_comprobante, numero_transferencia,
                          fecha_transferencia, cotizacion1, cotizacion2, totalcosto, detalles, Observacion)
    End Function

    ''' <summary>
    ''' The company's transfers to the branch (CODTRANSFERENCIA): with pendientes 1 those with a line
    ''' not confirmed yet, else all of them.
    ''' </summary>
    Public Function DsRecorrerCodigo_SucursalDestino(ByVal codigo_empresa As Int64, ByVal codigo_sucursal As Int64, ByVal pendientes As Integer) As DataTable
        Return Leer("SELECT T.CODTRANSFERENCIA FROM TRANFERENCIA T WHERE T.CODEMPRESA = @EMPRESA AND T.SUCURSALDESTINO = @SUCURSAL" &
                    If(pendientes = 1, " AND EXISTS (SELECT 1 FROM TRANSFERENCIASDETALLE D WHERE D.CODTRANSFERENCIA = T.CODTRANSFERENCIA AND D.CODUSUARIOCHECK IS NULL)", "") &
                    " ORDER BY T.CODTRANSFERENCIA", "@EMPRESA", codigo_empresa, "@SUCURSAL", codigo_sucursal)
    End Function

    ''' <summary>The transfer's lines as DsRecorrerDetalle gives them, with each line's lot and expiry (dd/mm/yyyy), for the branch that receives it.</summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Int64, ByVal codigo_sucursal As Int64) As DataTable
        Return Leer("SELECT TD.CODTRANSFERENCIA, TD.CODPRODUCTO, TD.CANTIDADTRANFERENCIA AS CANTIDAD, ISNULL(TD.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, TD.COSTOULTIMO, " &
                    "RTRIM(P.CODIGOBARRA) AS CODIGO, TD.COSTOULTIMO * TD.CANTIDADTRANFERENCIA AS TOTAL, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESCRIPCION, P.CODMONEDA, P.CODIVA, " &
                    "ISNULL(CONVERT(VARCHAR(10), TD.FECHAVCTO, 103), '') AS VENCIMIENTO, ISNULL(RTRIM(TD.LOTE), '') AS LOTE " &
                    "FROM TRANSFERENCIASDETALLE TD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = TD.CODPRODUCTO INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " &
                    "WHERE TD.CODTRANSFERENCIA = @CODIGO AND T.SUCURSALDESTINO = @SUCURSAL ORDER BY TD.LINEANUMERO", "@CODIGO", codigo, "@SUCURSAL", codigo_sucursal)
    End Function

    ''' <summary>
    ''' The branch that receives the transfer confirms the lines it holds (their products): each is
    ''' marked received today. The transfer's code, or 0 when it is not one to that branch.
    ''' </summary>
    Public Function Insertar_Confirmacion(ByVal codigo As Int64, ByVal detalles As DataTable, ByVal codigo_sucursal As Int64) As Int64
        Dim conexion As SqlConnection = ser.Abrir()
        Dim transaccion As SqlTransaction = conexion.BeginTransaction(IsolationLevel.ReadCommitted, "Confirmar")
        Try
            Dim comando As New SqlCommand("UPDATE TRANSFERENCIASDETALLE SET CODUSUARIOCHECK = ISNULL(CODUSUARIOCHECK, 0), FECHACHECK = GETDATE() " &
                                          "WHERE CODTRANSFERENCIA = @CODIGO AND CODPRODUCTO = @PRODUCTO AND EXISTS (SELECT 1 FROM TRANFERENCIA T " &
                                          "WHERE T.CODTRANSFERENCIA = @CODIGO AND T.SUCURSALDESTINO = @SUCURSAL)", conexion, transaccion)
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@SUCURSAL", codigo_sucursal)
            comando.Parameters.Add("@PRODUCTO", SqlDbType.Decimal)
            Dim confirmadas As Integer = 0
            For Each linea As DataRow In detalles.Rows
                comando.Parameters("@PRODUCTO").Value = Val(linea("CodProducto"))
                confirmadas += comando.ExecuteNonQuery()
            Next
            If confirmadas = 0 Then
                transaccion.Rollback("Confirmar")
                Return 0
            End If
            transaccion.Commit()
            Return codigo
        Catch ex As Exception
            transaccion.Rollback("Confirmar")
            Return 0
        Finally
            ser.Cerrar(conexion)
        End Try
    End Function

    ''' <summary>The stock of the product in the branch for that lot and expiry, as the exchanges' class reads it.</summary>
    Public Function ProductoSucursalVencimiento(ByVal codigoProducto As Long, ByVal codigoSucursal As Long, ByVal lote As String, ByVal fecha As String) As Decimal
        Return New SentCanjes.Canjes().ProductoSucursalVencimiento(codigoProducto, codigoSucursal, lote, fecha)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal ParamArray parametros() As Object) As DataTable
        Dim tabla As New DataTable
        Dim conexion As SqlConnection = ser.Abrir()
        Try
            Dim comando As New SqlCommand(consulta, conexion)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                comando.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
            Next
            Call New SqlDataAdapter(comando).Fill(tabla)
        Finally
            ser.Cerrar(conexion)
        End Try
        Return tabla
    End Function

End Class
