''' <summary>What Proceso de Eliminación de Ajustes calls (issue 25).</summary>
Partial Public Class Ajustes

    ''' <summary>
    ''' The company's adjustments of condiciones (on A, its branch S and voucher type T) go, with their
    ''' lines: the stock that each line moved in its branch goes back (an adjustment up, TIPOAJUSTE 1,
    ''' takes it off; one down puts it back). All or nothing; audited as the deletion of each.
    ''' </summary>
    Public Function EliminarAjustes(ByVal condiciones As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim lineas As DataTable = funcion.Tabla_Parametros("SELECT A.CODAJUSTE, RTRIM(A.NUMAJUSTE) AS NUMAJUSTE, A.CODSUCURSAL, D.CODPRODUCTO, " &
            "CASE WHEN A.TIPOAJUSTE = 1 THEN -ISNULL(D.CANTIDADAJUSTE, 0) ELSE ISNULL(D.CANTIDADAJUSTE, 0) END AS CANTIDAD " &
            "FROM AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE " &
            "LEFT JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE WHERE A.CODEMPRESA = @EMPRESA " & condiciones, "@EMPRESA", codEmpresa)
        Return funcion.EnTransaccion(Function(comando)
                                         For Each linea As DataRow In lineas.Rows
                                             comando.Parameters.Clear()
                                             If Not IsDBNull(linea("CODPRODUCTO")) Then
                                                 comando.CommandText = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = ISNULL(CANTIDAD, 0) + @CANTIDAD WHERE CODSUCURSAL = @SUCURSAL AND CODPRODUCTO = @PRODUCTO"
                                                 comando.Parameters.AddWithValue("@CANTIDAD", linea("CANTIDAD"))
                                                 comando.Parameters.AddWithValue("@SUCURSAL", linea("CODSUCURSAL"))
                                                 comando.Parameters.AddWithValue("@PRODUCTO", linea("CODPRODUCTO"))
                                                 comando.ExecuteNonQuery()
                                             End If
                                         Next
                                         For Each ajuste In lineas.Rows.Cast(Of DataRow).GroupBy(Function(l) CLng(l("CODAJUSTE")))
                                             comando.Parameters.Clear()
                                             comando.Parameters.AddWithValue("@AJUSTE", ajuste.Key)
                                             comando.CommandText = "DELETE FROM AJUSTEDETALLE WHERE CODAJUSTE = @AJUSTE DELETE FROM AJUSTE WHERE CODAJUSTE = @AJUSTE"
                                             comando.ExecuteNonQuery()
                                             comando.Parameters.Clear()
                                             auditoria.InsertarTabla("Ajustes", CStr(ajuste.Key), ajuste.First()("NUMAJUSTE").ToString, 0, 0, 1, codUsuario, codEmpresa, comando)
                                         Next
                                         Return True
                                     End Function)
    End Function

End Class
