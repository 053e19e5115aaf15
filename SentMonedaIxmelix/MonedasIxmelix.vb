' Keeps a company's currency list in the MonedaIxmelix table: it inserts, updates and deletes
' currency rows and reads them back for browsing and combo boxes. Every write opens the shared
' connection through ABD, starts a named transaction, runs its SQL on the shared command, logs the
' change through Auditoria on that same command, and then commits. If any step fails, it rolls
' back and returns False. The connection, command, transaction, SQL text, data tables and decimal
' flag are fields shared by all methods, so calls on one instance must not overlap.
Imports System.Data.SqlClient
Imports BD
Imports SentAuditoria

Public Class MonedasIxmelix

#Region "Variables"

    Private funcion As New Funcion.Funcion()
    Private auditoria As New Auditoria
    Private ser As New ABD
    Private sqlc As New SqlConnection
    Private cmd As New SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String

    ''' <summary>
    ''' These tables are reused by every call: each read clears the rows and refills the same
    ''' instance, so a table returned earlier changes when the method is called again.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' Holds the Boolean decimales as 0 or 1 for the SQL text; Insertar and Modificar always set it
    ''' before they use it.
    ''' </summary>
    Private auxdecimal As Integer
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Returns True only after the insert and its audit row are both committed.
    ''' </summary>
    Public Function Insertar( _
    ByVal codigo As String, _
    ByVal descripcion As String, _
    ByVal simbolo As String, _
    ByVal prioridad As Integer, _
    ByVal decimales As Boolean, _
    ByVal codUsuario As Long, _
    ByVal codEmpresa As Long) As Boolean

        ' The connection is opened before the Try, so an exception here reaches the caller instead
        ' of becoming False, while the Finally still closes the connection.
        ser.Abrir(sqlc)
        Try
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "InsertarMoneda")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' When the new currency asks for priority 1, funcion checks the MONEDA priority column for
        ' the company and, if it finds one set, calls EstablerPrioridad with 0.
        If prioridad = 1 Then
            If funcion.ExistePrioridad("MONEDA", "CODMONEDA", codEmpresa, "codempresa", "prioridad") = True Then
                funcion.EstablerPrioridad("MONEDA", codUsuario, codEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        If decimales = True Then
            auxdecimal = 1
        ElseIf decimales = False Then
            auxdecimal = 0
        End If

            sql = ""
            ' The code is computed in the same batch as MAX(CODMONEDA)+1 over the whole table, not
            ' per company. If the highest code is 7, the new row gets 8; on an empty table ISNULL
            ' gives 0, so the first code is 1.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODMONEDA), 0) + 1 FROM MonedaIxmelix) " & _
            "INSERT INTO MonedaIxmelix(CODMONEDA, NUMMONEDA, DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES, CODUSUARIO, CODEMPRESA, FECGRA) " & _
            "VALUES(@CODIGO, @NUMMONEDA, @DESMONEDA, @SIMBOLO, " & _
            prioridad & ", " & auxdecimal & ", " & codUsuario & ", " & codEmpresa & ", GETDATE())"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A Nothing string is sent as empty text.
            cmd.Parameters.AddWithValue("@NUMMONEDA", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESMONEDA", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@SIMBOLO", If(simbolo, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The flags 1,0,0 mark an insert; Modificar passes 0,1,0 and Eliminar passes 0,0,1.
            ' The command still carries myTrans, so the audit call runs before the commit.
            auditoria.InsertarTabla("Moneda", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()

            Return True
        Catch ex As Exception
            ' Whether or not the rollback itself throws, every path out of this handler returns
            ' False.
            Try
                myTrans.Rollback("InsertarMoneda")
            Catch exe As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar( _
    ByVal codigo As Long, _
    ByVal numcodigo As String, _
    ByVal descripcion As String, _
    ByVal simbolo As String, _
    ByVal prioridad As Integer, _
    ByVal decimales As Boolean, _
    ByVal codUsuario As Long, _
    ByVal codEmpresa As Long) As Boolean

        ' Unlike Insertar, opening the connection and starting the transaction happen before the
        ' Try. An exception here therefore skips the Finally and reaches the caller.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarMoneda")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If prioridad = 1 Then
            If funcion.ExistePrioridad("MONEDA", "CODMONEDA", codEmpresa, "codempresa", "prioridad") = True Then
                funcion.EstablerPrioridad("MONEDA", codUsuario, codEmpresa, "CODUSUARIO", "FECGRA", "codempresa", "prioridad", 0)
            End If
        End If

        If decimales = True Then
            auxdecimal = 1
        ElseIf decimales = False Then
            auxdecimal = 0
        End If

        Try
            sql = ""
            ' Only the description, symbol, priority, decimals, user and timestamp change.
            ' NUMMONEDA is not updated; numcodigo is used only for the audit row.
            sql = "UPDATE MonedaIxmelix SET DESMONEDA = @DESMONEDA, SIMBOLO = @SIMBOLO, " & _
            "PRIORIDAD = " & prioridad & ", DECIMALES = " & auxdecimal & ", CODUSUARIO = " & codUsuario & ", " & _
            "FECGRA = GETDATE() WHERE CODMONEDA = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESMONEDA", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@SIMBOLO", If(simbolo, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Moneda", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMoneda")
            Catch exe As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' This is the only write method that shows the exception to the user before returning
            ' False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar( _
    ByVal codigo As Long, _
    ByVal numcodigo As String, _
    ByVal descripcion As String, _
    ByVal codUsuario As Long, _
    ByVal codEmpresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "EliminarMoneda")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Deletes by CODMONEDA alone; zero matched rows does not raise, so the audit row is
            ' still written and the method returns True.
            sql = "DELETE FROM MonedaIxmelix" & _
            " WHERE CODMONEDA = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Moneda", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMoneda")
            Catch exe As Exception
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
    ''' Returns the currency codes of one company. Any error is swallowed, so the caller gets the
    ''' cleared table, possibly empty, and cannot tell failure from no rows.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODMONEDA FROM MonedaIxmelix " & _
        "WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch e As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the editable fields of one currency, with RTRIM removing padding from the text
    ''' columns. Unlike DsRecorrerCodigo, errors are rethrown to the caller.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(NUMMONEDA) AS NUMMONEDA, RTRIM(DESMONEDA) AS DESMONEDA, " & _
        "RTRIM(SIMBOLO) AS SIMBOLO, PRIORIDAD, DECIMALES FROM MonedaIxmelix " & _
        "WHERE CODMONEDA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch e As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ' Funcion para Llenar el ComboBox de Monedas
    Public Function ComBoMonedas(ByVal Codigo_De_Empresa As Integer) As DataSet
        ' A new DataSet is built on each call, so returned results are not shared. Fill places the
        ' rows in a table named "Table", sorted by NUMMONEDA.
        Dim ds As New DataSet

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODMONEDA, CODUSUARIO, CODEMPRESA, RTRIM(NUMMONEDA) AS NUMMONEDA, " & _
        "RTRIM(DESMONEDA) AS DESMONEDA, FECGRA, PRIORIDAD, RTRIM(SIMBOLO) AS SIMBOLO " & _
        "FROM MonedaIxmelix WHERE CODEMPRESA = " & Codigo_De_Empresa & " ORDER BY NUMMONEDA "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(ds)
        Catch e As Exception
            Throw

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return ds

    End Function

#End Region

End Class
