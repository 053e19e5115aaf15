Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports BD
Imports SentAuditoria

Public Class Clienteagrupacion
    Private objFuncion As New Funcion.Funcion
    Private objAuditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD

    'Creamos variables para utilizar en la conexion-transacion TRANSACT-SQL
    Dim sqlc As SqlClient.SqlConnection
    ''' <summary>
    ''' The connection, command and transaction belong to the instance and every method reuses them,
    ''' so one instance runs one operation at a time.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    'CONTRUCTOR DE LA CLASE - LO USAMOS PARA INICIALIZAR LAS VARIABLES
    Public Sub New()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        cmd = New SqlCommand
        sqlc = New SqlConnection

    End Sub

    ''' <summary>
    ''' codigo is the visible grouping number stored in NUMCLIENTEAGRUPACION; the key is generated
    ''' in SQL.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'Abrimos conexion
        ser.Abrir(sqlc)

        'Comenzamos la transaccion de inserccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ClienteAgrupacion")

        'Relacionamos la conexion abierta y la transaccion al objeto COMMAND
        cmd.Connection = sqlc
        cmd.Transaction = myTrans


        Try
            sql = ""
            ' The new key is one more than the highest key across every company, not per company,
            ' and is worked out in the same statement and transaction as the insert. An empty
            ' table gives 1; a highest key of 41 gives 42.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODCLIENTEAGRUPACION), 0) + 1 FROM CLIENTEAGRUPACION) " & _
                  "INSERT INTO CLIENTEAGRUPACION(CODCLIENTEAGRUPACION, NUMCLIENTEAGRUPACION, DESCLIENTEAGRUPACION, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                  "VALUES(@CODIGO, @NUMCLIENTEAGRUPACION, @DESCLIENTEAGRUPACION, " & codUsuario & ", " & codEmpresa & ", GETDATE() )"

            'Indicamos el comando a ejecutar
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing is sent as an empty string.
            cmd.Parameters.AddWithValue("@NUMCLIENTEAGRUPACION", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCLIENTEAGRUPACION", If(descripcion, ""))
            'Lanzamos el comando
            cmd.ExecuteNonQuery()
            ' Cleared so the audit call does not get this statement's parameters.
            cmd.Parameters.Clear()
            ' The audit is written before Commit with the same command, which is bound to this
            ' connection and transaction, so an exception there rolls back the insert as well.
            objAuditoria.InsertarTabla("Cliente Agrupacion", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            'Si hubiese mas consultas como insert o UPDATE, se haria la llamada a ExecuteQuery() las veces que sean necesarias

            myTrans.Commit()

            Return True

        Catch ex As Exception
            Try
                ' The name must match the one given to BeginTransaction above.
                myTrans.Rollback("ClienteAgrupacion")
            Catch exRoll As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            'Cerramos conexion
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' codigo selects the row; numcodigo is used only for the audit record.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'Abrimos conexion
        ser.Abrir(sqlc)

        'Comenzamos la transaccion de inserccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarClienteagrupacion")

        'Relacionamos la conexion abierta y la transaccion al objeto COMMAND
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Only the description, user and date change. The number and company stay as inserted.
            sql = "UPDATE CLIENTEAGRUPACION SET DESCLIENTEAGRUPACION = @DESCLIENTEAGRUPACION, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODCLIENTEAGRUPACION = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCLIENTEAGRUPACION", If(descripcion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            objAuditoria.InsertarTabla("Cliente Agrupacion", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()

            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("ModificarClienteagrupacion")
            Catch exRoll As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            ' Of the three change methods, only Modificar shows the error to the user. All three
            ' return False on failure.
            MsgBox(ex.ToString)
            Return False
        Finally
            'Cerramos conexion
            ser.Cerrar(sqlc)
        End Try

    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'Abrimos conexion
        ser.Abrir(sqlc)

        'Comenzamos la transaccion de inserccion
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarClienteagrupacion")

        'Relacionamos la conexion abierta y la transaccion al objeto COMMAND
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CLIENTEAGRUPACION WHERE CODCLIENTEAGRUPACION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            objAuditoria.InsertarTabla("Cliente Agrupacion", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()

            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarClienteagrupacion")
            Catch exRoll As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            'Cerramos conexion
            ser.Cerrar(sqlc)
        End Try

    End Function

    'METODO PARA RECORRER UN DATA SET
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' The same DataTable instance is cleared and returned on every call, so a table kept from
        ' an earlier call shows the new rows.
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        ' Here the argument is the company code.
        sql = "SELECT CODCLIENTEAGRUPACION FROM Clienteagrupacion WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function

    'METODO PARA RECORRER UN DATA SET
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)
        sql = ""
        ' RTRIM drops trailing spaces from both returned columns.
        sql = "SELECT RTRIM(NUMCLIENTEAGRUPACION) AS NUMCLIENTEAGRUPACION, RTRIM(DESCLIENTEAGRUPACION) AS DESCLIENTEAGRUPACION " & _
              "FROM CLIENTEAGRUPACION " & _
              "WHERE CODCLIENTEAGRUPACION = " & codigo & ""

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

        Return dtDescripcion

    End Function


End Class
