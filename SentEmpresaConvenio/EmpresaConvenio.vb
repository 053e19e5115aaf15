' Keeps the EMPRESACONVENIO table in SQL Server: it inserts, updates and deletes entries, and
' reads them back by key and owning company. Each write opens the shared connection through ser
' and runs its statement and an audit record on one shared command inside one transaction. It then
' commits, or rolls back on error, and closes the connection in Finally. Lookups reuse the same
' connection and command and fill class-level tables that are cleared at the start of each call,
' so one instance should not serve two calls at once.
Imports BD
Imports System.Data.SqlClient
Imports Funcion
Imports SentAuditoria
Public Class EmpresaConvenio

    Private objFuncion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' ser opens and closes every connection here; sqlc and cmd are shared by all methods, so their
    ''' settings carry over from one call to the next.
    ''' </summary>
    Private ser As New BD.ABD
    Private sqlc As New SqlClient.SqlConnection
    Private cmd As New SqlClient.SqlCommand
    Private myTrans As SqlClient.SqlTransaction
    Private sql As String
    ''' <summary>
    ''' These tables are handed to callers directly, so a later lookup clears and refills the same
    ''' object a caller already holds.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection
    Private ds As DataSet

    ''' <summary>
    ''' codigo is the visible number stored in NUMEMPRESACONV, not the key, which the SQL generates.
    ''' Null strings are stored as empty strings.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, porcentaje As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' The transaction name given here is the one passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEmpresa")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Next code is the highest existing one plus one, or 1 on an empty table: with a
            ' highest of 7 the new row gets 8. It is computed under a range lock held by the same
            ' transaction as the insert.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODEMPRESACONV), 0) + 1 FROM EMPRESACONVENIO WITH (UPDLOCK, HOLDLOCK)) " & _
            "INSERT INTO EMPRESACONVENIO(CODEMPRESACONV, NUMEMPRESACONV, DESEMPRESACONV, PORCENTAJE, " & _
                             "CODUSUARIO, CODEMPRESA, FECGRA) " & _
            "VALUES(@CODIGO, @NUMEMPRESACONV, @DESEMPRESACONV, @PORCENTAJE, " & _
                    codUsuario & ", " & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            ' cmd is shared, so parameters left from an earlier call are cleared before adding
            ' these.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMEMPRESACONV", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESEMPRESACONV", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@PORCENTAJE", If(porcentaje, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit record is written through the same command, so it commits or rolls back
            ' with the insert. The flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar,
            ' one per kind of change.
            auditoria.InsertarTabla("EMPRESA CONVENIO", _
                            codigo, _
                            descripcion, 1, 0, 0, _
                            codUsuario, _
                            codEmpresa, _
                            cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If the rollback itself throws, both branches still end in False; neither exception
            ' is rethrown.
            Try
                myTrans.Rollback("InsertarEmpresa")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally closes the connection even after the Return statements above.
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' codigo is the key CODEMPRESACONV. numcodigo only feeds the audit record, and NUMEMPRESACONV
    ''' and CODEMPRESA are left unchanged.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, _
                                      ByVal numcodigo As String, _
                                      ByVal descripcion As String, _
                                      ByVal porcentaje As String, _
                                      ByVal codUsuario As Long, _
                                      ByVal codempresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "ModificarEMPCONV")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE EMPRESACONVENIO SET DESEMPRESACONV = @DESEMPRESACONV, " & _
                "PORCENTAJE = @PORCENTAJE" & _
                 ", CODUSUARIO = " & codUsuario & _
                ", FECGRA = GETDATE() " & _
                "WHERE CODEMPRESACONV = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESEMPRESACONV", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@PORCENTAJE", If(porcentaje, ""))
            ' An update that matches no row still succeeds, is audited and returns True.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("EMPRESA CONVENIO", _
                                    numcodigo, _
                                    descripcion, 0, 1, 0, _
                                    codUsuario, _
                                    codempresa, _
                                    cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarEMPCONV")
            Catch ex1 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Of the three writes, only this one shows the exception text to the user before
            ' returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The row is chosen by key alone; numcodigo and descripcion are only copied into the audit
    ''' record.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, _
                             ByVal numcodigo As String, _
                             ByVal descripcion As String, _
                             ByVal codUsuario As Long, _
                             ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "EliminarEmp")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' With no company filter, any row with this key is removed, whatever its CODEMPRESA.
            sql = "DELETE FROM EMPRESACONVENIO WHERE CODEMPRESACONV = " & codigo & " "
            cmd.CommandText = sql
            ' A missing key deletes nothing but is still audited and returns True.
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("EMPRESA CONVENIO", _
                                    numcodigo, _
                                    descripcion, 0, 0, 1, _
                                    codUsuario, _
                                    codEmpresa, _
                                    cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarEmp")
            Catch ex1 As Exception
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
    ''' Returns the keys of all entries whose CODEMPRESA equals codigo.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODEMPRESACONV FROM EMPRESACONVENIO WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
            Return dtCodigo
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Trailing spaces are trimmed from the number and description. Unlike DsRecorrerCodigo, errors
    ''' are rethrown to the caller.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codigoEmpresa As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(E.NUMEMPRESACONV) AS NUMEMPRESACONV, RTRIM(E.DESEMPRESACONV) AS DESEMPRESACONV, " & _
                "E.PORCENTAJE AS PORCENTAJE " & _
                "FROM EMPRESACONVENIO E " & _
                "WHERE E.CODEMPRESACONV = " & codigo & " and E.CODEMPRESA = " & codigoEmpresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
            Return dtDescripcion
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    Public Function DsRecorrerDescripcionVenta(ByVal codigo_de_busqueda As Long, ByVal cod_empresa As Long) As DataSet
        ' Unlike the other lookups, this builds a new DataSet on each call. It catches no
        ' errors, so a failed query reaches the caller.
        cnn = New SqlConnection
        ' ser.Abrir returns the connection here, replacing the object created on the line above.
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' ISNULL turns a missing PORCENTAJE into 0, unlike DsRecorrerDescripcion, which returns it
        ' as stored.
        sql = " SELECT E.CODUSUARIO, RTRIM(E.DESEMPRESACONV) AS DESEMPRESACONV, RTRIM(E.NUMEMPRESACONV) AS NUMEMPRESACONV, " & _
              "  E.FECGRA, ISNULL(E.PORCENTAJE,0) AS PORCENTAJE  " & _
              "FROM EMPRESACONVENIO E  WHERE E.CODEMPRESACONV = " & codigo_de_busqueda & " " & _
              "AND E.CODEMPRESA = " & cod_empresa & ""
        ' This adapter uses cnn rather than the shared sqlc and cmd, so it leaves their state
        ' unchanged.
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function



End Class
