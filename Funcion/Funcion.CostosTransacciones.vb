Imports System.Data.SqlClient

Partial Public Class Funcion

    ''' <summary>The product's last cost (PRODUCTOS.ULTIMOCOSTO, kept without VAT); 0 when it has none.</summary>
    Public Function TraeCostoSinIva(ByVal codigo_producto As Object) As Decimal
        Return Costo("ULTIMOCOSTO", codigo_producto)
    End Function

    ''' <summary>The product's average cost (PRODUCTOS.COSTOPP, kept without VAT); 0 when it has none.</summary>
    Public Function TraeCostoPPSinIva(ByVal codigo_producto As Object) As Decimal
        Return Costo("COSTOPP", codigo_producto)
    End Function

    Private Function Costo(ByVal columna As String, ByVal codigo_producto As Object) As Decimal
        Dim filas As DataTable = Tabla_Parametros("SELECT ISNULL(" & columna & ", 0) FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO", "@PRODUCTO", Val(codigo_producto))
        Return If(filas.Rows.Count = 0, 0D, CDec(filas.Rows(0)(0)))
    End Function

    ''' <summary>
    ''' Runs accion with a command on a new connection's transaction: committed when it returns True;
    ''' rolled back, and False, when it returns False or fails.
    ''' </summary>
    Public Function EnTransaccion(ByVal accion As Func(Of SqlCommand, Boolean)) As Boolean
        Dim aux As New BD.ABD
        Dim conn As SqlConnection = aux.Abrir()
        Dim trans As SqlTransaction = conn.BeginTransaction(IsolationLevel.ReadCommitted)
        Try
            If accion(New SqlCommand("", conn, trans)) Then
                trans.Commit()
                Return True
            End If
            trans.Rollback()
        Catch ex As Exception
            trans.Rollback()
        Finally
            aux.Cerrar(conn)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs the statement (with the name and value pairs bound) and its audit row (AUDITORIATABLAS:
    ''' tabla, codigo, descripcion, the action's flags) in one transaction; False, with nothing
    ''' written, when either fails.
    ''' </summary>
    Public Function EjecutarAuditado(ByVal consulta As String, ByVal tabla As String, ByVal codigo As String, ByVal descripcion As String, ByVal insertar As Byte, ByVal modificar As Byte,
                                     ByVal eliminar As Byte, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal ParamArray parametros() As Object) As Boolean
        Return EnTransaccion(Function(comando)
                                 comando.CommandText = consulta
                                 For i As Integer = 0 To parametros.Length - 2 Step 2
                                     comando.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
                                 Next
                                 comando.ExecuteNonQuery()
                                 comando.Parameters.Clear()
                                 Call New SentAuditoria.Auditoria().InsertarTabla(tabla, If(codigo, ""), If(descripcion, ""), insertar, modificar, eliminar, codUsuario, codEmpresa, comando)
                                 Return True
                             End Function)
    End Function

    ''' <summary>The open restaurant tables: the customers with an open estimate (ESTADO 0), CODIGO the customer and NOMBRE its number, as table "Table".</summary>
    Public Function mesasAbiertas(ByVal codigo_empresa As Long) As DataSet
        Return Lista("SELECT DISTINCT C.CODCLIENTE AS CODIGO, RTRIM(C.NUMCLIENTE) AS NOMBRE FROM PRESUPUESTOVENTAS P INNER JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE " &
                     "WHERE P.ESTADO = 0 AND P.CODEMPRESA = @EMPRESA ORDER BY NOMBRE", "@EMPRESA", codigo_empresa)
    End Function

    ''' <summary>
    ''' A formula's total yield: the sum of RENDIMIENTO over its products in the table given (the
    ''' formula's products' table), for the rows whose column (the formula's code) has that value.
    ''' </summary>
    Public Function rendimiento_total(ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal valor As Object) As Decimal
        Dim filas As DataTable = Tabla_Parametros("SELECT ISNULL(SUM(RENDIMIENTO), 0) FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR", "@VALOR", Val(valor))
        Return If(filas.Rows.Count = 0, 0D, CDec(filas.Rows(0)(0)))
    End Function

End Class
