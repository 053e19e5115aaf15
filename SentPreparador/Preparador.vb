' Keeps the PREPARADOR table up to date by inserting, updating and deleting rows, and reads rows
' back into DataTables. Each write runs inside its own transaction and then passes the same
' command to the audit object, so the data change and its audit entry are committed or rolled back
' together. All methods share one connection and one command, which the constructor creates. Calls
' on one instance must therefore not overlap. Every method hands the connection to ser.Abrir first
' and to ser.Cerrar in Finally.
Imports SentAuditoria.Auditoria
Imports Funcion.Funcion
Imports BD.ABD
Public Class Preparador

    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD

    ''' <summary>
    ''' Each method resets the Connection and CommandText of this shared command before using it,
    ''' and the write methods also reset its Transaction.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    Dim cmd As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction

    Dim sql As String

    ''' <summary>
    ''' These tables are fields that each call clears and refills, so a table returned earlier
    ''' changes when the same query runs again.
    ''' </summary>
    Dim dtCodigo As DataTable = New DataTable("CODIGO")
    Dim dtDescripcion As DataTable = New DataTable("DESCRIPCION")
    Dim dtCargarPais As DataTable

    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter

    ''' <summary>
    ''' The codigo argument is stored as NUMPREPARADOR, while the key is computed in SQL as the
    ''' current maximum plus one. For example, a maximum of 7 gives 8, and an empty table gives
    ''' ISNULL(NULL, 0) + 1 = 1. UPDLOCK and HOLDLOCK keep the locks taken on that read until
    ''' commit, so two concurrent inserts cannot read the same maximum.
    ''' </summary>
    Public Function Insertar(ByVal codigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        ' The transaction is named so that the Rollback in the Catch block can refer to it.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPreparador")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DECLARE @CODIGO AS NUMERIC(18) " _
                & "SET @CODIGO = (SELECT ISNULL(MAX(CODPREPARADOR), 0) + 1 FROM PREPARADOR WITH (UPDLOCK, HOLDLOCK)) " _
                & "INSERT INTO PREPARADOR(CODPREPARADOR, NUMPREPARADOR, DESPREPARADOR, CODUSUARIO, CODEMPRESA, FECGRA) " _
                & "VALUES(@CODIGO, @NUMPREPARADOR, @DESPREPARADOR, " & codUsuario & ", " & codEmpresa & ", GETDATE() )"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMPREPARADOR", codigo)
            cmd.Parameters.AddWithValue("@DESPREPARADOR", descripcion)
            cmd.ExecuteNonQuery()
            ' The parameters are cleared so that the command passed on to the audit call carries
            ' none left over from the insert.
            cmd.Parameters.Clear()

            ' The three flags after descripcion are 1,0,0 here, 0,1,0 in Modificar and 0,0,1 in
            ' Eliminar.
            auditoria.InsertarTabla("Preparador", codigo, descripcion, 1, 0, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' If the rollback fails as well, both branches still return False, so the caller sees
            ' only failure.
            Try
                myTrans.Rollback("InsertarPreparador")
            Catch ex2 As Exception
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
    ''' The numeric codigo selects the row. numcodigo and codEmpresa only reach the audit call, and
    ''' NUMPREPARADOR and CODEMPRESA stay unchanged.
    ''' </summary>
    Public Function Modificar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPreparador")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "UPDATE PREPARADOR SET DESPREPARADOR = @DESPREPARADOR, CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() WHERE CODPREPARADOR = " & codigo & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESPREPARADOR", descripcion)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Preparador", numcodigo, descripcion, 0, 1, 0, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarPreparador")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Insertar and Eliminar, this method shows the full exception text before
            ' returning False.
            MsgBox(ex.ToString())
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' The row is removed by its numeric key, so numcodigo and descripcion serve only the audit
    ''' entry.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPreparador")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PREPARADOR " _
                & "WHERE CODPREPARADOR = " & codigo & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarTabla("Preparador", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPreparador")
            Catch ex2 As Exception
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
    ''' The filter is on CODEMPRESA, so the result holds the keys of every preparador for that
    ''' company. Errors are swallowed, so the caller gets whatever rows were filled, possibly none.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODPREPARADOR FROM PREPARADOR WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' The result holds at most the rows matching one key, with trailing spaces trimmed, or no rows
    ''' if the key is absent. Errors are rethrown after Finally closes the connection.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT RTRIM(P.NUMPREPARADOR) AS NUMPREPARADOR, " _
            & "RTRIM(P.DESPREPARADOR) AS DESPREPARADOR FROM PREPARADOR P " _
            & "WHERE P.CODPREPARADOR = " & codigo & ""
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

    Public Sub New()
        cmd = New SqlClient.SqlCommand()
        sqlc = New SqlClient.SqlConnection()
    End Sub
End Class
