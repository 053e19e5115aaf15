' Keeps a CHOFERES table of drivers. It inserts, updates and deletes rows, and each write runs in
' its own transaction that also writes an audit entry through the same command. It also reads
' codes or details back into reusable DataTables. All methods share one connection, one command,
' the transaction field and the adapter, so calls on one instance must not overlap. Each method
' passes the shared connection to ser.Abrir before use and to ser.Cerrar in Finally. Write methods
' report failure by returning False rather than throwing.
Imports System.Data.SqlClient

Public Class Choferes
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sql As String
    Dim cmd As New System.Data.SqlClient.SqlCommand
    Dim sqlc As New System.Data.SqlClient.SqlConnection
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' Both tables are returned as the same objects on every call, so a caller's reference is
    ''' emptied and refilled by the next read.
    ''' </summary>
    Dim dtCodigo As New System.Data.DataTable("CODIGO")
    Dim dtDescripcion As New System.Data.DataTable("DESCRIPCION")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal cedula As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal direccion As String) As Boolean

        ser.Abrir(sqlc)
        ' The transaction name is passed again to Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarChofer")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim valorDireccion As Object
        ' An empty address is stored as NULL. In VB a Nothing string also equals "", so Nothing is
        ' stored as NULL too.
        If direccion = "" Then
            valorDireccion = DBNull.Value
        Else
            valorDireccion = direccion
        End If

        Try
            sql = ""
            ' The new internal code is computed in the same batch as the next value after the
            ' current maximum. With codes 1, 2 and 5 the new row gets 6, and an empty table gives
            ' 1. codUsuario and codEmpresa are Long values, so they are concatenated as plain
            ' numbers.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODCHOFER), 0) + 1 FROM CHOFERES) " & _
                  "INSERT INTO CHOFERES(CODCHOFER, NUMCHOFER, DESCHOFER, NUMCEDULA, CODUSUARIO, CODEMPRESA, FECGRA, DIRECCION) " & _
                  "VALUES(@CODIGO, @NUMCHOFER, @DESCHOFER, @NUMCEDULA , " & codUsuario & ", " _
                   & codEmpresa & ", GETDATE(), @DIRECCION)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") sends an empty string when an argument is Nothing.
            cmd.Parameters.AddWithValue("@NUMCHOFER", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESCHOFER", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(cedula, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", valorDireccion)
            cmd.ExecuteNonQuery()
            ' Parameters are cleared so the audit call gets a clean command. That call runs on the
            ' same command and transaction, so the commit keeps both writes or neither.
            cmd.Parameters.Clear()
            ' The three flags are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Choferes", codigo, descripcion + " C.I.N " + cedula, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarChofer")
            Catch ex1 As Exception
                ' Whether the rollback succeeds or throws, the method ends by returning False.
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
#Region "Modificar"
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal cedula As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal direccion As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarChofer")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim valorDireccion As Object
        If direccion = "" Then
            valorDireccion = DBNull.Value
        Else
            valorDireccion = direccion
        End If

        Try
            sql = ""
            ' Rows are matched on the internal CODCHOFER. NUMCHOFER is never changed, and
            ' numcodigo is used only for the audit entry.
            sql = "UPDATE CHOFERES SET DESCHOFER = @DESCHOFER, CODUSUARIO = " & codUsuario & ", " & _
                  "NUMCEDULA = @NUMCEDULA , " & _
                  "FECGRA = GETDATE()  , " & _
                  "DIRECCION = @DIRECCION " & _
                  "WHERE CODCHOFER = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCHOFER", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@NUMCEDULA", If(cedula, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", valorDireccion)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            auditoria.InsertarTabla("Choferes", numcodigo, descripcion + " CI " + cedula, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarChofer")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Only Modificar shows the exception text in a message box before returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function
#End Region

#Region "Eliminar"
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarChofer")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM CHOFERES " & _
                  "WHERE CODCHOFER = " & codigo & " "
            cmd.CommandText = sql
            ' No parameters are added here. Earlier calls already cleared theirs in Finally.
            cmd.ExecuteNonQuery()
            auditoria.InsertarTabla("Choferes", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarChofer")
            Catch ex1 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function
#End Region


    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The argument is matched against CODEMPRESA, so every driver code of one company is
        ' returned.
        sql = "SELECT CODCHOFER FROM CHOFERES " & _
                "WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = Me.sqlc
            cmd.CommandText = sql
            Me.da = New SqlClient.SqlDataAdapter(cmd)
            ' If the query fails, the error is discarded and the table comes back with whatever
            ' Fill loaded before the error.
            Me.da.Fill(dtCodigo)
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
        ' RTRIM removes trailing padding, and ISNULL turns the NULLs written for empty values back
        ' into empty strings.
        sql = "SELECT RTRIM(NUMCHOFER) AS NUMCHOFER, RTRIM(DESCHOFER) AS DESCHOFER, ISNULL(NUMCEDULA,'') AS NUMCEDULA, ISNULL(DIRECCION, '') AS DIRECCION " & _
                " FROM CHOFERES WHERE CODCHOFER = " & codigo & ""
        Try
            cmd.Connection = Me.sqlc
            cmd.CommandText = sql
            Me.da = New SqlClient.SqlDataAdapter(cmd)
            Me.da.Fill(dtDescripcion)
        Catch ex As Exception
            ' On failure the message is shown and the cleared table is still returned.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class
