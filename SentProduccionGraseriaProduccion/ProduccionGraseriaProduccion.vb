' Maintains rows of PRODGRASERIACONFIG, which pair a sub-product with a company, the user who
' added it and the time it was added. Callers can add a row, check whether a sub-product is
' configured, delete or rewrite its rows, and list a company's rows with product details. Each
' method opens the shared connection through ABD, builds SQL by joining the argument values into
' the text, runs it on the one shared command and closes the connection in a Finally block. The
' write methods use a named ReadCommitted transaction and report failure as False instead of
' throwing. The connection, command, transaction and result table are instance fields, so one
' instance must not run two calls at once.
Imports Funcion
Imports SentAuditoria.Auditoria
Imports BD
Imports System.Data.SqlClient


Public Class ProduccionGraseriaProduccion
    'INSTANCIAS
    Dim objFuncion As New Funcion.Funcion
    Dim objAuditoria As New SentAuditoria.Auditoria
    Dim ser As New ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private ds As DataSet
    ''' <summary>
    ''' Reused by CargarDetProductoGraseriaConfig, which clears and refills this same object, so a
    ''' table returned earlier changes on the next call.
    ''' </summary>
    Private dt As New DataTable("Resultado")

    'FUNCIONES 
    Public Sub New()

        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

    Public Function Insertar(ByVal codusuario As Long, ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal codproducto As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarConfigGraseria")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The new ID is 1 when the table is empty, otherwise MAX(ID) + 1; for example, with
            ' IDs 1, 2 and 5 the new row gets 6. Values follow the table's column order: ID,
            ' sub-product, user (sent as quoted text), company and server time.
            sql = " DECLARE @CODIGO INT " & _
                  "SET @CODIGO = (select case when (select count(*) from prodgraseriaconfig) = 0 " & _
                  "then 1 else (SELECT MAX(ID) + 1  FROM PRODGRASERIACONFIG) end)  " & _
                  "INSERT INTO PRODGRASERIACONFIG " & _
                  " VALUES (@CODIGO, " & codproducto & ", '" & codusuario & "', " & Codigo_Empresa & " , GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim _Usuario As String
            _Usuario = objFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(codusuario), Codigo_Empresa)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Passing the name given to BeginTransaction rolls back the whole transaction; if
                ' the rollback itself fails, the method still returns False.
                myTrans.Rollback("InsertarConfigGraseria")
            Catch ex2 As SqlException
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
    ''' The query yields the text 'True' when at least one row has this sub-product code and 'False'
    ''' otherwise. Unlike the write methods, errors propagate to the caller, and the reader is
    ''' closed before the connection.
    ''' </summary>
    Function ExisteProducto(ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long, CodProducto As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM PRODGRASERIACONFIG where codsubproducto = " & CodProducto & ") <= 0 " & _
              " then 'False' " & _
              "when (SELECT count(*) as cantidad FROM PRODGRASERIACONFIG where codsubproducto = " & CodProducto & ") > 0" & _
              "  then 'True' " & _
              "end as Existe "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                Else
                    Return False
                End If
            Catch
                Throw
            Finally
                dr.Close()
            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Eliminar(ByVal codproducto As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarConfigGraseria")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Removes every row for the sub-product, whatever its company. The affected-row count
            ' is not checked, so True is also returned when nothing matched.
            sql = "DELETE FROM PRODGRASERIACONFIG WHERE CODSUBPRODUCTO = " & codproducto & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarConfigGraseria")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Modificar(ByVal codproducto As Long) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarProdGraseria")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' The filter and the new value are the same code, and True is returned whether or not
            ' any row matched.
            sql = "UPDATE PRODGRASERIACONFIG SET CODSUBPRODUCTO = " & codproducto & _
                  " WHERE CODSUBPRODUCTO = " & codproducto & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' Shows the full exception text to the user before rolling back.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarProdGraseria")
            Catch ex2 As SqlException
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
    ''' The inner join to PRODUCTOS supplies the trimmed barcode and name, and the join to EMPRESA
    ''' drops rows whose company code has no match. On error a message is shown, and the table is
    ''' returned empty or partly filled.
    ''' </summary>
    Public Function CargarDetProductoGraseriaConfig(ByVal Codigo_empresa As Long) As DataTable
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(PG.ID,0) AS ID, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS PRODUCTO FROM PRODGRASERIACONFIG PG " & _
              "INNER JOIN PRODUCTOS P ON PG.CODSUBPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN EMPRESA E ON PG.CODEMPRESA = E.CODEMPRESA " & _
              "WHERE PG.CODEMPRESA = " & Codigo_empresa & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

End Class
