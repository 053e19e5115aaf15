' Inserts, updates, deletes and reads rows of the PaisIxmelix table. Each write opens the
' connection through ser, starts a named ReadCommitted transaction, runs its statement on the
' shared cmd, passes that same command to the audit call, then commits, or rolls back and returns
' False on any exception. The connection, command, adapter and both result tables are instance
' fields shared by every method, so calls on one instance must not overlap, and each read returns
' the same DataTable object, refilled on each call.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria

Public Class PaisIxmelix

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' The read methods return this table itself, so a caller holding it sees its rows replaced by
    ''' the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        'ABRIR
        ser.Abrir(sqlc)
        'INICIO DE LA TRANSACCION
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new CODPAIS is computed inside the statement as the current maximum plus one, so
            ' an empty table gives 1 and a maximum of 7 gives 8. The caller's codigo is stored in
            ' NUMPAIS, not in the key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPAIS), 0) + 1 FROM PaisIxmelix) INSERT INTO PaisIxmelix(CODPAIS, NUMPAIS, DESPAIS, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, @NUMPAIS, @DESPAIS, " + CStr(codUsuario) + ", " + CStr(codEmpresa) + ", GETDATE() )"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If() turns Nothing into an empty string, since a parameter whose value is Nothing is
            ' sent without a value and the command fails.
            cmd.Parameters.AddWithValue("@NUMPAIS", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESPAIS", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            ' Parameters are cleared again so the audit call receives the command without this
            ' statement's parameters.
            cmd.Parameters.Clear()

            'AUDITORIA
            auditoria.InsertarTabla("Pais", codigo, descripcion, Tipo_Auditoria.Inserto, Tipo_Auditoria.No_Actualizo, Tipo_Auditoria.No_Borro, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolls back by the name given to BeginTransaction. If the rollback itself throws,
                ' the inner Catch absorbs it, and False is returned either way.
                myTrans.Rollback("InsertarPais")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally closes the connection on every path, including after a Return inside Try or
            ' Catch.
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        'ABRIR
        ser.Abrir(sqlc)
        'INICIO DE LA TRANSACCION
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""

            'CAMBIO DE LOS PARAMETROS DE FILTRADO
            sql = "UPDATE PaisIxmelix SET DESPAIS = @DESPAIS, CODUSUARIO = " + CStr(codUsuario) + ", FECGRA = GETDATE() WHERE CODPAIS = " + CStr(codigo) + ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESPAIS", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            'AUDITORIA
            auditoria.InsertarTabla("Pais", numcodigo, descripcion, Tipo_Auditoria.No_Inserto, Tipo_Auditoria.Actualizo, Tipo_Auditoria.No_Borro, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPais")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Eliminar, this method shows the full exception text in a message
            ' box before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        'ABRIR
        ser.Abrir(sqlc)
        'INICIO DE LA TRANSACCION
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The row is found by the generated CODPAIS key, while numcodigo and descripcion serve
            ' only the audit entry.
            sql = "DELETE FROM PaisIxmelix WHERE CODPAIS = " + CStr(codigo) + " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'AUDITORIA
            auditoria.InsertarTabla("Pais", numcodigo, descripcion, Tipo_Auditoria.No_Inserto, Tipo_Auditoria.No_Actualizo, Tipo_Auditoria.Borro, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPais")
            Catch
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The parameter is matched against CODEMPRESA, so this returns every country key belonging
        ' to one company.
        sql = "SELECT CODPAIS FROM PaisIxmelix WHERE CODEMPRESA = " + CStr(codigo) + ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Exceptions are swallowed, so a failed query returns the table left empty by the
            ' Rows.Clear call above.
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' RTRIM strips trailing padding from both text columns before they reach the caller.
        sql = "SELECT RTRIM(NUMPAIS) AS NUMPAIS, RTRIM(DESPAIS) AS DESPAIS FROM PaisIxmelix WHERE CODPAIS = " + CStr(codigo) + ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Unlike DsRecorrerCodigo, errors are rethrown, after Finally has closed the
            ' connection.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class
