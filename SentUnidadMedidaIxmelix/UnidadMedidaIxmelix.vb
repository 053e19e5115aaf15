' Inserts, updates, deletes and reads rows of the UnidadMedidaIxmelix table on SQL Server.
' Insertar, Modificar and Eliminar each open the connection through ser and start a ReadCommitted
' transaction. Inside it they run one statement and then an audit call through auditoria, and they
' commit or roll back both together before closing. The two DsRecorrer functions fill DataTables
' held in fields from SELECT queries. Every method reuses the same connection, command,
' transaction and adapter fields, so calls on one instance must not overlap.
Imports System.Data.SqlClient
Public Class UnidadMedidaIxmelix
    Private funcion As New Funcion.Funcion()
    Private auditoria As New SentAuditoria.Auditoria()
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String

    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")

    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        ' BeginTransaction needs an open connection, which is why ser.Abrir comes first; the name
        ' given here is the one Rollback uses below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMedida")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is one above the current maximum across the whole table, so a maximum of
            ' 7 gives 8 and an empty table gives ISNULL(NULL,0)+1 = 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODMEDIDA), 0) + 1 FROM UnidadMedidaIxmelix) INSERT INTO UnidadMedidaIxmelix(CODMEDIDA, NUMMEDIDA, DESMEDIDA, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, @NUMMEDIDA, @DESMEDIDA, " & codUsuario & ", " & codEmpresa & ", " & "GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing code or description is sent as SQL NULL instead of leaving the parameter
            ' without a value.
            cmd.Parameters.AddWithValue("@NUMMEDIDA", If(codigo, CObj(DBNull.Value)))
            cmd.Parameters.AddWithValue("@DESMEDIDA", If(descripcion, CObj(DBNull.Value)))
            cmd.ExecuteNonQuery()
            ' Parameters are cleared so the audit call receives cmd without this statement's
            ' values.
            cmd.Parameters.Clear()

            ' The audit call gets the same cmd, still bound to myTrans. The three flags are 1,0,0
            ' here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Unidad de Medida", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                ' Any exception from the statement, the audit or Commit lands here, and the caller
                ' only sees False.
                myTrans.Rollback("InsertarMedida")

            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ' Closing in Finally runs after Commit or Rollback, on success and failure alike.
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMedida")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the description, user and timestamp change. NUMMEDIDA and CODEMPRESA keep their
            ' stored values, and numcodigo and codEmpresa reach only the audit call.
            sql = "UPDATE UnidadMedidaIxmelix SET " & _
                  "DESMEDIDA = @DESMEDIDA, " & _
                  "CODUSUARIO = " & codUsuario & ", " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE CODMEDIDA = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESMEDIDA", If(descripcion, CObj(DBNull.Value)))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Unidad de Medida", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMedida")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            ' Unlike Insertar and Eliminar, this method also shows the failure in a message box
            ' before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMedida")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' A key with no matching row deletes nothing, yet the method still writes the audit
            ' entry and commits.
            sql = "DELETE FROM UnidadMedidaIxmelix " & _
                  "WHERE CODMEDIDA = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Unidad de Medida", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMedida")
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
        ' The same DataTable instance is cleared and refilled on every call, so a table
        ' returned earlier is emptied by the next call. If the query fails, the error is
        ' passed on to the caller.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' Despite the parameter name, rows are filtered by company, so the table gets every unit
        ' key of that company.
        sql = "SELECT CODMEDIDA FROM UnidadMedidaIxmelix WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        ' RTRIM strips trailing padding from both columns. A key with no row leaves the returned
        ' table empty.
        sql = "SELECT RTRIM(NUMMEDIDA) AS NUMMEDIDA, RTRIM(DESMEDIDA) AS DESMEDIDA " & _
              "FROM UnidadMedidaIxmelix " & _
              "WHERE CODMEDIDA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function
End Class
