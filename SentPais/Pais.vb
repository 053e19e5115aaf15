' Writes and reads rows of the SQL Server tables PAIS and TALLE. Each write method opens the
' shared connection through ser and starts a named ReadCommitted transaction. It then runs one
' INSERT, UPDATE or DELETE on the shared command and hands that same command to
' auditoria.InsertarTabla. It commits, or rolls back and returns False on any exception, and
' closes the connection in Finally. The read methods fill one of two DataTable fields and return
' that same object, so each call wipes the rows a caller got from the previous call.
Imports System.Data.SqlClient
Public Class Pais

    Private funcion As New Funcion.Funcion
    Private ReadOnly auditoria As New SentAuditoria.Auditoria
    Private ReadOnly ser As New BD.ABD

    ''' <summary>
    ''' Connection, command, transaction and SQL text are instance fields reused by every method, so
    ''' each call overwrites what the previous one left and one instance is not suited to running
    ''' two calls at once.
    ''' </summary>
    Private sqlc As SqlConnection
    Private ReadOnly cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String

    ''' <summary>
    ''' Created once and returned by reference; a table a caller still holds from an earlier read
    ''' has its rows cleared and refilled by the next read that uses it.
    ''' </summary>
    Private ReadOnly dtCodigo As New DataTable("CODIGO")
    Private ReadOnly dtDescripcion As New DataTable("DESCRIPCION")

    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' The command gets its connection and transaction only inside each method, after ser.Abrir has
    ''' run.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Adds a PAIS row whose CODPAIS is computed in the same batch and writes an audit entry;
    ''' returns True only if both succeed and the commit goes through.
    ''' </summary>
    Public Function Insertar(codigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so ser.Abrir must come first; the name given
        ' here is the one passed to Rollback in the Catch.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' CODPAIS is one past the current maximum: an empty table gives ISNULL(NULL,0)+1 = 1,
            ' a maximum of 7 gives 8. codUsuario and codEmpresa are Long and are concatenated as
            ' digits; the two text values go through parameters.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " _
                & "SET @CODIGO = (SELECT ISNULL(MAX(CODPAIS), 0) + 1 FROM PAIS) " _
                & "INSERT INTO PAIS(" _
                & "CODPAIS, " _
                & "NUMPAIS, " _
                & "DESPAIS, " _
                & "CODUSUARIO, " _
                & "CODEMPRESA, " _
                & "FECGRA) " _
                & "VALUES(" _
                & "@CODIGO, " _
                & "@NUMPAIS, " _
                & "@DESPAIS, " _
                & "" & codUsuario & ", " _
                & "" & codEmpresa & ", " _
                & "GETDATE() )"
            cmd.CommandText = sql
            ' The command is shared, so parameters left by an earlier call are dropped before
            ' adding this call's.
            cmd.Parameters.Clear()
            ' Nothing becomes an empty string because SqlClient does not send a parameter whose
            ' value is Nothing, and the command would fail.
            cmd.Parameters.AddWithValue("@NUMPAIS", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESPAIS", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            ' Clearing again hands the audit call the shared command without this insert's
            ' parameters.
            cmd.Parameters.Clear()

            ' Runs before Commit, so an exception from the audit call lands in the Catch, which
            ' rolls back the insert as well. The flags are 1,0,0 here, 0,1,0 in the modify methods
            ' and 0,0,1 in the delete methods.
            auditoria.InsertarTabla("Pais", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarPais")
            Catch exx As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Whether or not the rollback itself throws, the caller only sees False; the exception
            ' is not rethrown.
            Return False
        Finally
            ' Runs on every exit path, including after the Return statements above.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as Insertar for TALLE, but NUMTALLE is the supplied codigo rather than a
    ''' computed key, and codEmpresa is written into CODEMPRESA.
    ''' </summary>
    Public Function InsertarMedida(codigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMedida")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "INSERT " _
                & "INTO TALLE(" _
                & "NUMTALLE, " _
                & "CODEMPRESA, " _
                & "DESTALLE, " _
                & "CODUSUARIO, " _
                & "FECGRA) " _
                & "VALUES(" _
                & "@NUMTALLE, " _
                & "" & codEmpresa & ", " _
                & "@DESTALLE, " _
                & "" & codUsuario & ", " _
                & "GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMTALLE", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESTALLE", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Insertar Medida", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarMedida")
            Catch exx As Exception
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
    ''' Changes only description, user and timestamp of the PAIS row matched by numeric CODPAIS;
    ''' numcodigo only fills the audit entry. The affected-row count is not checked, so a missing
    ''' row still commits and returns True.
    ''' </summary>
    Public Function Modificar(codigo As Long, numcodigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE PAIS " _
                & "SET DESPAIS = @DESPAIS, " _
                & "CODUSUARIO = " & codUsuario & ", " _
                & "FECGRA = GETDATE() " _
                & "WHERE CODPAIS = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESPAIS", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Pais", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPais")
            Catch exx As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Eliminar, this path shows the full exception text in a message
            ' box before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates DESTALLE for the TALLE row matched by NUMTALLE and CODEMPRESA together, so rows with
    ''' the same NUMTALLE under another company are not touched.
    ''' </summary>
    Public Function ModificarMedida(codigo As Long, numcodigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMedida")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE TALLE " _
                & "SET DESTALLE = @DESTALLE, " _
                & "CODUSUARIO = " & codUsuario & ", " _
                 & "FECGRA = GETDATE() " _
                 & "WHERE NUMTALLE = '" & codigo & "' AND " _
                 & "CODEMPRESA = " & codEmpresa & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESTALLE", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Insertar Medida", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarMedida")
            Catch exx As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the PAIS row by CODPAIS; numcodigo and descripcion take no part in the DELETE and
    ''' only fill the audit entry. No parameters are added because the key is concatenated.
    ''' </summary>
    Public Function Eliminar(codigo As Long, numcodigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE " _
                & "FROM PAIS " _
                & "WHERE CODPAIS = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Pais", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPais")
            Catch exx As Exception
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
    ''' Deletes TALLE rows by NUMTALLE, with the audit entry written under the same transaction
    ''' before commit.
    ''' </summary>
    Public Function EliminarMedida(codigo As Long, numcodigo As String, descripcion As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPais")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE " _
                & "FROM TALLE " _
                & "WHERE NUMTALLE = '" & codigo & "' "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Pais", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPais")
            Catch exx As Exception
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
    ''' Returns the CODPAIS of every PAIS row whose CODEMPRESA equals codigo, so the argument is a
    ''' company code, not a PAIS key.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo As Long) As DataTable
        ' Fill appends to rows already present, so clearing first keeps the previous call's rows
        ' out of the result.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPAIS " _
            & "FROM PAIS " _
            & "WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' The adapter uses cmd as its SELECT command; Fill leaves an already-open connection
            ' open, which is why ser.Cerrar in Finally is still needed.
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Exceptions are swallowed, so on failure the caller gets the cleared, empty table and
        ' cannot tell a failed query from one with no rows.
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Runs the same PAIS query as DsRecorrerCodigo and fills the same dtCodigo object, so a call
    ''' to either clears rows the other returned.
    ''' </summary>
    Public Function DsRecorrerCodigoMedida(codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPAIS " _
            & "FROM PAIS " _
            & "WHERE CODEMPRESA = " & codigo & ""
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

    ''' <summary>
    ''' Fetches NUMPAIS and DESPAIS for one CODPAIS, with RTRIM removing trailing blanks; a key with
    ''' no row gives an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(NUMPAIS) AS NUMPAIS, " _
            & "RTRIM(DESPAIS) AS DESPAIS " _
            & "FROM PAIS " _
            & "WHERE CODPAIS = " & codigo & ""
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

    ''' <summary>
    ''' Same query and same dtDescripcion object as DsRecorrerDescripcion, so results from the two
    ''' share one table.
    ''' </summary>
    Public Function DsRecorrerDescripcionMedida(codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(NUMPAIS) AS NUMPAIS, " _
            & "RTRIM(DESPAIS) AS DESPAIS " _
            & "FROM PAIS " _
           & "WHERE CODPAIS = " & codigo & ""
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
