' Keeps the PC table, which registers a machine by IP under a company and branch, and reads it
' back as DataTables. Insertar, Modificar and Eliminar each open the shared connection, start a
' named ReadCommitted transaction, run their statement, then pass the same command to the audit
' log before committing, so the change and its audit entry are committed together. The two reader
' methods fill DataTables held in fields and return those same objects, so a later call clears and
' refills what an earlier caller received. Every method reuses one SqlCommand and one
' SqlConnection, so calls on the same instance must not overlap.
Imports System.Data.SqlClient
Public Class RangoComprobante
    Private funcion As New Funcion.Funcion
    Private Auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Reused across calls. Clearing only the rows keeps the columns from the first Fill.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private ds As DataSet
    Private dt As New DataTable

    'CONSTRCUCTOR DE LA CLASE, INICIALIZAMOS LAS VARIABLES Y LOS OBJETOS NECESARIOS EN BASE DE DATOS
    Sub New()
        ' The connection starts empty. Each method hands it to ser.Abrir before use and to
        ' ser.Cerrar in its Finally block.
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    ''' <summary>
    ''' Returns True only after the insert and its audit record are committed. Any exception rolls
    ''' back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Ip As String, ByVal Descripcion_Pc As String, ByVal Nombre_Pc As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal codCobrador As String) As Boolean
        ' A collector code of "0" means no collector branch. It becomes the marker "NULL", which
        ' the @CODSUCURSALCOB parameter turns into DBNull, while the audit text shows "NULL".
        If codCobrador = "0" Then codCobrador = "NULL"
        ser.Abrir(sqlc)
        ' The transaction name given here is the name passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPc")
        cmd.Connection = sqlc
        ' A command run on a connection with a pending local transaction must carry that
        ' transaction, or ADO.NET refuses to execute it.
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The numeric codes are written into the SQL text and the text values are sent as
            ' parameters. FECGRA takes the server clock.
            sql = "INSERT INTO PC(CODUSUARIO, CODEMPRESA,CODSUCURSAL, IP, NOMBRE, DESCRIPCION, FECGRA,CODSUCURSALCOB) " &
            "VALUES (" & Codigo_De_Usuario & ", " & Codigo_De_Empresa & ", " & Codigo_Sucursal & ", @IP, @NOMBRE, @DESCRIPCION, GETDATE(), @CODSUCURSALCOB)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string, so these columns receive ''
            ' rather than NULL.
            cmd.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre_Pc, ""))
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(Descripcion_Pc, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSALCOB", If(codCobrador Is Nothing OrElse codCobrador = "NULL", CObj(DBNull.Value), CObj(codCobrador)))
            cmd.ExecuteNonQuery()
            ' The audit call receives this command with an empty parameter list, still bound to
            ' the open transaction.
            cmd.Parameters.Clear()
            ' The three numeric flags mark the operation: 1,0,0 here, 0,1,0 in Modificar and 0,0,1
            ' in Eliminar. The branch description is looked up by company and branch code.
            Auditoria.InsertarTabla("Habilitar Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_De_Empresa), "Ip:" & Codigo_Ip & "Nombre Pc: " & Nombre_Pc & "Descripcion: " & Descripcion_Pc & " CodCobrador: " & codCobrador, 1, 0, 0, Codigo_De_Usuario, Codigo_De_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarPc")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on both paths, including after Return True, so the connection is always handed
            ' to ser.Cerrar.
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the row matching IP, branch and company. The affected row count is not checked, so a
    ''' match on no row still returns True.
    ''' </summary>
    Public Function Eliminar(ByVal Codigo_De_Pc As String, ByVal codSucursal As Long, ByVal Nombre_PC As String, ByVal Descripcion_PC As String, ByVal usucodigo As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPc")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM PC " &
                  "WHERE IP = @IP " &
                  "AND CODSUCURSAL = " & codSucursal & " " &
                  "AND CODEMPRESA = " & codEmpresa & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_De_Pc, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Habilitar Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), "Ip:" & Codigo_De_Pc & "Nombre Pc: " & Nombre_PC & "Descripcion: " & Descripcion_PC, 0, 0, 1, usucodigo, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPc")
            Catch ex2 As SqlException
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
    ''' Updates the row found by IP, branch and company. CODSUCURSAL is set to the same value it is
    ''' filtered on, so the row stays in its branch, while the user, date and collector branch are
    ''' refreshed.
    ''' </summary>
    Public Function Modificar(ByVal Codigo_De_Pc As String, ByVal Nombre_De_Pc As String, ByVal Descripcion_De_Pc As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal codCobrador As String) As Boolean
        If codCobrador = "0" Then codCobrador = "NULL"
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPc")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE PC SET DESCRIPCION = @DESCRIPCION, NOMBRE = @NOMBRE, " &
                  "CODUSUARIO = " & Codigo_De_Usuario & ",  " &
                  "CODSUCURSAL = " & Codigo_Sucursal & ", " &
                  "FECGRA = GETDATE (), " &
                  "CODSUCURSALCOB=@CODSUCURSALCOB " &
                  " WHERE IP = @IP and CODSUCURSAL = " & Codigo_Sucursal & " and CodEmpresa = " & Codigo_De_Empresa & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCRIPCION", If(Descripcion_De_Pc, ""))
            cmd.Parameters.AddWithValue("@NOMBRE", If(Nombre_De_Pc, ""))
            cmd.Parameters.AddWithValue("@CODSUCURSALCOB", If(codCobrador Is Nothing OrElse codCobrador = "NULL", CObj(DBNull.Value), CObj(codCobrador)))
            cmd.Parameters.AddWithValue("@IP", If(Codigo_De_Pc, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Auditoria.InsertarTabla("Habilitar Maquina", "Sucursal: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Codigo_Sucursal, Codigo_De_Empresa), "Ip:" & Codigo_De_Pc & "Nombre Pc: " & Nombre_De_Pc & "Descripcion: " & Descripcion_De_Pc & " COBRADOR:" & codCobrador, 0, 1, 0, Codigo_De_Usuario, Codigo_De_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Unlike the other write methods, this one shows the full exception text to the user
            ' before rolling back.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarPc")
            Catch ex2 As SqlException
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
    ''' Lists every PC of a company, ordered by branch and then IP, with trailing spaces trimmed
    ''' from IP. On error the message is shown and the table is returned with whatever rows were
    ''' filled, possibly none.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_De_Empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(IP) AS IP, CODSUCURSAL, CODEMPRESA FROM PC " &
              "WHERE CODEMPRESA = " & Codigo_De_Empresa & " " &
              "ORDER BY CODSUCURSAL, IP"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            ' A new adapter is built on the shared command each call. Fill uses the connection
            ' already opened by ser.Abrir.
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Reads one PC's details. The inner join drops a PC whose branch is not in SUCURSAL. The left
    ''' join keeps a PC with no collector branch, and ISNULL then gives '' for its number and
    ''' description and 0 for its code.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codSucursal As Long, ByVal Codigo_De_Pc As String, ByVal Codigo_De_Empresa As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(P.IP) AS IP, RTRIM(P.NOMBRE) AS NOMBRE, RTRIM(P.DESCRIPCION) AS DESCRIPCION, ISNULL(P.CODSUCURSAL,0) AS CODSUCURSAL, " &
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL ,RTRIM (ISNULL(SC.NUMSUCURSALCOB,''))NUMSUCURSALCOB," &
              "RTRIM (ISNULL(SC.CODSUCURSALCOB,0))CODSUCURSALCOB,RTRIM (ISNULL(SC.DESSUCURSALCOB,''))DESSUCURSALCOB" & vbCrLf &
              "FROM PC P INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
              "LEFT JOIN SUCURSAL_COB SC ON SC.CODSUCURSALCOB = P.CODSUCURSALCOB" & vbCrLf &
              "WHERE P.IP = @IP AND P.CODSUCURSAL = " & codSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(Codigo_De_Pc, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
            ' Clearing the parameters again leaves the shared command empty for the next method
            ' that uses it.
            cmd.Parameters.Clear()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class
