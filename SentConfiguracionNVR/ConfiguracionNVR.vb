' Saves, changes and deletes rows of CONFIGURACION_NVR, each in its own transaction together with
' an audit record, and reads rows back into two reusable DataTables. Each write opens the shared
' connection through ser and starts a named ReadCommitted transaction. It points the shared
' command at that transaction, runs its statement, then passes the same command to
' auditoria.InsertarTabla so the audit write joins the transaction before commit. On any exception
' the write rolls back and returns False, and Finally closes the connection. Because the
' connection, command, transaction, SQL text and tables are instance fields, one instance must not
' serve two calls at the same time.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion
Imports SentAuditoria

Public Class ConfiguracionNVR
    Private objFuncion As Funcion.Funcion = New Funcion.Funcion
    Private auditoria As SentAuditoria.Auditoria = New SentAuditoria.Auditoria
    Private ser As BD.ABD = New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Filled by DsRecorrerCodigo and returned to the caller as the same instance each time;
    ''' dtDescripcion is handled the same way by DsRecorrerDescripcion.
    ''' </summary>
    Private dtCodigo As DataTable = New DataTable("CODIGO")
    Private dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' The command and connection are created once here, then reopened and closed through ser on
    ''' every call.
    ''' </summary>
    Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    Public Function Insertar(ByVal codigo As String, ByVal codigo_sucursal As String, ByVal ip_dvr As String, ByVal puerto_dvr As String, _
                            ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal ip As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarConfiguracionNVR")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The key is computed inside the statement as the current maximum CODCONFIGURACION
            ' plus one, or 1 on an empty table; with keys 1 to 7 present the new row gets 8. The
            ' caller's codigo is stored in NUMCONFIGURACION, not used as the key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT " & _
                  "ISNULL(MAX(CODCONFIGURACION), 0) + 1 " & _
                  "FROM CONFIGURACION_NVR) " & _
                  "INSERT INTO CONFIGURACION_NVR(CODCONFIGURACION, NUMCONFIGURACION, CODSUCURSAL, IP_DVR, PUERTO_DVR, FECGRA, CODUSUARIO, CODEMPRESA, [IP]) " & _
                  "VALUES(@CODIGO, @NUMCONFIGURACION, @CODSUCURSAL, @IP_DVR, @PUERTO_DVR,  GETDATE(), " & codUsuario & ", " & codEmpresa & ", @IP)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing argument is stored as an empty string, because ADO.NET treats a parameter
            ' whose value is Nothing as not supplied.
            cmd.Parameters.AddWithValue("@NUMCONFIGURACION", If(codigo, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", If(codigo_sucursal, ""))
            cmd.Parameters.AddWithValue("@IP_DVR", If(ip_dvr, ""))
            cmd.Parameters.AddWithValue("@PUERTO_DVR", If(puerto_dvr, ""))
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.ExecuteNonQuery()
            ' The collection is emptied before the command is handed to the audit call, so that
            ' call starts without these parameters.
            cmd.Parameters.Clear()

            'Auditoria
            auditoria.InsertarTabla("ConfiguracionNVR", codigo, "IP: " & ip_dvr & " ; Puerto: " & puerto_dvr & "; Codsucursal: " & codigo_sucursal, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' The commit happens only after both the insert and the audit record have succeeded,
            ' so neither is kept without the other.
            myTrans.Commit()

            Return True
        Catch ex As Exception
            ' The rollback names the transaction. If the rollback itself throws, the method still
            ' returns False on every path.
            Try
                myTrans.Rollback("InsertarConfiguracionNVR")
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

    ''' <summary>
    ''' Here codigo is the row key used in WHERE, while numcodigo only labels the audit record;
    ''' NUMCONFIGURACION itself is left unchanged.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal ip_dvr As String, ByVal puerto_dvr As String, _
                            ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codigo_sucursal As String, ByVal ip As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarConfiguracionNVR")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE CONFIGURACION_NVR " & _
                  "SET IP_DVR = @IP_DVR" & _
                  ", CODUSUARIO = " & codUsuario & _
                  ", PUERTO_DVR = @PUERTO_DVR" & _
                  ", FECGRA = GETDATE()" & _
                  ", CODSUCURSAL = @CODSUCURSAL" & _
                  ", [IP] = @IP " & _
                  "WHERE CODCONFIGURACION = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP_DVR", If(ip_dvr, ""))
            cmd.Parameters.AddWithValue("@PUERTO_DVR", If(puerto_dvr, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSAL", If(codigo_sucursal, ""))
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            'Auditoria
            auditoria.InsertarTabla("ConfiguracionNVR", numcodigo, "IP: " & ip_dvr & " ; Puerto: " & puerto_dvr & "; Codsucursal: " & codigo_sucursal, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarConfiguracionNVR")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Eliminar, this path also shows the full exception text in a
            ' message box before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The address, port and branch arguments only build the audit text, since the row itself is
    ''' removed by key.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long _
                            , ByVal codEmpresa As Long, ByVal ip_dvr As String, ByVal puerto_dvr As String, ByVal codigo_sucursal As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarConfiguracionNVR")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            'Eliminar
            sql = ""
            sql = "DELETE FROM CONFIGURACION_NVR " & _
                  "WHERE CODCONFIGURACION = " & codigo & " "
            cmd.CommandText = sql
            ' No parameters are added here; the statement needs none, and the earlier writes leave
            ' the collection empty after running.
            cmd.ExecuteNonQuery()

            'Auditoria
            auditoria.InsertarTabla("ConfiguracionNVR", numcodigo, "IP: " & ip_dvr & " ; Puerto: " & puerto_dvr & "; Codsucursal: " & codigo_sucursal, 0, 0, 1, codUsuario, codEmpresa, cmd)
            ' The three numeric flags passed to the audit call are 0, 0, 1 here, against 1, 0, 0
            ' in Insertar and 0, 1, 0 in Modificar.
            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarConfiguracionNVR")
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
        ' The same DataTable instance is cleared and refilled on every call, so a table returned
        ' by an earlier call changes as well. A failing query passes its exception to the
        ' caller.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The argument is matched against CODEMPRESA, so the table lists every configuration key
        ' of one company.
        sql = "SELECT CODCONFIGURACION FROM CONFIGURACION_NVR " & _
              "WHERE CODEMPRESA = " & codigo & ""


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Fill adds rows to whatever the table already holds, so the Clear at the start keeps
            ' only this query's rows.
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' The table is cleared and refilled on each call like dtCodigo, so an earlier result changes
    ''' too, and a failing query passes its exception to the caller.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Both joins are inner joins, so a configuration returns no row unless its branch exists
        ' in SUCURSAL and a PC in that same branch has the same IP.
        sql = "SELECT RTRIM(C.NUMCONFIGURACION) AS NUMCONFIGURACION, RTRIM(C.IP_DVR) AS IP_DVR, C.PUERTO_DVR, " & vbCrLf & _
              "ISNULL(C.CODSUCURSAL,0) AS CODSUCURSAL , RTRIM(LTRIM(S.NUMSUCURSAL)) AS NUMSUCURSAL, RTRIM(LTRIM(S.DESSUCURSAL)) AS DESSUCURSAL,ISNULL(C.[IP],'')IP,ISNULL(PC.NOMBRE,'')NOMBRE " & vbCrLf & _
              "FROM CONFIGURACION_NVR " & vbCrLf & _
              "C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL" & vbCrLf & _
              "INNER JOIN PC PC ON PC.[IP] = C.[IP] AND PC.CODSUCURSAL = S.CODSUCURSAL" & vbCrLf & _
              "WHERE C.CODCONFIGURACION = " & codigo & ""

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

        ' At most one configuration key is matched, but the PC join can yield more than one row if
        ' several PC rows share that IP and branch.
        Return dtDescripcion
    End Function

End Class
