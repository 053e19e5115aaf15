' Keeps the laboratory table in SQL Server: the Insertar, Modificar and Eliminar methods each open
' the shared connection, start a named ReadCommitted transaction, run their statement, pass the
' same command to auditoria.InsertarTabla and commit. Any exception rolls the transaction back and
' returns False. Two read methods fill and return DataTable fields that the class reuses. Every
' method reassigns the shared sqlc, cmd, myTrans and sql fields, and ser.Cerrar in Finally closes
' the connection on each path.
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria
Imports System.Data.SqlClient
Imports System.Console
Imports BD.ABD


Public Class Laboratorio
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Its Abrir method must leave sqlc open, because BeginTransaction and the data adapters run on
    ''' that connection right afterwards.
    ''' </summary>
    Private ser As New ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' The same DataTable instance is returned on every call, so a later call clears rows that an
    ''' earlier caller is still holding.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    Sub New()
        cmd = New SqlCommand()
        sqlc = New SqlConnection()
    End Sub


    Public Function Insertar(ByVal codigo As String, _
           ByVal descripcion As String, _
           ByVal direccion As String, _
           ByVal telefono As String, ByVal fax As String, _
           ByVal email As String, ByVal web As String, _
           ByVal CodCiudad As String, ByVal codUsuario As Long, _
           ByVal codEmpresa As Long) As Boolean

        ' The connection is opened before the Try block, so a failure in Abrir or BeginTransaction
        ' reaches the caller as an exception instead of a False result.
        ser.Abrir(sqlc)
        ' Val turns "", "0" and non-numeric text into 0, so each of these is stored as a NULL
        ' city; for example Val("abc") = 0.
        If Val(CodCiudad) = 0 Then CodCiudad = "NULL"
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarLaboratorio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new key is MAX(CODLABORATORIO)+1 across the whole table, computed inside this
            ' transaction; an empty table yields ISNULL(NULL,0)+1 = 1. The user and company
            ' numbers are concatenated as Long literals, while the text fields travel as
            ' parameters.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODLABORATORIO), 0) + 1 FROM LABORATORIO) " & _
            "INSERT INTO LABORATORIO(CODLABORATORIO, NUMLABORATORIO, DESLABORATORIO, DIRECCION, " & _
            "TELEFONO, FAX, EMAIL ,WEB, CODCIUDAD, CODUSUARIO, CODEMPRESA, FECGRA) " & _
            "VALUES(@CODIGO, @NUMLABORATORIO, @DESLABORATORIO, @DIRECCION, " & _
            "@TELEFONO, @FAX, @EMAIL, @WEB, @CODCIUDAD," & codUsuario & "," & _
            codEmpresa & ",  GETDATE())"
            Me.cmd.CommandText = sql
            Me.cmd.Parameters.Clear()
            ' If(x, "") stores Nothing arguments as empty strings rather than NULL.
            Me.cmd.Parameters.AddWithValue("@NUMLABORATORIO", If(codigo, ""))
            Me.cmd.Parameters.AddWithValue("@DESLABORATORIO", If(descripcion, ""))
            Me.cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            Me.cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            Me.cmd.Parameters.AddWithValue("@FAX", If(fax, ""))
            Me.cmd.Parameters.AddWithValue("@EMAIL", If(email, ""))
            Me.cmd.Parameters.AddWithValue("@WEB", If(web, ""))
            ' "NULL" serves as a marker set above, and it becomes DBNull here rather than being
            ' sent as text.
            If CodCiudad = "NULL" Then
                Me.cmd.Parameters.AddWithValue("@CODCIUDAD", DBNull.Value)
            Else
                Me.cmd.Parameters.AddWithValue("@CODCIUDAD", CodCiudad)
            End If
            Me.cmd.ExecuteNonQuery()
            ' The parameters are cleared before the audit call, so InsertarTabla receives the
            ' command with an empty parameter collection but still bound to the open transaction.
            Me.cmd.Parameters.Clear()

            ' The audit call comes before Commit, so a failure in it rolls back the insert. Its
            ' three numeric flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Laboratorio", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If Rollback itself throws, both branches still end in Return False, so callers only
            ' ever see True or False.
            Try
                myTrans.Rollback("InsertarLaboratorio")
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

    Public Function Modificar(ByVal codigo As String, _
            ByVal descripcion As String, _
            ByVal direccion As String, _
            ByVal telefono As String, ByVal fax As String, _
            ByVal email As String, ByVal web As String, _
            ByVal CodCiudad As String, ByVal codUsuario As Long, _
            ByVal codEmpresa As Long) As Boolean
        ' codigo is used both as the row key in WHERE and as the audited code, and NUMLABORATORIO
        ' is never rewritten.
        Dim codOld As Object = codigo
        ser.Abrir(sqlc)
        ' Only the exact text "0" becomes NULL here, unlike Val in Insertar, so an empty string is
        ' sent to CODCIUDAD unchanged.
        If CodCiudad = "0" Then CodCiudad = "NULL"
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "Modificarlaboratorio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The row must match both the laboratory key and the company, and an update that
            ' matches no row still commits and returns True.
            sql = "UPDATE LABORATORIO " & _
            "SET DESLABORATORIO = @DESLABORATORIO, " & _
            " DIRECCION = @DIRECCION, TELEFONO = @TELEFONO, FAX = @FAX, EMAIL=@EMAIL, WEB = @WEB, " & _
            "CODCIUDAD = @CODCIUDAD, FECGRA = GETDATE() " & _
            "WHERE CODLABORATORIO = @CODLABORATORIO AND CODEMPRESA = " & codEmpresa & ""
            Me.cmd.CommandText = sql
            Me.cmd.Parameters.Clear()
            Me.cmd.Parameters.AddWithValue("@DESLABORATORIO", If(descripcion, ""))
            Me.cmd.Parameters.AddWithValue("@DIRECCION", If(direccion, ""))
            Me.cmd.Parameters.AddWithValue("@TELEFONO", If(telefono, ""))
            Me.cmd.Parameters.AddWithValue("@FAX", If(fax, ""))
            Me.cmd.Parameters.AddWithValue("@EMAIL", If(email, ""))
            Me.cmd.Parameters.AddWithValue("@WEB", If(web, ""))
            If CodCiudad = "NULL" Then
                Me.cmd.Parameters.AddWithValue("@CODCIUDAD", DBNull.Value)
            Else
                Me.cmd.Parameters.AddWithValue("@CODCIUDAD", CodCiudad)
            End If
            Me.cmd.Parameters.AddWithValue("@CODLABORATORIO", codigo)
            Me.cmd.ExecuteNonQuery()
            Me.cmd.Parameters.Clear()

            auditoria.InsertarTabla("LABORATORIO", codOld, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Modificarlaboratorio")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' This is reached after the rollback, or when Rollback threw on a transaction whose
            ' Connection was already Nothing.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarLaboratorio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The delete filters only on the numeric key. numcodigo and descripcion are used only
            ' for the audit entry.
            sql = "DELETE FROM LABORATORIO " & _
                "WHERE CODLABORATORIO = " & codigo & " "
            Me.cmd.CommandText = sql
            Me.cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Laboratorio", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarLaboratorio")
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

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Clearing rows rather than creating a new table keeps the column schema from the first
        ' Fill.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The parameter is compared with CODEMPRESA, so it lists the laboratory keys of one
        ' company.
        sql = "SELECT CODLABORATORIO FROM LABORATORIO WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            Me.cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Errors are swallowed, so a failed query returns the table empty after the Clear
            ' above.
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
        ' The LEFT OUTER JOIN keeps laboratories with no city, and ISNULL then gives CODCIUDAD 0
        ' and empty city texts. RTRIM removes trailing padding from the fixed-width columns.
        sql = " SELECT RTRIM(L.NUMLABORATORIO)AS NUMLABORATORIO, RTRIM(L.DESLABORATORIO)AS DESLABORATORIO, " & _
            " RTRIM(L.DIRECCION)AS DIRECCION, RTRIM(L.TELEFONO)AS TELEFONO, " & _
            " RTRIM(L.FAX)AS FAX, " & _
            " ISNULL(L.EMAIL,'') AS EMAIL, " & _
            " ISNULL(RTRIM(L.WEB),'') AS WEB, " & _
            " ISNULL(C.CODCIUDAD,0) AS CODCIUDAD, " & _
            " ISNULL(C.DESCIUDAD,'') AS DESCIUDAD, " & _
            " ISNULL(C.NUMCIUDAD,'') AS NUMCIUDAD " & _
            " FROM LABORATORIO L LEFT OUTER JOIN " & _
            " CIUDAD C ON " & _
            " C.CODCIUDAD = L.CODCIUDAD " & _
            " WHERE L.CODLABORATORIO = " & codigo & " "
        Try
            cmd.Connection = sqlc
            Me.cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' Unlike DsRecorrerCodigo, this method shows the error in a message box and still
            ' returns the table, which may be empty.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class
