' Keeps the COBRADOR table through one shared connection, command and transaction field, with
' three write methods and two lookups. Insertar, Modificar and Eliminar each open the connection
' through ser, start a named transaction, run their statement, write an audit row with the same
' command and then commit. Any failure rolls back. The lookups fill DataTables held as fields.
' Every method closes the connection in Finally, so calls can run one after another on one
' instance.
Imports System.Data.SqlClient

Public Class SentCobrador
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria

    Dim ser As New BD.ABD
    ''' <summary>
    ''' Created once in the constructor and reused. ser.Abrir and ser.Cerrar receive it on every
    ''' call, and BeginTransaction needs it open.
    ''' </summary>
    Dim sqlc As SqlConnection
    ''' <summary>
    ''' Shared by all five methods. Each write sets Connection and Transaction again, and parameters
    ''' are cleared before and after use.
    ''' </summary>
    Dim cmd As New SqlCommand
    ''' <summary>
    ''' Replaced by each write method; the name given to BeginTransaction is the one passed to
    ''' Rollback.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String

    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")

    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    Public Sub New()
        sqlc = New SqlConnection
    End Sub
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal usuario As String, ByVal comision As String, ByVal nrocta As String, ByVal nroplanilla As String, ByVal inactivo As Integer, ByVal zona As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal Image_Firma As String) As Boolean
        If usuario = "0" Then usuario = "NULL"
        ' An empty commission is assigned the integer 0, which the String parameter holds as "0".
        If comision = "" Then comision = 0
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCobrador")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new CODCOBRADOR is MAX+1, or 1 on an empty table; a max of 7 gives 8. UPDLOCK
            ' with HOLDLOCK keeps the range locked until commit, so two concurrent inserts cannot
            ' read the same max. The codigo argument goes to NUMCOBRADOR, not to the key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                    "SET @CODIGO = (SELECT ISNULL(MAX(CODCOBRADOR), 0) + 1 FROM COBRADOR WITH (UPDLOCK, HOLDLOCK)) " & _
                    "INSERT INTO COBRADOR(CODCOBRADOR, NUMCOBRADOR, DESCOBRADOR, USUARIO,PORCENCOMI,NROPLANILLA,NROCUENTA,ESTADOCOBRADOR, CODUSUARIO, CODEMPRESA, FECGRA, ZONA, IMAGEN_FIRMA) " & _
                    "VALUES(@CODIGO, @NUMCOBRADOR, @DESCOBRADOR, @USUARIO, @PORCENCOMI,@NROPLANILLA,@NROCUENTA," & inactivo & "," & codUsuario & ", " & codEmpresa & ", GETDATE(), " & zona & ", @IMAGEN_FIRMA)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMCOBRADOR", codigo)
            cmd.Parameters.AddWithValue("@DESCOBRADOR", descripcion)
            cmd.Parameters.AddWithValue("@USUARIO", If(usuario = "NULL", CObj(DBNull.Value), CObj(usuario)))
            cmd.Parameters.AddWithValue("@PORCENCOMI", comision)
            cmd.Parameters.AddWithValue("@NROPLANILLA", nroplanilla)
            cmd.Parameters.AddWithValue("@NROCUENTA", nrocta)
            cmd.Parameters.AddWithValue("@IMAGEN_FIRMA", Image_Firma)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Receives cmd while it still carries myTrans. If the audit throws, the catch rolls
            ' back the insert as well.
            auditoria.InsertarTabla("Cobrador", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            ' Every path out of this catch returns False, whether the rollback succeeds or throws.
            Try
                myTrans.Rollback("InsertarCobrador")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after each Return, so the connection is closed on success and on failure.
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' The row is found by codigo (CODCOBRADOR). NUMCOBRADOR is not updated, and numcodigo is used
    ''' only for the audit row. Unlike Insertar, an empty comision is passed on unchanged.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal usuario As String, ByVal comision As String, ByVal nrocta As String, ByVal nroplanilla As String, ByVal iactivo As Integer, ByVal zona As Integer, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal Image_Firma As String) As Boolean
        ser.Abrir(sqlc)
        If usuario = "0" Then usuario = "NULL"
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCobrador")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE COBRADOR SET " & _
                    "DESCOBRADOR = @DESCOBRADOR, " & _
                    "CODUSUARIO = " & codUsuario & ", " & _
                    "USUARIO = @USUARIO, PORCENCOMI=@PORCENCOMI, NROCUENTA = @NROCUENTA ,NROPLANILLA=@NROPLANILLA,ESTADOCOBRADOR = " & iactivo & ", " & _
                    "ZONA = " & zona & ", " & _
                    "FECGRA = GETDATE(), " & _
                    "IMAGEN_FIRMA = @IMAGEN_FIRMA  WHERE CODCOBRADOR = " & codigo & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESCOBRADOR", descripcion)
            cmd.Parameters.AddWithValue("@USUARIO", If(usuario = "NULL", CObj(DBNull.Value), CObj(usuario)))
            cmd.Parameters.AddWithValue("@PORCENCOMI", comision)
            cmd.Parameters.AddWithValue("@NROCUENTA", nrocta)
            cmd.Parameters.AddWithValue("@NROPLANILLA", nroplanilla)
            cmd.Parameters.AddWithValue("@IMAGEN_FIRMA", Image_Firma)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The flags are 0,1,0 here, compared with 1,0,0 in Insertar and 0,0,1 in Eliminar. The
            ' same command and transaction are used.
            auditoria.InsertarTabla("Cobrador", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarCobrador")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Of the three write methods, only this one shows the exception text before returning
            ' False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCobrador")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' No parameters are set; the key is placed in the text. Deleting a missing code
            ' affects no rows and still commits.
            sql = "DELETE FROM COBRADOR WHERE CODCOBRADOR = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit row is written and committed together with the delete.
            auditoria.InsertarTabla("Cobrador", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarCobrador")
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
        ' The same DataTable instance is cleared and refilled on each call, so an earlier returned
        ' result changes too.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' The argument is compared with CODEMPRESA, so the table receives every CODCOBRADOR of
        ' that company.
        sql = "SELECT CODCOBRADOR FROM COBRADOR WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            ' Rethrows to the caller; Finally still closes the connection first.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        ' Fills the table from a single-row lookup by CODCOBRADOR.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        ' The LEFT OUTER JOIN keeps collectors with no linked user, and USUARIO then reads 0.
        ' Passing that 0 back to Modificar turns it into NULL again.
        sql = " SELECT RTRIM(C.NUMCOBRADOR)AS NUMCOBRADOR, RTRIM(C.DESCOBRADOR)AS DESCOBRADOR, C.PORCENCOMI,  C.NROCUENTA,C.NROPLANILLA, ISNULL(C.ESTADOCOBRADOR,0) AS ESTADOCOBRADOR, ISNULL(U.CODUSUARIO,0) AS USUARIO,  ISNULL((RTRIM(U.DESUSUARIO)), '') AS DESUSUARIO, ISNULL(C.ZONA,0) AS ZONA, ISNULL(IMAGEN_FIRMA,'') AS IMAGEN_FIRMA  FROM COBRADOR C " & _
              " LEFT OUTER JOIN  USUARIO U ON  C.USUARIO = U.CODUSUARIO " & _
              " WHERE CODCOBRADOR = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class
