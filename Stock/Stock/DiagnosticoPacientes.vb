' Stores, updates, deletes and reads patient diagnosis rows in DIAGNOSTICOPACIENTE through one
' shared connection and one shared command. Each write opens the connection, runs its statement
' and an audit record in a single named transaction, commits, and closes the connection in
' Finally. The two readers fill reusable DataTables. Because connection, command and transaction
' are fields, calls on one instance must not overlap.
Imports BD
Imports System.Data.SqlClient
Imports System.Data
Imports MetroFramework
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Linq
Imports System.Drawing.Printing


Namespace Stock
Public Class DiagnosticoPacientes

    Dim funcion As New Funcion.Funcion

    Dim auditoria As New SentAuditoria.Auditoria

    Dim ser As New ABD
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand

    Dim myTrans As SqlTransaction

	Dim sql As String

    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")

    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Returns True only after both the insert and the audit row commit together. Null text
    ''' arguments are stored as empty strings.
    ''' </summary>
    Public Function Insertar(codigoverificado As String, codUsuario As Long, codEmpresa As Long, codigo As String, descripcion As String, Condicion As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarMarca")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The new key is MAX(CODDIAGNOSTICO)+1, or 1 when the table is empty (for example, max
            ' 41 gives 42). UPDLOCK and HOLDLOCK keep the key range locked until commit, so two
            ' concurrent inserts cannot compute the same key.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODDIAGNOSTICO), 0) + 1 FROM DIAGNOSTICOPACIENTE WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO DIAGNOSTICOPACIENTE(CODDIAGNOSTICO, CODIGO, CODUSUARIO,CODEMPRESA,NUMDIAGNOSTICO, DESDIAGNOSTICO, FECGRA, DIAGNOSTICOCONDICION) " & _
                  "VALUES(@CODIGO, @CODIGOVERIFICADO, " & codUsuario & ", " & codEmpresa & ",@NUMDIAGNOSTICO,@DESDIAGNOSTICO,GETDATE(),@CONDICION)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODIGOVERIFICADO", If(codigoverificado, ""))
            cmd.Parameters.AddWithValue("@NUMDIAGNOSTICO", If(codigo, ""))
            cmd.Parameters.AddWithValue("@DESDIAGNOSTICO", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@CONDICION", If(Condicion, ""))
            cmd.ExecuteNonQuery()
            ' Parameters are cleared so the audit call reuses the command without leftover values.
            cmd.Parameters.Clear()

            ' Passing cmd keeps the audit write inside the same transaction, so a failed audit
            ' undoes the insert. This method passes the flag pattern 1,0,0; Modificar uses 0,1,0
            ' and Eliminar uses 0,0,1.
            auditoria.InsertarTabla("Diagnostico Paciente", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarMarca")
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

    ''' <summary>
    ''' Updates the row whose CODDIAGNOSTICO equals codigo. It changes the description, the verified
    ''' code, the user and the timestamp, but leaves NUMDIAGNOSTICO and the condition unchanged.
    ''' numcodigo and producto1 only reach the audit record.
    ''' </summary>
    Public Function Modificar(codigo As Long, codigoverificado As String, numcodigo As String, descripcion As String, producto1 As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarMarca")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE DIAGNOSTICOPACIENTE SET DESDIAGNOSTICO = @DESDIAGNOSTICO, CODUSUARIO = " & codUsuario & ", CODIGO=@CODIGOVERIFICADO, " & _
                  "FECGRA = GETDATE() " & _
                  "WHERE CODDIAGNOSTICO = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESDIAGNOSTICO", If(descripcion, ""))
            cmd.Parameters.AddWithValue("@CODIGOVERIFICADO", If(codigoverificado, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla(If(producto1, ""), numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarMarca")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' This is the only write method that shows the exception text to the user before
            ' returning False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one row by its CODDIAGNOSTICO key and audits the deletion in the same transaction.
    ''' </summary>
    Public Function Eliminar(codigo As Long, numcodigo As String, descripcion As String, producto1 As String, codUsuario As Long, codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarMarca")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "DELETE FROM DIAGNOSTICOPACIENTE " & _
                  "WHERE CODDIAGNOSTICO = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla(If(producto1, ""), numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarMarca")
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

    ''' <summary>
    ''' Returns the keys of every diagnosis whose CODEMPRESA equals codigo. Rows are cleared first,
    ''' so the table holds only this call's results. The same DataTable instance comes back on each
    ''' call. If the query fails, the error is swallowed and the table is returned empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODDIAGNOSTICO FROM DIAGNOSTICOPACIENTE " & _
              "WHERE CODEMPRESA = " & codigo & ""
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
    ''' Returns the stored fields for the single key codigo. RTRIM strips trailing padding from the
    ''' text columns, and an unknown key gives an empty table.
    ''' </summary>
    Public Function DsRecorrerDescripcion(codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(CODIGO) AS CODIGO,RTRIM(NUMDIAGNOSTICO) AS NUMDIAGNOSTICO, " & _
                    " RTRIM(DESDIAGNOSTICO) AS DESDIAGNOSTICO, DIAGNOSTICOCONDICION AS " & _
                    " DIAGNOSTICOCONDICION FROM DIAGNOSTICOPACIENTE " & _
              "WHERE CODDIAGNOSTICO= " & codigo & ""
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
End Namespace
