' Provides create, update and delete for transport-type rows, plus two lookups that return
' DataTables. Each write method opens the shared connection, starts a named ReadCommitted
' transaction on it, and runs its SQL and then the audit insert on the same command. The method
' commits only if both succeed, otherwise rolls back and returns False. The connection, command,
' transaction and result tables are fields reused across calls, so one instance should not run two
' calls at once.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria

Public Class TipoTranporte

#Region "Variables"

    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD

    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String

    ''' <summary>
    ''' Each lookup refills the same instance every call, so a table a caller already holds changes
    ''' on the next lookup.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")

    Private dr As SqlDataReader
    Private da As SqlDataAdapter

#End Region

#Region "Métodos Generales"

    Public Sub New()

        cmd = New SqlCommand
        sqlc = New SqlConnection

    End Sub

#End Region

#Region "Manteniento Tipo Transporte"

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'Inicia el sistema de capas
        ser.Abrir(sqlc)
        'Inicio de la transacción
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTipoTransporte")
        'Comando de transacción
        Me.cmd.Connection = Me.sqlc
        'Transacción
        Me.cmd.Transaction = Me.myTrans

        ' Reached only after the connection is open and the transaction has started; an error in
        ' those earlier steps escapes without rollback or close.
        Try

            sql = ""
            ' The new key is the table's highest CODTRANSPORTE plus one, with ISNULL giving 1 for
            ' an empty table; a maximum of 7 yields 8.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSPORTE), 0) + 1 FROM TIPOTRANSPORTE) " & _
                  "INSERT INTO TIPOTRANSPORTE(CODTRANSPORTE, NUMTRANSPORTE, DESTRANSPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMTRANSPORTE, @DESTRANSPORTE, " & codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing code or description is stored as an empty string rather than DBNull.
            cmd.Parameters.AddWithValue("@NUMTRANSPORTE", If(codigo, String.Empty))
            cmd.Parameters.AddWithValue("@DESTRANSPORTE", If(descripcion, String.Empty))
            cmd.ExecuteNonQuery()
            ' The command is passed on to the audit call, so its parameters are cleared here
            ' first.
            cmd.Parameters.Clear()
            ' The audit row runs on the same command and transaction, so a failed audit also
            ' undoes the insert; the 1,0,0 flags distinguish it from update (0,1,0) and delete
            ' (0,0,1).
            auditoria.InsertarTabla("Tipo de Transporte", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, Me.cmd)

            Me.myTrans.Commit()
            Insertar = True

        Catch ex As Exception

            MsgBox(ex.ToString)

            Try
                Me.myTrans.Rollback("InsertarTipoTransporte")
            Catch rollEx As Exception
                ' The rollback failure is swallowed; both branches end in returning False.
                If (Not Me.myTrans.Connection Is Nothing) Then Return False
            End Try

            Return False

        Finally

            Me.ser.Cerrar(Me.sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Only the description, user and timestamp change; numcodigo and codEmpresa are used only for
    ''' the audit row.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'Inicia el sistema de capas
        ser.Abrir(sqlc)
        'Inicio de la transacción
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTipoTransporte")
        'Comando de transacción
        Me.cmd.Connection = Me.sqlc
        'Transacción
        Me.cmd.Transaction = Me.myTrans

        Try

            sql = ""
            sql = "UPDATE TIPOTRANSPORTE " & _
                  "SET DESTRANSPORTE = @DESTRANSPORTE, CODUSUARIO = " & codUsuario & ", " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE CODTRANSPORTE = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESTRANSPORTE", If(descripcion, String.Empty))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Tipo de Transporte", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, Me.cmd)

            Me.myTrans.Commit()
            Modificar = True

        Catch ex As Exception

            Try
                Me.myTrans.Rollback("ModificarTipoTransporte")
            Catch rollEx As Exception
                If (Not Me.myTrans.Connection Is Nothing) Then Return False
            End Try

            MsgBox(ex.ToString)
            Return False

        Finally

            Me.ser.Cerrar(Me.sqlc)

        End Try

    End Function

    ''' <summary>
    ''' Failures return False without showing the error, unlike the other two write methods.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'Inicia el sistema de capas
        ser.Abrir(sqlc)
        'Inicio de la transacción
        Me.myTrans = Me.sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTipoTransporte")
        'Comando de transacción
        Me.cmd.Connection = Me.sqlc
        'Transacción
        Me.cmd.Transaction = Me.myTrans

        Try

            sql = ""
            sql = "DELETE FROM TIPOTRANSPORTE WHERE CODTRANSPORTE = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Tipo de Transporte", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, Me.cmd)

            Me.myTrans.Commit()
            Eliminar = True

        Catch ex As Exception

            Try
                Me.myTrans.Rollback("EliminarTipoTransporte")
            Catch rollEx As Exception
                If (Not Me.myTrans.Connection Is Nothing) Then Return False
            End Try

            Return False

        Finally

            Me.ser.Cerrar(Me.sqlc)

        End Try

    End Function

#End Region

#Region "Recorrer DataSet General"

    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        ' Fill appends, so clearing first keeps earlier results out of the returned table.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' The parameter is matched against CODEMPRESA, so this lists every transport code of one
        ' company.
        sql = "SELECT CODTRANSPORTE FROM TIPOTRANSPORTE WHERE CODEMPRESA = " & codigo & ""
        ' Any error is passed on to the caller; the connection is closed either way.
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

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' RTRIM strips trailing padding from both columns; a code with no row yields an empty
        ' table.
        sql = "SELECT RTRIM(NUMTRANSPORTE) AS NUMTRANSPORTE, RTRIM(DESTRANSPORTE) AS DESTRANSPORTE FROM TIPOTRANSPORTE WHERE CODTRANSPORTE = " & codigo & ""
        Try
            With cmd
                .Connection = sqlc
                .CommandText = sql
                da = New SqlDataAdapter(cmd)
                da.Fill(dtDescripcion)
            End With
        Catch ex As Exception
            ' Rethrowing keeps the caller's view of the error while Finally still closes the
            ' connection.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion


    End Function


#End Region

End Class
