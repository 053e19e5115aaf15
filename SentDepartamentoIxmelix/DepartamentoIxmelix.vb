' Writes and reads department rows in a SQL Server table through one shared connection and command
' held in fields. Insertar, Modificar and Eliminar each open the connection, start a named
' ReadCommitted transaction, bind the command to it, run their statement, then pass that same
' command to the audit writer before committing. Any exception rolls back and returns False, and
' the connection is closed in Finally. The read methods clear a DataTable kept in a field, fill it
' and return that same instance, so a later call empties rows a caller may still hold. Because
' every call shares these fields, one instance must not run two methods at once.
Imports System.Data.SqlClient
Imports Funcion
Imports SentAuditoria
Imports BD

Public Class DepartamentoIxmelix
    Private funcion As New Funcion.Funcion
    Private auditoria As New Auditoria
    Private ser As New ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' These tables live for the whole instance and are refilled on each call, so their columns
    ''' persist after the first fill.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtCargarPais As New DataTable("PAIS")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codPais As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDepartamento")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is the highest CODDEPARTAMENTO plus one, or 1 on an empty table. For
            ' example, a maximum of 7 gives 8. UPDLOCK with HOLDLOCK keeps the read range locked
            ' until commit, so two concurrent inserts cannot take the same maximum. Only the two
            ' text values are parameters, and Nothing becomes an empty string.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET " & _
                  "@CODIGO = (SELECT ISNULL(MAX(CODDEPARTAMENTO), 0) + 1 FROM DepartamentoIxmelix WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO DepartamentoIxmelix(CODDEPARTAMENTO, NUMDEPARTAMENTO, DESDEPARTAMENTO, CODPAIS, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMDEPARTAMENTO, @DESDEPARTAMENTO, " & codPais & ", " & codUsuario & ", " & codEmpresa & ", GETDATE() )"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMDEPARTAMENTO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESDEPARTAMENTO", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            ' Parameters stay on the command, so they are cleared before the command is handed to
            ' the audit writer.
            cmd.Parameters.Clear()

            ' The three numeric flags mark the action: 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in
            ' Eliminar. The audit gets the text code, not the generated key.
            auditoria.InsertarTabla("Departamento", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback targets the transaction by the name given to BeginTransaction. If
                ' the rollback itself throws, the result is still False.
                myTrans.Rollback("InsertarDepartamento")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codPais As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarDepartamento")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            ' Only the description, country, user and timestamp change. NUMDEPARTAMENTO and
            ' CODEMPRESA are left as stored, and numcodigo is used only for the audit row.
            sql = "UPDATE DepartamentoIxmelix SET DESDEPARTAMENTO = @DESDEPARTAMENTO, " & _
                  "CODPAIS = " & codPais & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() " & _
                  "WHERE CODDEPARTAMENTO = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESDEPARTAMENTO", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Departamento", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarDepartamento")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike the other write methods, this one shows the full exception text in a message
            ' box before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDepartamento")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            ' A code that matches no row runs without error, so the audit is still written and
            ' True is returned. The same holds for the UPDATE in Modificar.
            sql = "DELETE FROM DepartamentoIxmelix WHERE CODDEPARTAMENTO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Departamento", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarDepartamento")
            Catch ex1 As Exception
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
        ' Clearing the rows first keeps Fill from appending to the previous call's results.
        ' Because errors are swallowed below, a failed query returns an empty table.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The argument filters by CODEMPRESA, not by department code, and yields every department
        ' code of that company.
        sql = "SELECT CODDEPARTAMENTO FROM DepartamentoIxmelix WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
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
        ' RTRIM strips trailing padding from the text columns, and the aliases set the column
        ' names the caller reads.
        sql = "SELECT D.CODPAIS AS PAIS, RTRIM(D.NUMDEPARTAMENTO) AS NUMDEPARTAMENTO, " & _
              "RTRIM(D.DESDEPARTAMENTO) AS DESDEPARTAMENTO " & _
              "FROM DepartamentoIxmelix D WHERE D.CODDEPARTAMENTO = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    Public Function Pais(ByVal codempresa As Long) As DataTable
        dtCargarPais.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Rows are ordered by the trimmed country name through its DESCRIPCION alias, and only
        ' countries of the given company are returned.
        sql = "SELECT CODPAIS AS CODIGO, RTRIM(DESPAIS) AS DESCRIPCION " & _
              "FROM PAIS " & _
              "WHERE CODEMPRESA = " & codempresa & " ORDER BY DESCRIPCION"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCargarPais)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCargarPais
    End Function

End Class
