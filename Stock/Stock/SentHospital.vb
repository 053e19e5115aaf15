' Inserts, updates, deletes and reads rows of the HOSPITAL table. Each write passes the shared
' connection to ser.Abrir and starts a named ReadCommitted transaction. It then runs its statement
' and an audit row through auditoria.InsertarTabla on the same command, so both commit or roll
' back together, and ser.Cerrar runs in Finally. The connection, command, transaction, adapter and
' result tables are instance fields reused by every call, so calls on one instance must not
' overlap.
Imports System.Data
Imports System.Data.SqlClient

Namespace Stock
Public Class SentHospital
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Reused result tables. Each read clears and refills the same object and returns it, so a
    ''' caller holding an earlier result sees its rows replaced.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Only creates the connection object. Each method hands it to ser.Abrir before use and to
    ''' ser.Cerrar afterwards.
    ''' </summary>
    Sub New()
        sqlc = New SqlConnection
    End Sub
    Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal estado As Integer, ByVal tecnico As Integer,
                      ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarHOSPITAL")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new key is MAX(CODHOSPITAL)+1, or 1 on an empty table through ISNULL; with a
            ' maximum of 7 the row gets 8. UPDLOCK and HOLDLOCK keep the range locked until
            ' commit, so two concurrent inserts cannot read the same maximum.
            sql = "DECLARE @CODIGO AS NUMERIC(18) 
SET @CODIGO = (SELECT ISNULL(MAX(CODHOSPITAL), 0) + 1 FROM HOSPITAL WITH (UPDLOCK, HOLDLOCK)) 
INSERT INTO HOSPITAL(CODHOSPITAL, NUMHOSPITAL, DESHOSPITAL, 
DIRECCION, TELEFONO, CELULAR, 
CODUSUARIO, CODEMPRESA, FECGRA) 
VALUES(@CODIGO, @NUMHOSPITAL, @DESHOSPITAL, 
 @DIRECCION, @TELEFONO, 
 @CELULAR, " & codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Text values go in as parameters, with Nothing becoming an empty string. The numeric
            ' user and company codes are concatenated into the SQL.
            cmd.Parameters.AddWithValue("@NUMHOSPITAL", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESHOSPITAL", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The list is cleared so the audit call starts with no parameters on the same command
            ' and transaction. The audit gets the visible number rather than the generated key,
            ' with flags 1,0,0, compared with 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("HOSPITAL", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Any exception from the rollback is swallowed, and every failure path ends in
                ' False.
                myTrans.Rollback("InsertarHOSPITAL")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' codigo is the CODHOSPITAL key used in WHERE, and numcodigo is the visible number recorded in
    ''' the audit. NUMHOSPITAL and CODEMPRESA are not changed.
    ''' </summary>
    Function Modificar(ByVal codigo As String, ByVal numcodigo As String, ByVal descripcion As String, ByVal direccion As String, ByVal telefono As String, ByVal celular As String, ByVal estado As Integer, ByVal tecnico As Integer,
                       ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        Dim desEstado As String = ""

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarHOSPITAL")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE HOSPITAL 
SET DESHOSPITAL = @DESHOSPITAL, CODUSUARIO = " & codUsuario & ", 
DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, 
CELULAR = @CELULAR, 
FECGRA = GETDATE() 
WHERE CODHOSPITAL = @CODHOSPITAL"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESHOSPITAL", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            cmd.Parameters.AddWithValue("@CELULAR", If(celular, ""))
            cmd.Parameters.AddWithValue("@CODHOSPITAL", If(codigo, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("HOSPITAL", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarHOSPITAL")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Deletes by numeric key, then writes the audit row in the same transaction, so a failed audit
    ''' also undoes the delete.
    ''' </summary>
    Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarHOSPITAL")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM HOSPITAL WHERE CODHOSPITAL = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("HOSPITAL", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarHOSPITAL")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then Return False
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Here codigo is the company code, and the result lists that company's hospital keys. Errors
    ''' are ignored, so the table may come back empty or partly filled.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = "" : sql = "SELECT CODHOSPITAL FROM HOSPITAL WHERE CODEMPRESA = " & codigo & ""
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

    Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The LEFT OUTER JOIN keeps a hospital whose user row is missing, returning USUARIO 0 and
        ' an empty DESUSUARIO.
        sql = " SELECT RTRIM(H.NUMHOSPITAL) AS NUMHOSPITAL, RTRIM(H.DESHOSPITAL) AS DESHOSPITAL, 
 RTRIM(H.DIRECCION) AS DIRECCION, RTRIM(H.TELEFONO) AS TELEFONO, 
 RTRIM(H.CELULAR) AS CELULAR, 
 ISNULL(U.CODUSUARIO,0) AS USUARIO, 
 ISNULL(RTRIM(U.DESUSUARIO),'') AS DESUSUARIO 
 FROM HOSPITAL H 
 LEFT OUTER JOIN USUARIO U ON  H.CODUSUARIO = U.CODUSUARIO 
 WHERE CODHOSPITAL = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Unlike DsRecorrerCodigo, a failure here is shown to the user before the table is
            ' returned.
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function


End Class
End Namespace
