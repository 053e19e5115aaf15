' Keeps meter records in the Medidores table and their rows in MEDIDORESDETALLE, and writes an
' audit entry through auditoria in the same transaction. Insertar, Modificar and Eliminar each
' open the shared connection with ser.Abrir, begin a named transaction, run SQL on the shared cmd,
' hand cmd to auditoria.InsertarTabla, then commit, or roll back on error, and close the
' connection in Finally. The two DsRecorrer functions fill class-level DataTables that are cleared
' and refilled on each call. Every method reuses the same sqlc, cmd, myTrans, sql and reader
' fields, so calls on one instance share that state.
Imports System.Data.SqlClient

Public Class Medidores
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD

    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String

    ''' <summary>
    ''' Each DsRecorrer call returns the same DataTable object, so a table a caller already holds is
    ''' emptied by the next call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")

    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Returns True only after commit. Any exception, including a codproducto that CDbl cannot
    ''' parse, leads to a rollback and False.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                             ByVal codproducto As String, ByVal Activo As Integer) As Boolean
        Dim ID As Long

        ser.Abrir(sqlc)
        Try

        Dim fecha As Date = Date.Now.Date
        ' The MAX read below takes update and range locks, so concurrent inserts wait for each
        ' other. The name given here must match the one passed to Rollback.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMedidores")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' Activo of -1 is stored as 1. Other values pass through unchanged.
        If Activo = -1 Then
            Activo = 1
        End If
        ' A product code whose numeric value is zero, such as "0" or "0.0", becomes the literal
        ' text NULL spliced into the SQL, so the column is stored as NULL.
        If CDbl(codproducto) = 0 Then
            codproducto = "NULL"
        End If

            cmd.Parameters.Clear()
            ' These two parameters stay on cmd so the detail insert below reuses them. Nothing
            ' becomes an empty string.
            cmd.Parameters.AddWithValue("@NUMMEDIDOR", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESMEDIDOR", If(descripcion, ""))

            sql = ""
            ' One batch computes the next code, inserts the row and selects the code back. An
            ' empty table gives 1. If the highest row was deleted, its code is issued again.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODMEDIDOR), 0) + 1 FROM Medidores WITH (UPDLOCK, HOLDLOCK)) " & _
            "INSERT INTO Medidores(CODMEDIDOR, NUMMEDIDOR, DESMEDIDOR, CODUSUARIO, " & _
            "CODEMPRESA, FECGRA, CODPRODUCTO, ACTIVO) VALUES(@CODIGO, @NUMMEDIDOR, @DESMEDIDOR, " & codUsuario & _
            ", " & codEmpresa & ", GETDATE(), " & codproducto & ", " & Activo & ")" & _
            "SELECT @CODIGO AS CODIGO"

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' If no row comes back, ID stays 0. The reader must be closed before cmd runs again on
            ' this connection.
            If dr.HasRows Then
                dr.Read()
                ID = CLng(dr("CODIGO"))
                dr.Close()
            End If

            'Insercion de medidoresdetalle

            sql = ""
            ' FECHADESDE gets today's date with no time part. It is concatenated as text in the
            ' current culture's format, and FECHAHASTA is left NULL.
            sql = "INSERT INTO MEDIDORESDETALLE (CODMEDIDOR,NUMMEDIDOR,DESMEDIDOR,CODPRODUCTO,ACTIVO,FECHADESDE,FECHAHASTA)" & _
                  "VALUES(" & CStr(ID) & ",@NUMMEDIDOR, @DESMEDIDOR, " & codproducto & ", " & Activo & ", '" & fecha & "',NULL)"

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Parameters are cleared before cmd goes to the audit call. That call runs under the
            ' same transaction, so the audit row commits or rolls back with the inserts.
            cmd.Parameters.Clear()

            ' Insertar, Modificar and Eliminar pass 1,0,0, then 0,1,0, then 0,0,1 in these three
            ' positions.
            auditoria.InsertarTabla("Tipo de MEDIDOR", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' The message box is shown before the rollback, so the transaction stays open while it
            ' is displayed.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarMedidores")
            Catch exr As Exception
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
    ''' Changes only the description, user, product and active flag in Medidores. numcodigo is used
    ''' only for the audit entry, and MEDIDORESDETALLE is not touched. The database must allow
    ''' snapshot isolation; otherwise an exception is raised and the method returns False.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                              ByVal codproducto As String, ByVal Activo As Integer) As Boolean
        ser.Abrir(sqlc)
        Try
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "ModificarMedidores")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If Activo = -1 Then
            Activo = 1
        End If

        If CDbl(codproducto) = 0 Then
            codproducto = "NULL"
        End If

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESMEDIDOR", If(descripcion, ""))

            sql = ""
            sql = "UPDATE Medidores SET DESMEDIDOR = @DESMEDIDOR, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE(), " & _
            "CODPRODUCTO =  " & codproducto & ", " & _
            "ACTIVO =  " & Activo & " WHERE CODMEDIDOR = " & codigo & ""

            cmd.CommandText = sql
            ' A codigo that matches no row updates nothing, but the audit entry is still written
            ' and True is returned.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Tipo de MEDIDOR", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMedidores")
            Catch exr As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If

            End Try
            ' Here the message appears after the rollback, unlike in Insertar.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes only the Medidores row and shows no message on failure. It returns True even when no
    ''' row matched.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        Try
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "EliminarMedidores")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

            sql = ""
            sql = "DELETE FROM Medidores WHERE CODMEDIDOR = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Tipo de MEDIDOR", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMedidores")
            Catch exr As Exception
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
    ''' codigo is a company code here. Errors are swallowed, so an empty or partly filled table can
    ''' come back.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        ' Rows.Clear keeps the columns from earlier fills, and Fill then adds rows to them.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODMEDIDOR FROM Medidores WHERE CODEMPRESA = " & codigo & ""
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
    ''' codigo is a meter code. A missing product gives CODPRODUCTO 0 and empty barcode and product
    ''' text, and a NULL ACTIVO gives 0.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(NUMMEDIDOR) AS NUMMEDIDOR, " & _
              " RTRIM(DESMEDIDOR) AS DESMEDIDOR, " & _
              " ISNULL(M.CODPRODUCTO, 0) AS CODPRODUCTO, " & _
              " RTRIM(ISNULL(P.CODIGOBARRA, '')) AS CODIGOBARRA, " & _
              " RTRIM(ISNULL(P.DESPRODUCTO, '')) AS PRODUCTO, ISNULL(M.ACTIVO, 0) AS ACTIVO  " & _
              "FROM Medidores M " & _
              " LEFT OUTER JOIN PRODUCTOS P ON M.CODPRODUCTO = P.CODPRODUCTO WHERE CODMEDIDOR = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class
