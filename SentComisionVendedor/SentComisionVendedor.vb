' Stores, changes and deletes seller commission ranges in COMISIONVENDEDOR and reads them back.
' Each write method opens the shared connection through ser, runs one statement inside a named
' ReadCommitted transaction, adds an audit row through auditoria with the same command, then
' commits. On any exception it rolls back and returns False, and Finally closes the connection.
' The read methods clear and refill class-level DataTables, so each call replaces the rows that
' the previous call returned. The connection, command, transaction and tables are fields, so calls
' on one instance share them and must not overlap.
Imports System.Data.SqlClient
Imports System.Data
Public Class SentComisionVendedor

    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' The connection and command are created once in New and reused by every method, which sets
    ''' Connection and CommandText again before each use.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand

    ''' <summary>
    ''' Holds the transaction of the write call in progress; each write call replaces it.
    ''' </summary>
    Private myTrans As SqlTransaction

    Private sql As String
    ''' <summary>
    ''' Both tables are returned as the same objects on every call, so a caller holding an earlier
    ''' result sees it cleared by the next call.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter


    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function Insertar(ByVal NumComision As String, ByVal CodVendedor As Long, _
                             ByVal ImporteDesde As String, ByVal ImporteHasta As String, _
                             ByVal porcentaje As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        Dim msg As String = ""
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarComisionVendedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new key is MAX(CODCOMISION)+1, computed inside the transaction; an empty table
            ' gives ISNULL 0, so the first key is 1, and a maximum of 7 gives 8. The Long
            ' arguments are concatenated into the text as plain numbers.
            sql = "DECLARE @CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCOMISION), 0) + 1 FROM COMISIONVENDEDOR) " & vbCrLf & _
                  "INSERT INTO COMISIONVENDEDOR(CODCOMISION, NUMCOMISION, CODVENDEDOR, " & vbCrLf & _
                  "IMPORTEDESDE, IMPORTEHASTA, PORCENCOMI, CODUSUARIO , CODEMPRESA," & vbCrLf & _
                   "FECGRA) " & vbCrLf & _
                  "VALUES(@CODIGO, @NUMCOMISION, " & CodVendedor & ", @IMPORTEDESDE, @IMPORTEHASTA, " & vbCrLf & _
                  " @PORCENCOMI," & codUsuario & "," & codEmpresa & ", GETDATE())"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Appending "" turns a Nothing argument into an empty string before it is bound.
            cmd.Parameters.AddWithValue("@NUMCOMISION", NumComision & "")
            cmd.Parameters.AddWithValue("@IMPORTEDESDE", Replace(ImporteDesde, ".", "") & "")
            cmd.Parameters.AddWithValue("@IMPORTEHASTA", Replace(ImporteHasta, ".", "") & "")
            cmd.Parameters.AddWithValue("@PORCENCOMI", porcentaje & "")

            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The flags 1,0,0 mark an insert, and Modificar and Eliminar pass 0,1,0 and 0,0,1. The
            ' call receives cmd, which carries myTrans, so the later Commit or Rollback covers the
            ' audit row too.
            auditoria.InsertarTabla("ComisionVendedor", CodVendedor, NumComision, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The name must match the one given to BeginTransaction. If the rollback itself
                ' throws, the method still returns False on either path.
                myTrans.Rollback("InsertarComisionVendedor")
            Catch exep As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal CodComision As String, ByVal NumComision As String, _
                              ByVal CodVendedor As Long, ByVal ImporteDesde As String, _
                              ByVal ImporteHasta As String, ByVal porcentaje As String, _
                              ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarComisionVendedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' Dots are stripped, so "1.500" is stored as "1500". Insertar strips them the same
        ' way.
        Dim importeD As String = Replace(ImporteDesde, ".", "")
        Dim importeH As String = Replace(ImporteHasta, ".", "")
        Try
            sql = ""
            ' NUMCOMISION and CODEMPRESA are left unchanged. NumComision only reaches the audit
            ' call.
            sql = "UPDATE COMISIONVENDEDOR " & vbCrLf & _
                  "SET CODVENDEDOR = " & CodVendedor & ", CODUSUARIO = " & codUsuario & ", " & vbCrLf & _
                  "IMPORTEDESDE = @IMPORTEDESDE, IMPORTEHASTA = @IMPORTEHASTA, " & vbCrLf & _
                  "PORCENCOMI = @PORCENCOMI, FECGRA = GETDATE() " & vbCrLf & _
                  "WHERE CODCOMISION = @CODCOMISION"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IMPORTEDESDE", importeD & "")
            cmd.Parameters.AddWithValue("@IMPORTEHASTA", importeH & "")
            cmd.Parameters.AddWithValue("@PORCENCOMI", porcentaje & "")
            cmd.Parameters.AddWithValue("@CODCOMISION", CodComision & "")
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit key here is CodComision, whereas Insertar passes CodVendedor in the same
            ' position.
            auditoria.InsertarTabla("ComisionVendedor", CodComision, NumComision, 0, 1, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarComisionVendedor")
            Catch exep As Exception
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Only this write method shows the full exception text to the user before returning
            ' False.
            MsgBox(ex.ToString)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numcodigo As String, ByVal descripcion As String, _
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarComisionVendedor")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' codigo is a Long, so it is concatenated as a number. This statement has no
            ' placeholders.
            sql = "DELETE FROM COMISIONVENDEDOR WHERE CODCOMISION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit row gets numcodigo and descripcion, not the deleted key codigo.
            auditoria.InsertarTabla("ComisionVendedor", numcodigo, descripcion, 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarComisionVendedor")
            Catch exep As Exception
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
        ' Rows.Clear keeps the columns created by an earlier Fill, and Fill then adds the new
        ' rows.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' The argument is matched against CODEMPRESA, so the result lists every commission key of
        ' that company.
        sql = "SELECT CODCOMISION FROM COMISIONVENDEDOR WHERE CODEMPRESA = " & codigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Errors are swallowed, so a failed query returns an empty table that looks the same
            ' as a company with no rows.
            da.Fill(dtCodigo)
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
        ' The inner join drops commission rows whose CODVENDEDOR has no VENDEDOR row. A null
        ' PORCENCOMI comes back as 0, and RTRIM removes trailing padding from the text columns.
        sql = " SELECT RTRIM(V.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(V.DESVENDEDOR) AS DESVENDEDOR, " & vbCrLf & _
              " RTRIM(CV.NUMCOMISION) AS NUMCOMISION, V.CODVENDEDOR AS CODVENDEDOR, " & vbCrLf & _
              " CV.IMPORTEDESDE AS IMPORTEDESDE, CV.IMPORTEHASTA AS IMPORTEHASTA, " & vbCrLf & _
              " ISNULL(CV.PORCENCOMI,0) as PORCENCOMI" & vbCrLf & _
              " FROM COMISIONVENDEDOR CV " & vbCrLf & _
              " INNER JOIN VENDEDOR V ON  V.CODVENDEDOR = CV.CODVENDEDOR " & vbCrLf & _
              " WHERE CV.CODCOMISION = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            ' After the message, the table is still returned, empty or holding whatever Fill had
            ' added before it failed.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
End Class
