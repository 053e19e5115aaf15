' Maintains city records in the CiudadIxmelix table and logs each insert, update and delete
' through the audit helper. One connection and one command live on the instance and are reused by
' every method; each method opens the connection with ser.Abrir and closes it with ser.Cerrar in
' its Finally block. The three write methods each run the data change and the audit row inside one
' serializable transaction and report success as True or False. The read methods refill one of
' three cached DataTables and return that same table object.
Imports System.Data
Imports System.Data.SqlClient
Imports BD.ABD
Imports SentAuditoria.Auditoria
Imports Funcion.Funcion

Public Class SentCiudadIxmelix
#Region "Declaracion de Objetos"
    Private funcion As New Funcion.Funcion()
    Private auditoria As New SentAuditoria.Auditoria()
    Private ser As New BD.ABD()
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' These tables are kept for the life of the instance, and each read call clears and refills
    ''' them. A caller holding a returned table will see it change on the next call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtDepartamento As New DataTable("DEPARTAMENTO")
#End Region

#Region "Metodos Generales"
    'Variables de tipo datareader
    Dim dr As SqlDataReader

    ' Variables de tipo DataAdapter
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' No connection string is set here, so the connection must be prepared by ser.Abrir before
    ''' use.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand()
        sqlc = New SqlConnection()
    End Sub
#End Region


#Region "Metodos Transaccionales"

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codDepartamento As Long, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        ' The transaction is serializable, so the MAX read below keeps its range locked until
        ' commit, and a concurrent insert cannot read the same maximum.
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "InsertarCiudad")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new key is the table's highest CODCIUDAD plus one, and ISNULL makes it 1 when
            ' the table is empty; for example, a maximum of 7 gives 8. codDepartamento is written
            ' to CODZONA, and CODDEPARTAMENTO is stored as NULL.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCIUDAD), 0) + 1 FROM CiudadIxmelix) INSERT INTO CiudadIxmelix(CODCIUDAD, NUMCIUDAD, DESCIUDAD, CODDEPARTAMENTO, CODZONA, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CODIGO, @NUMCIUDAD, @DESCIUDAD, NULL, " & codDepartamento & ", " & codUsuario & ", " & codEmpresa & ", GETDATE() )"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@NUMCIUDAD", codigo & ""))
            cmd.Parameters.Add(New SqlParameter("@DESCIUDAD", descripcion & ""))
            cmd.ExecuteNonQuery()
            ' The parameters are cleared because the same command, still bound to the open
            ' transaction, is passed to the audit call. The audit row is therefore committed or
            ' rolled back together with the insert.
            cmd.Parameters.Clear()
            ' The three flags mark the kind of action: 1,0,0 for insert, 0,1,0 for update and
            ' 0,0,1 for delete.
            auditoria.InsertarTabla("Ciudad", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                ' The rollback uses the name given to BeginTransaction and undoes the whole
                ' transaction. If the rollback itself throws, the method still returns False.
                myTrans.Rollback("InsertarCiudad")
            Catch exep As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codDepartamento As Long, _
                              ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "ModificarCiudad")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only the description, the zone, the user and the date change; NUMCIUDAD and
            ' CODEMPRESA are left as they are. numcodigo is used only for the audit entry.
            sql = "UPDATE CiudadIxmelix SET DESCIUDAD = @DESCIUDAD, CODZONA = " & codDepartamento & ", CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODCIUDAD = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@DESCIUDAD", descripcion & ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Ciudad", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCiudad")
            Catch exep As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox(ex.ToString())
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Serializable, "EliminarCiudad")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Unlike the insert and update, no message box is shown when this delete fails; it
            ' just returns False.
            sql = "DELETE FROM CiudadIxmelix WHERE CODCIUDAD = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Ciudad", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCiudad")
            Catch exep As Exception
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
    ''' codigo is a company key here, and the result lists the CODCIUDAD of every city of that
    ''' company. If the query fails, the exception is swallowed and the cleared, empty table is
    ''' returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As Data.DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCIUDAD FROM CiudadIxmelix WHERE CODEMPRESA = " & codigo & ""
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

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As Data.DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' This returns at most one row because it matches on the city key. CODZONA is given the
        ' alias DEPARTAMENTO.
        sql = "SELECT C.CODZONA AS DEPARTAMENTO, RTRIM(C.NUMCIUDAD) AS NUMCIUDAD, RTRIM(C.DESCIUDAD) AS DESCIUDAD " & _
            "FROM CiudadIxmelix C WHERE C.CODCIUDAD = " & codigo & ""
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
    ''' This fills dtDepartamento, the same table that CargarZona uses. Both queries alias their
    ''' columns as CODIGO and DESCRIPCION, so either result can bind to the same list control.
    ''' Calling one method replaces the rows returned by the other.
    ''' </summary>
    Public Function CargarCombo(ByVal codempresa As Long) As Data.DataTable
        dtDepartamento.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODDEPARTAMENTO AS CODIGO, RTRIM(DESDEPARTAMENTO) AS DESCRIPCION FROM DEPARTAMENTO WHERE CODEMPRESA = " & codempresa & " ORDER BY DESCRIPCION"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDepartamento)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDepartamento
    End Function

    Public Function CargarZona(ByVal codempresa As Long) As Data.DataTable
        dtDepartamento.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODZONA AS CODIGO, RTRIM(DESZONA) AS DESCRIPCION FROM ZONA WHERE CODEMPRESA = " & codempresa & " ORDER BY DESCRIPCION"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDepartamento)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDepartamento
    End Function
#End Region
End Class
