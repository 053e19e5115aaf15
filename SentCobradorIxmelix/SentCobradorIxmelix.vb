' Reads and writes collector records in the CobradorIxmelix table: insert, update and delete each
' run in their own transaction together with an audit row, and two queries fill reusable
' DataTables. All methods share one connection, one command, the transaction and the sql string
' held as fields, so one instance must not run two calls at once. Each method opens the connection
' through ser and closes it in its Finally block. The write methods pass the shared command, still
' bound to the open transaction, to auditoria.InsertarTabla, and commit only after that audit call
' returns.
Imports System.Data.SqlClient

Public Class SentCobradorIxmelix

    Private objFuncion As Funcion.Funcion    'Instanciar Funcion
    Private auditoria As SentAuditoria.Auditoria
    Private ser As BD.ABD
    Private sqlc As SqlClient.SqlConnection
    Private cmd As SqlClient.SqlCommand
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Both tables live as long as the instance and are returned by reference; each query clears
    ''' and refills the same table, so a table returned earlier changes on the next call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter

    Sub New()
        objFuncion = New Funcion.Funcion()
        auditoria = New SentAuditoria.Auditoria()
        ser = New BD.ABD
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub
    ''' <summary>
    ''' Returns True only after the insert and its audit row are committed; any exception rolls back
    ''' and returns False without rethrowing.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal usuario As String, ByVal comision As String, ByVal nrocta As String, ByVal nroplanilla As String, ByVal inactivo As Integer, ByVal zona As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ' A caller value of "0" means no linked user; it becomes the marker "NULL", which is later
        ' sent as DBNull.
        If usuario = "0" Then usuario = "NULL"
        ' An empty commission is stored as 0 instead of an empty string.
        If comision = "" Then comision = 0

        ' The connection must be open before BeginTransaction can be called on it.
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCobrador")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' The new key is the highest CODCOBRADOR plus one, for example 41 gives 42, and 1 on
            ' an empty table. UPDLOCK with HOLDLOCK keeps that range locked until the transaction
            ' ends, so two inserts cannot read the same maximum. The numeric arguments are
            ' concatenated into the text, while the string fields go in as parameters.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = " & _
                  "(SELECT ISNULL(MAX(CODCOBRADOR), 0) + 1 FROM CobradorIxmelix WITH (UPDLOCK, HOLDLOCK)) INSERT INTO " & _
                  "CobradorIxmelix(CODCOBRADOR, NUMCOBRADOR, DESCOBRADOR, USUARIO,PORCENCOMI,NROPLANILLA,NROCUENTA,ESTADOCOBRADOR, CODUSUARIO, CODEMPRESA, FECGRA, ZONA) " & _
                  "VALUES(@CODIGO, @NUMCOBRADOR, @DESCOBRADOR, @USUARIO, @PORCENCOMI, @NROPLANILLA, @NROCUENTA, " & inactivo & ", " & codUsuario & ", " & codEmpresa & ", GETDATE(), " & zona & ")"

            cmd.CommandText = sql
            ' The command object is reused across calls, so parameters left from an earlier call
            ' must be removed first.
            cmd.Parameters.Clear()
            ' If() turns Nothing into an empty string, so every parameter gets a value.
            cmd.Parameters.AddWithValue("@NUMCOBRADOR", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCOBRADOR", If(descripcion, ""))
            If usuario = "NULL" Then
                cmd.Parameters.AddWithValue("@USUARIO", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@USUARIO", If(usuario, ""))
            End If
            cmd.Parameters.AddWithValue("@PORCENCOMI", If(comision, ""))
            cmd.Parameters.AddWithValue("@NROPLANILLA", If(nroplanilla, ""))
            cmd.Parameters.AddWithValue("@NROCUENTA", If(nrocta, ""))
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before the command is handed to the audit call.
            cmd.Parameters.Clear()

            ' The flags 1,0,0 mark an insert; Modificar passes 0,1,0 and Eliminar 0,0,1. The audit
            ' row gets the caller's code, not the generated CODCOBRADOR.
            auditoria.InsertarTabla("Cobrador", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception
            Try
                ' The result is False whether or not the rollback itself succeeds.
                myTrans.Rollback("InsertarCobrador")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function
    ''' <summary>
    ''' The row is found by CODCOBRADOR; numcodigo only reaches the audit row, and NUMCOBRADOR is
    ''' never changed. An empty commission is not replaced by 0 here.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal usuario As String, ByVal comision As String, ByVal nrocta As String, ByVal nroplanilla As String, ByVal iactivo As Integer, ByVal zona As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        If usuario = "0" Then usuario = "NULL"

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCobrador")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The affected row count is not checked, so a CODCOBRADOR that matches no row still
            ' gets an audit row and returns True. FECGRA is reset to server time on every update.
            sql = "UPDATE CobradorIxmelix SET DESCOBRADOR = @DESCOBRADOR, CODUSUARIO = " & codUsuario & ", USUARIO = @USUARIO, PORCENCOMI=@PORCENCOMI" & _
                  ", NROCUENTA = @NROCUENTA ,NROPLANILLA=@NROPLANILLA,ESTADOCOBRADOR = " & iactivo & ", ZONA = " & zona & ", FECGRA = GETDATE() WHERE CODCOBRADOR = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCOBRADOR", If(descripcion, ""))
            If usuario = "NULL" Then
                cmd.Parameters.AddWithValue("@USUARIO", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@USUARIO", If(usuario, ""))
            End If
            cmd.Parameters.AddWithValue("@PORCENCOMI", If(comision, ""))
            cmd.Parameters.AddWithValue("@NROCUENTA", If(nrocta, ""))
            cmd.Parameters.AddWithValue("@NROPLANILLA", If(nroplanilla, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Cobrador", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCobrador")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Only this write method shows the exception text to the user before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function
    ''' <summary>
    ''' A code that matches no row still writes the audit row and returns True, because the affected
    ''' row count is not checked.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCobrador")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CobradorIxmelix WHERE CODCOBRADOR = " & codigo & " "

            cmd.CommandText = sql
            ' This clears parameters left from an earlier call; the DELETE itself takes none.
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Cobrador", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCobrador")

            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function
    ''' <summary>
    ''' The argument is matched against CODEMPRESA, so the result holds every collector code of one
    ''' company. Errors are swallowed and the table comes back empty or partly filled.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODCOBRADOR FROM CobradorIxmelix WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function
    ''' <summary>
    ''' The left join keeps collectors without a matching user, giving USUARIO 0 and an empty
    ''' DESUSUARIO. ISNULL defaults the state and zone to 0. An unknown code or a swallowed error
    ''' yields zero rows.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = " SELECT RTRIM(C.NUMCOBRADOR)AS NUMCOBRADOR, " & _
              "        RTRIM(C.DESCOBRADOR)AS DESCOBRADOR, " & _
              "        C.PORCENCOMI, " & _
              "        C.NROCUENTA,C.NROPLANILLA, " & _
              "        ISNULL(C.ESTADOCOBRADOR,0) AS ESTADOCOBRADOR, " & _
              "        ISNULL(U.CODUSUARIO,0) AS USUARIO, " & _
              "        ISNULL((RTRIM(U.DESUSUARIO)), '') AS DESUSUARIO, " & _
              "        ISNULL(C.ZONA,0) AS ZONA " & _
              " FROM CobradorIxmelix C " & _
              " LEFT OUTER JOIN " & _
              " USUARIO U ON " & _
              " C.USUARIO = U.CODUSUARIO " & _
              " WHERE CODCOBRADOR = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

End Class
