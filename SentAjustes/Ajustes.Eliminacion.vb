''' <summary>What Proceso de Eliminación de Ajustes calls.</summary>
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

    ''' <summary>
    ''' Pedido de Transferencia's change: the adjustment as Modificar changes it, and its stock state
    ''' (ESTADOSTOCK, 1 when the screen's Cambia estado is checked).
    ''' </summary>
    Public Function ModificarEstado(ByVal codAjuste As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long,
                                    ByVal codComprobante As Long, ByVal numero As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                    ByVal codConcepto As Long, ByVal tipoAjuste As Integer, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal estadoStock As Integer) As Boolean
        If Not Modificar(codAjuste, codMoneda, codUsuario, codEmpresa, codSucursal, codComprobante, numero, fecha, cotizacion1, cotizacion2, codConcepto, tipoAjuste, totalCosto, detalles) Then Return False
        funcion.EjecutarConParametros("UPDATE AJUSTE SET ESTADOSTOCK = @ESTADO WHERE CODAJUSTE = @AJUSTE", "@ESTADO", estadoStock, "@AJUSTE", codAjuste)
        Return True
    End Function

    ''' <summary>The stock of the product's roll (NROROLLO) in the branch; 0 when the branch holds none of it.</summary>
    Public Function ProductoSucursal22(ByVal codProducto As Object, ByVal codSucursal As Object, ByVal nroRollo As String) As Decimal
        Dim filas As DataTable = funcion.Tabla_Parametros("SELECT ISNULL(SUM(CANTIDAD), 0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND NROROLLO = @ROLLO",
                                                          "@PRODUCTO", Val(codProducto & ""), "@SUCURSAL", Val(codSucursal & ""), "@ROLLO", Val(nroRollo & ""))
        Return CDec(filas.Rows(0)(0))
    End Function

    ''' <summary>The stock of the product's roll in the branch, as ProductoSucursal22 reads it.</summary>
    Public Function ProductoSucursal11(ByVal codProducto As Object, ByVal codSucursal As Object, ByVal nroRollo As String) As Decimal
        Return ProductoSucursal22(codProducto, codSucursal, nroRollo)
    End Function

End Class
