' Inserts, updates and deletes rows of TECNICOS and reads codes and descriptions back as
' DataTables. Each write opens the shared connection through ser and starts a named ReadCommitted
' transaction. It runs its statement on the shared cmd, then passes that same cmd to
' auditoria.InsertarTabla so the audit row joins the same transaction, and commits only after both
' succeed. Failure rolls back and returns False, and Finally closes the connection on every path.
' Because cmd, sqlc, myTrans and the result tables are instance fields, one instance should not
' run these methods concurrently.
Imports System.Data.SqlClient
Public Class sentTecnicos

    Dim funcion As Funcion.Funcion = New Funcion.Funcion
    Dim auditoria As SentAuditoria.Auditoria = New SentAuditoria.Auditoria
    Dim ser As BD.ABD = New BD.ABD
    ''' <summary>
    ''' The read methods clear and refill these same objects, so a table returned earlier changes on
    ''' the next call.
    ''' </summary>
    Dim dtCodigo As DataTable = New DataTable("CODIGO")
    Dim dtDescripcion As DataTable = New DataTable("DESCRIPCION")

    Dim cmd As SqlCommand = New SqlCommand
    Dim sqlc As SqlConnection = New SqlConnection
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal producto1 As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTecnico")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""

            ' The next key is the current maximum plus one: an empty table gives 0 + 1 = 1, and a
            ' maximum of 7 gives 8. UPDLOCK with HOLDLOCK keeps the read range locked until
            ' commit, so concurrent inserts cannot compute the same value.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODTECNICO), 0) + 1 FROM TECNICOS WITH (UPDLOCK, HOLDLOCK)) " &
                  "INSERT INTO TECNICOS(CODTECNICO, NUMTECNICO, DESTECNICO, CODUSUARIO, CODEMPRESA, FECGRA) " &
                  "VALUES(@CODIGO, @NUMTECNICO, @DESTECNICO, " & codUsuario & ", " & codEmpresa & ", GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMTECNICO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESTECNICO", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The three numeric arguments are 1, 0, 0 here, 0, 1, 0 in Modificar and 0, 0, 1 in
            ' Eliminar, marking which operation the audit row records.
            auditoria.InsertarTabla(If(producto1, ""), codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            ' Rollback can itself throw, for example if the connection has dropped. That exception
            ' is absorbed, and the method returns False either way.
            Try
                myTrans.Rollback("InsertarTecnico")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally

            ser.Cerrar(sqlc)

        End Try

    End Function


    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal producto1 As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTecnicos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""

            ' Only the description, user and timestamp change. NUMTECNICO keeps its stored value,
            ' and numcodigo reaches only the audit record.
            sql = "UPDATE TECNICOS SET DESTECNICO = @DESTECNICO, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODTECNICO = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESTECNICO", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla(If(producto1, ""), numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarTecnicos")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            ' Unlike Insertar and Eliminar, this path shows the full exception text to the user
            ' before returning False.
            MsgBox(ex.ToString)
            Return False

        Finally

            ser.Cerrar(sqlc)

        End Try

    End Function


    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal producto1 As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTecnicos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""

            ' A codigo that matches no row deletes nothing, yet the method still writes an audit
            ' entry and returns True.
            sql = "DELETE FROM  TECNICOS WHERE CODTECNICO = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla(If(producto1, ""), numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("EliminarTecnicos")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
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
        ' The filter is on CODEMPRESA, so the table lists every technician code of one company.
        sql = "SELECT CODTECNICO FROM TECNICOS WHERE CODEMPRESA = " & codigo & ""

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' The empty Catch means the caller gets whatever rows loaded, possibly none, and
            ' cannot tell a failure from an empty result.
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
        ' RTRIM strips trailing padding from both columns, and a codigo with no match yields an
        ' empty table.
        sql = "SELECT RTRIM(NUMTECNICO) AS NUMTECNICO, RTRIM(DESTECNICO) AS DESTECNICO FROM  TECNICOS WHERE CODTECNICO = " & codigo & ""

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


End Class
