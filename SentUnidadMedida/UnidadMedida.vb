' Keeps the measurement-unit table in SQL Server: adds, updates and deletes rows, and reads them
' back as DataTables. Each write opens the connection, starts a named ReadCommitted transaction,
' runs its statement and then writes an audit row through the same command, and commits only when
' both succeed. Any exception rolls back and returns False. Every method ends by handing the
' connection to Cerrar in Finally. The two readers fill DataTables held as fields instead of
' building new ones on each call.
Imports System.Data.SqlClient

Public Class UnidadMedida
    Private funcion As New Funcion.Funcion
    Private ReadOnly auditoria As New SentAuditoria.Auditoria
    Private ReadOnly ser As New BD.ABD
    ''' <summary>
    ''' Every method reuses this connection, the command and the transaction field, so each call
    ''' overwrites CommandText, Parameters, Connection and Transaction left by the previous one.
    ''' </summary>
    Private sqlc As New SqlConnection
    Private ReadOnly cmd As New SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private ReadOnly dtCodigo As New DataTable("CODIGO")
    Private ReadOnly dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal unidadset As String) As Boolean
        ser.Abrir(sqlc)
        ' The transaction name given here is the one passed to Rollback in the Catch, so the two
        ' must stay in step.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMedida")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' Val returns 0 for an empty, non-numeric or zero string, so "", "abc" and "0" all become
        ' the "NULL" marker. A value like "12" is passed on unchanged.
        If Val(unidadset) = 0 Then unidadset = "NULL"
        Try
            sql = ""
            ' The new key is the table's highest CODMEDIDA plus one, computed inside the same
            ' batch. If the top key is 7, the row gets 8, and an empty table gives ISNULL(NULL, 0)
            ' + 1 = 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODMEDIDA), 0) + 1 FROM UNIDADMEDIDA) " &
                  "INSERT INTO UNIDADMEDIDA(CODMEDIDA, NUMMEDIDA, DESMEDIDA, CODUSUARIO, CODEMPRESA, FECGRA, CODUNIDADMEDIDADE) " &
                  "VALUES(@CODIGO, @NUMMEDIDA, @DESMEDIDA, " & codUsuario & ", " & codEmpresa & ", GETDATE(), @CODUNIDADMEDIDADE)"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMMEDIDA", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESMEDIDA", If(descripcion, ""))
            ' The "NULL" marker set above becomes a real database NULL; any other value is sent as
            ' the original string.
            cmd.Parameters.AddWithValue("@CODUNIDADMEDIDADE", If(unidadset = "NULL", DBNull.Value, CObj(unidadset)))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit call receives the same command, which is still bound to the open
            ' transaction, so the commit below follows it. Here the 1 is in the first of the three
            ' flag positions.
            auditoria.InsertarTabla("Unidad de Medida", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            cmd.Parameters.Clear()
            Try
                ' If the rollback itself throws, that error is swallowed and the method still
                ' returns False.
                myTrans.Rollback("InsertarMedida")
            Catch
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal unidadset As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMedida")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        If Val(unidadset) = 0 Then unidadset = "NULL"
        Try
            sql = ""
            ' Only the description, user, timestamp and linked unit change; NUMMEDIDA is left as
            ' it is, and numcodigo serves only the audit entry.
            sql = "UPDATE UNIDADMEDIDA SET DESMEDIDA = @DESMEDIDA, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), CODUNIDADMEDIDADE = @CODUNIDADMEDIDADE WHERE CODMEDIDA = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESMEDIDA", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@CODUNIDADMEDIDADE", If(unidadset = "NULL", DBNull.Value, CObj(unidadset)))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit flags put the 1 in the second position here, distinguishing an update from
            ' the insert.
            auditoria.InsertarTabla("Unidad de Medida", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            cmd.Parameters.Clear()
            Try
                myTrans.Rollback("ModificarMedida")
            Catch
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Eliminar, this method shows the exception text to the user after
            ' rolling back.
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
            sql = "DELETE FROM UNIDADMEDIDA WHERE CODMEDIDA = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' The audit flags here put the 1 in the third position, marking the delete.
            auditoria.InsertarTabla("Unidad de Medida", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMedida")
            Catch
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' The same DataTable instance is reused and returned on every call, so callers share it.
        ' Clearing it keeps rows from piling up across calls. An error is shown, and a failure
        ' returns an empty table.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Rows are picked by CODEMPRESA, so the parameter is a company code, not a measure key.
        sql = "SELECT CODMEDIDA FROM UNIDADMEDIDA WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' This table is also shared and reused, and clearing it keeps earlier results out of the
        ' returned rows.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The LEFT JOIN keeps a unit that has no linked row, returning 0 and empty strings for the
        ' linked columns. RTRIM strips padding from the stored code and description.
        sql = "SELECT RTRIM(NUMMEDIDA) AS NUMMEDIDA, RTRIM(DESMEDIDA) AS DESMEDIDA, ISNULL(CD.CODUNIDADMEDIDADE, 0) AS CODUNIDADMEDIDADE, 
ISNULL(CD.NUMUNIDADMEDIDADE, '') AS NUMUNIDADMEDIDADE, ISNULL(DESUNIDADMEDIDADE, '') AS DESUNIDADMEDIDADE FROM UNIDADMEDIDA 
LEFT JOIN UNIDADMEDIDADE CD ON CD.CODUNIDADMEDIDADE = UNIDADMEDIDA.CODUNIDADMEDIDADE
WHERE CODMEDIDA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' When the fill fails, the message has already been shown and the cleared, empty table is
        ' returned.
        Return dtDescripcion
    End Function
End Class
