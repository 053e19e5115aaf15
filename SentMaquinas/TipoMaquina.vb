' Maintains the machine types in TIPOMAQUINA, each with a numeric key (CODTIPO), a user-facing
' number (NUMTIPO), a description and a linked product. Insertar, Modificar and Eliminar share one
' connection, command and transaction field. Each runs its SQL plus an Auditoria entry in a named
' transaction, commits, and closes in Finally, answering False after a rollback attempt when
' anything fails. The two readers fill reused DataTables and rethrow errors once the connection is
' closed.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class TipoMaquina
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Private sqlc As New SqlConnection
    Private cmd As New SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Public Function Insertar(codigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long, Producto As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTipoMaquina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new CODTIPO is MAX + 1, giving 1 on an empty table and 8 when the highest is 7.
            ' UPDLOCK with HOLDLOCK keeps the read range locked until commit, so two concurrent
            ' inserts cannot take the same maximum.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODTIPO), 0) + 1 FROM TIPOMAQUINA WITH (UPDLOCK, HOLDLOCK)) " &
                  "INSERT INTO TIPOMAQUINA(CODTIPO, NUMTIPO, DESTIPO, CODUSUARIO, CODEMPRESA, FECGRA, CODPRODUCTO) " &
                  "VALUES(@CODIGO, @NUMTIPO, @DESTIPO, " & codUsuario & ", " & codEmpresa & ", GETDATE(), @CODPRODUCTO )"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' codigo is stored as NUMTIPO, not as the key.
            cmd.Parameters.AddWithValue("@NUMTIPO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESTIPO", If(descripcion, ""))
            ' A Producto that isn't a number throws here, so the insert never runs and the method
            ' returns False.
            cmd.Parameters.AddWithValue("@CODPRODUCTO", Decimal.Parse(Producto, CultureInfo.InvariantCulture))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Tipo Maquina", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarTipoMaquina")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Modificar(codigo As Long, numcodigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long, Producto As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTipoMaquina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only the description, user, timestamp and product change; NUMTIPO stays as it is,
            ' and numcodigo feeds the audit entry only.
            sql = "UPDATE TIPOMAQUINA SET DESTIPO = @DESTIPO, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() , CODPRODUCTO = @CODPRODUCTO WHERE CODTIPO = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESTIPO", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@CODPRODUCTO", Decimal.Parse(Producto, CultureInfo.InvariantCulture))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Tipo Maquina", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTipoMaquina")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' The error is shown only after the rollback has been attempted.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Eliminar(codigo As Long, numcodigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTipoMaquina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Deletes by key; a key with no row still commits and returns True. The audit call
            ' gets the same cmd, which still carries this transaction.
            sql = "DELETE FROM TIPOMAQUINA WHERE CODTIPO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Tipo Maquina", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTipoMaquina")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' The argument is a company code, and every CODTIPO of that company is returned in the reused
    ''' dtCodigo, which is cleared first.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODTIPO FROM TIPOMAQUINA WHERE CODEMPRESA = " & codigo & ""
        Try
            With cmd
                .Connection = sqlc
                .CommandText = sql
                da = New SqlDataAdapter(cmd)
                da.Fill(dtCodigo)
            End With
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    Public Function DsRecorrerDescripcion(codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The inner join means a type whose CODPRODUCTO has no PRODUCTOS row yields no row at all;
        ' RTRIM strips trailing spaces from NUMTIPO and DESTIPO.
        sql = "SELECT RTRIM(NUMTIPO) AS NUMTIPO, RTRIM(DESTIPO) AS DESTIPO, TM.CODPRODUCTO, P.DESPRODUCTO, P.CODIGOBARRA FROM TIPOMAQUINA TM INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = TM.CODPRODUCTO WHERE CODTIPO = " & codigo & ""
        Try
            With cmd
                .Connection = sqlc
                .CommandText = sql
                da = New SqlDataAdapter(cmd)
                da.Fill(dtDescripcion)
            End With
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class
