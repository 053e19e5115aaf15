Imports System.Data.SqlClient

Partial Public Class Sentpromocion

    ''' <summary>
    ''' Generación de Promociones: the renewable promotions in force (RENOVABLE 1, ESTADO 0) of the
    ''' renewal dates are copied for the new validity dates, generado counting them; with desactivar,
    ''' the promotions in force of the deactivation dates end (ESTADO 1). All or nothing.
    ''' </summary>
    Public Function GeneracionPromociones(ByVal inicioVigencia As String, ByVal finVigencia As String, ByVal inicioRenovar As String, ByVal finRenovar As String,
                                          ByVal desactivar As Boolean, ByVal inicioInactivar As String, ByVal finInactivar As String, ByRef generado As Integer,
                                          ByVal codUsuario As String, ByVal codEmpresa As String) As Boolean
        Dim cn As SqlConnection = ser.Abrir
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            Dim comando As New SqlCommand("DECLARE @BASE NUMERIC(18) SET @BASE = (SELECT ISNULL(MAX(CODPROMOCION), 0) FROM PROMOCION WITH (UPDLOCK, HOLDLOCK)) " &
                "INSERT INTO PROMOCION (CODPROMOCION, NUMPROMOCION, CODPRODUCTO, CODLISTA, PORCEN_DESC, TOTAL_LIM_DESC, UTILIZADO_DESC, SALDO_DESC, FECHA_INICIO, FECHA_FIN, INDEFINIDO, ESTADO, CANTIDAD, RENOVABLE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, FECGRA) " &
                "SELECT @BASE + ROW_NUMBER() OVER (ORDER BY CODPROMOCION), NUMPROMOCION, CODPRODUCTO, CODLISTA, PORCEN_DESC, TOTAL_LIM_DESC, 0, TOTAL_LIM_DESC, CAST(@VIGENCIA AS DATETIME), " &
                "CAST(@FINVIGENCIA AS DATETIME), INDEFINIDO, 0, CANTIDAD, RENOVABLE, @USUARIO, CODEMPRESA, CODSUCURSAL, GETDATE() FROM PROMOCION " &
                "WHERE RENOVABLE = 1 AND ESTADO = 0 AND CODEMPRESA = @EMPRESA AND FECHA_INICIO >= CAST(@RENOVAR AS DATETIME) AND FECHA_FIN <= CAST(@FINRENOVAR AS DATETIME)", cn, trans)
            comando.Parameters.AddWithValue("@VIGENCIA", inicioVigencia)
            comando.Parameters.AddWithValue("@FINVIGENCIA", finVigencia)
            comando.Parameters.AddWithValue("@RENOVAR", inicioRenovar)
            comando.Parameters.AddWithValue("@FINRENOVAR", finRenovar)
            comando.Parameters.AddWithValue("@USUARIO", Val(codUsuario))
            comando.Parameters.AddWithValue("@EMPRESA", Val(codEmpresa))
            generado = comando.ExecuteNonQuery()
            If desactivar Then
                comando.CommandText = "UPDATE PROMOCION SET ESTADO = 1 WHERE ESTADO = 0 AND CODEMPRESA = @EMPRESA AND FECHA_INICIO >= CAST(@INACTIVAR AS DATETIME) AND FECHA_FIN <= CAST(@FININACTIVAR AS DATETIME)"
                comando.Parameters.AddWithValue("@INACTIVAR", inicioInactivar)
                comando.Parameters.AddWithValue("@FININACTIVAR", finInactivar)
                comando.ExecuteNonQuery()
            End If
            trans.Commit()
            Return True
        Catch ex As Exception
            trans.Rollback()
            Return False
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
