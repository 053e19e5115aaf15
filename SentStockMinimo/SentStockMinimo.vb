' Reads and writes per-branch minimum stock in PRODUCTOSUCURSAL and price rows in PRECIO, using
' SQL built by concatenation with a few values sent as parameters. Each writing method opens sqlc
' through ser, starts a named ReadCommitted transaction, runs its statements and an audit entry
' through the shared cmd, then commits; on an exception inside its Try it rolls back and returns
' False, and it closes sqlc in Finally. Reading methods fill a DataTable or read a single flag,
' and RetornaCodListaDependientes and VerificaExistencia use their own connection and command
' pairs. Commands, connections, the transaction, SQL text and result tables are instance fields,
' so one instance must not run two calls at once. The tables returned by the Ds* and Cargar*
' methods are emptied and refilled by the next call that uses them.
Imports BD
Imports Funcion
Imports SentAuditoria
Imports System.Data.SqlClient
''' <summary>
''' The fixed branch codes 1 to 10, 31, 32, 34 and 13 appear both in Insertar's parameters and in
''' CargarStock's pivot columns, so adding or removing a branch means changing both together.
''' </summary>
Public Class SentStockMinimo
    ''' <summary>
    ''' Used here only through Descripcion_Tabla, to put the product's CODIGOBARRA or a list's
    ''' DESLISTA into audit messages.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Gets one InsertarTabla call per writing method, always passed cmd while the method's
    ''' transaction is still open.
    ''' </summary>
    Private Auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Every connection in this class is opened with ser.Abrir and closed with ser.Cerrar.
    ''' </summary>
    Private ser As New BD.ABD

    ''' <summary>
    ''' cmd and sqlc are shared by all writing methods and by the Ds*, Existe* and Cargar* reads,
    ''' and cmd keeps whatever Connection and Transaction the last call set on it.
    ''' </summary>
    Private cmd As SqlCommand
    ''' <summary>
    ''' cmd1 and sqlc1 are used only by RetornaCodListaDependientes.
    ''' </summary>
    Private cmd1 As SqlCommand
    ''' <summary>
    ''' cmd2 and sqlc2 are used only by VerificaExistencia.
    ''' </summary>
    Private cmd2 As SqlCommand
    Private sqlc As SqlConnection
    Private sqlc1 As SqlConnection
    Private sqlc2 As SqlConnection

    ''' <summary>
    ''' Holds the transaction of the current writing call; each writing method overwrites it and
    ''' reads it back in its catch block for Rollback.
    ''' </summary>
    Private myTrans As SqlClient.SqlTransaction
    ''' <summary>
    ''' SQL text for cmd; sql1 and sql2 hold the text for cmd1 and cmd2.
    ''' </summary>
    Dim sql As String
    Dim sql1 As String
    Dim sql2 As String
    ''' <summary>
    ''' dtCodigo, dtDescripcion and dt are handed to callers as the same instances on every call, so
    ''' a table a caller kept is emptied and refilled by the next call that uses it.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Reader for ExistePrecio and ExisteProductoSucursal, closed in their inner Finally.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Reassigned by every method that fills a DataTable, including the ones running on cmd1 and
    ''' cmd2.
    ''' </summary>
    Private da As SqlClient.SqlDataAdapter
    Private ds As DataSet
    ''' <summary>
    ''' Shared by CargarPrecio and CargarStock. Rows.Clear keeps the columns, so once both have run
    ''' the table carries the columns of both queries, because Fill adds any columns that are
    ''' missing.
    ''' </summary>
    Private dt As New DataTable("RESULTADO")

    ''' <summary>
    ''' Creates the three command and connection pairs without a connection string or any link
    ''' between them; each method attaches its command to its connection itself and calls ser.Abrir
    ''' on the connection before use.
    ''' </summary>
    Public Sub New()
        cmd = New SqlClient.SqlCommand
        cmd1 = New SqlClient.SqlCommand
        cmd2 = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
        sqlc1 = New SqlClient.SqlConnection
        sqlc2 = New SqlClient.SqlConnection

    End Sub

    ''' <summary>
    ''' Sets one product's minimum stock in each of the fourteen fixed branches, with SUC1 going to
    ''' branch 1, SUC31 to branch 31 and so on. All branches share one transaction, so a failure in
    ''' any branch undoes the branches already written. Returns True after commit; on an error
    ''' inside the Try it shows the exception text, rolls back and returns False.
    ''' </summary>
    Public Function Insertar(ByVal CodProducto As Long, ByVal SUC1 As Long, ByVal SUC2 As Long, ByVal SUC3 As Long, ByVal SUC4 As Long, ByVal SUC5 As Long, ByVal SUC6 As Long, ByVal SUC7 As Long, ByVal SUC8 As Long, ByVal SUC9 As Long, ByVal SUC10 As Long, ByVal SUC31 As Long, ByVal SUC32 As Long, ByVal SUC34 As Long, ByVal SUC13 As Long, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ' Formats now as day/month/year text and parses it back with the current culture, which
        ' gives today's date without a time part when that culture reads dates day-first. The
        ' value is later concatenated into the SQL through Date's own ToString, so the literal SQL
        ' Server receives also follows the current culture.
        Dim fecha As Date = Date.Parse(Date.Now.ToString("dd/MM/yyyy"))
        ' Opening the connection and BeginTransaction sit outside Try, so an error at either step
        ' reaches the caller as an exception instead of a False result. BeginTransaction needs
        ' sqlc already open.
        ser.Abrir(sqlc)
        ' The transaction name must match the one passed to Rollback in the catch block, so that
        ' Rollback undoes the whole transaction rather than a savepoint.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarStockMin")
        cmd.Connection = sqlc
        ' Every branch statement and the audit call run through cmd, so they all belong to this
        ' one transaction.
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Upsert for branch 1. MAX over no rows gives NULL, so the IF works as an existence
            ' test. Example: product 500 with no branch-1 row inserts (500, 1, 0, 0, today,
            ' GETDATE(), SUC1). Once that row exists, only STOCKMINIMO changes and CANTIDAD,
            ' STOCKINICIAL and ULTIMOINVENTARIO keep their values.
            sql = "/*SUCURSAL1*/ " & vbCrLf & _
                  "   IF (SELECT MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 1)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC1 & "  WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",1,0,0, '" & fecha & "' ,GETDATE()," & SUC1 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            ' Each branch runs as its own batch, so an error here skips the remaining branches and
            ' the catch block rolls back the ones already done.
            cmd.ExecuteNonQuery()
            
            sql = ""
            ' Branches 2 to 10, then 31, 32, 34 and 13, repeat the same upsert and differ only in
            ' the branch code and the SUC value.
            sql = "/*SUCURSAL2*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 2)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC2 & "  WHERE CODSUCURSAL = 2 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                "      VALUES(" & CodProducto & ",2,0,0, '" & fecha & "' ,GETDATE()," & SUC2 & ") " & vbCrLf & _
                "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL3*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 3)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC3 & "  WHERE CODSUCURSAL = 3 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",3,0,0, '" & fecha & "' ,GETDATE()," & SUC3 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL4*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 4)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC4 & "  WHERE CODSUCURSAL = 4 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",4,0,0, '" & fecha & "' ,GETDATE()," & SUC4 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL5*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 5)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC5 & "  WHERE CODSUCURSAL = 5 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",5,0,0, '" & fecha & "' ,GETDATE()," & SUC5 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL6*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 6)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC6 & "  WHERE CODSUCURSAL = 6 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",6,0,0, '" & fecha & "' ,GETDATE()," & SUC6 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL7*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 7)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC7 & "  WHERE CODSUCURSAL = 7 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",7,0,0, '" & fecha & "' ,GETDATE()," & SUC7 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL8*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 8)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC8 & "  WHERE CODSUCURSAL = 8 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",8,0,0, '" & fecha & "' ,GETDATE()," & SUC8 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL9*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 9)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC9 & "  WHERE CODSUCURSAL = 9 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",9,0,0, '" & fecha & "' ,GETDATE()," & SUC9 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL10*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 10)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC10 & "  WHERE CODSUCURSAL = 10 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",10,0,0, '" & fecha & "' ,GETDATE()," & SUC10 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Branch 31 follows branch 10 directly. No other branch codes are written by this
            ' method.
            sql = "/*SUCURSAL31*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 31)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC31 & "  WHERE CODSUCURSAL = 31 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",31,0,0, '" & fecha & "' ,GETDATE()," & SUC31 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL32*/ " & vbCrLf & _
                  "   IF (SELECT  MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 32)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC32 & "  WHERE CODSUCURSAL = 32 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",32,0,0, '" & fecha & "' ,GETDATE()," & SUC32 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "/*SUCURSAL34*/ " & vbCrLf & _
                  "   IF (SELECT MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 34)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC34 & "  WHERE CODSUCURSAL = 34 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",34,0,0, '" & fecha & "' ,GETDATE()," & SUC34 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Branch 13 comes last here, matching its position at the end of CargarStock's pivot
            ' list.
            sql = "/*SUCURSAL13*/ " & vbCrLf & _
                  "   IF (SELECT MAX(CODPRODUCTO) AS CODPRODUCTO FROM PRODUCTOSUCURSAL where CODPRODUCTO = " & CodProducto & " and codsucursal = 13)  IS NOT NULL  " & vbCrLf & _
                  "BEGIN " & vbCrLf & _
                  "      UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & SUC13 & "  WHERE CODSUCURSAL = 13 AND CODPRODUCTO = " & CodProducto & " " & vbCrLf & _
                  "END ELSE " & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "      INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  "      VALUES(" & CodProducto & ",13,0,0, '" & fecha & "' ,GETDATE()," & SUC13 & ") " & vbCrLf & _
                  "END"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            ' Runs the branch-13 statement a second time. The first run has just ensured that row
            ' exists, so this pass takes the UPDATE branch and writes the same SUC13 value again.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Audit flags (1, 0, 0) follow the pattern of the inserting methods; Modificar passes
            ' (0, 1, 0) and the deletes pass (0, 0, 1). An exception from this call lands in the
            ' catch block and rolls back the stock changes as well.
            Auditoria.InsertarTabla("PRODUCTOSUCURSAL", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Insert StockMinimo Codproducto: " & CodProducto & " ", Byte.Parse("1"), Byte.Parse("0"), Byte.Parse("0"), Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The full exception text is shown to the user before rolling back, and ex itself is
            ' not rethrown.
            MsgBox(ex.ToString)
            Try
                ' Only SqlException from Rollback is caught, and both paths of that handler end in
                ' False. Any other exception type from Rollback leaves the method after Finally
                ' closes the connection.
                myTrans.Rollback("InsertarStockMin")
            Catch exc2 As SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and on failure, including after the Return inside Try.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one PRODUCTOSUCURSAL row for a single branch, with CANTIDAD and STOCKINICIAL set to
    ''' 0, today as ULTIMOINVENTARIO and the given minimum. It skips the existence test that
    ''' Insertar uses. ExisteProductoSucursal checks the same CODPRODUCTO and CODSUCURSAL pair, and
    ''' Modificar updates a row that already exists. An insert error is shown, rolled back and
    ''' reported as False.
    ''' </summary>
    Public Function InsertarStockMin(ByVal CodProducto As Long, ByVal Codigo_Sucursal As Long, ByVal Stockminimo As Long, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean
        ' Same culture-dependent date as in Insertar.
        Dim fecha As Date = Date.Parse(Date.Now.ToString("dd/MM/yyyy"))
        ser.Abrir(sqlc)
        ' Reuses the transaction name InsertarStockMin, which the Rollback below must match.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarStockMin")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO,FECGRA, STOCKMINIMO) " & vbCrLf & _
                  " VALUES (" & CodProducto & ", " & Codigo_Sucursal & ", 0 , 0 ,'" & fecha & "', GETDATE(), " & Stockminimo & " ) "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Same audit entry and flags as Insertar, so both methods log an identical message for
            ' a product.
            Auditoria.InsertarTabla("PRODUCTOSUCURSAL", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Insert StockMinimo Codproducto: " & CodProducto & " ", Byte.Parse("1"), Byte.Parse("0"), Byte.Parse("0"), Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarStockMin")
            Catch exc2 As SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Adds one PRECIO row for a product, branch, list, currency and priority. CODTIPOCLIENTE is
    ''' fixed at 1, CODEMPRESA comes from Codigo_Empresa and ESTADO from estado. The four text
    ''' inputs go in as parameters, while the numeric keys are concatenated. Returns True after
    ''' commit, or False after a shown error and rollback.
    ''' </summary>
    Public Function InsertarMigracion(ByVal CodProducto As Long, ByVal CodLista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal CodListabase As String, ByVal porcentaje As String, ByVal redondeo As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal estado As Integer) As Boolean
        ' Keeps the price text as received, for both the @PrecioVenta parameter and the audit
        ' message.
        Dim temp As String = PrecioVenta
        ' A base list of "0" means no base list. It becomes the marker "NULL", which the parameter
        ' step below maps to DBNull so the column stores NULL; a value such as "7" passes through
        ' as "7".
        If (CodListabase = "0") Then
            CodListabase = "NULL"
        End If
        If (porcentaje = "0") Then
            porcentaje = "0"
        End If
        If (redondeo = "0") Then
            redondeo = "0"
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPrecio")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = " INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODLISTA, CODTIPOCLIENTE, CODMONEDA,CODEMPRESA, PRECIOVENTA,CODPRIORIDAD,CODLISTABASE,PORCENTAJE,REDONDEO,CODUSUARIO, FECGRA,ESTADO) " & vbCrLf & _
                  " VALUES (" & CodProducto & ", " & Codigo_Sucursal & ", " & CodLista & ",1,  " & CodMoneda & ", " & Codigo_Empresa & ", @PrecioVenta, " & CodPrioridad & ", @CodListaBase,@Porcentaje,@Redondeo," & Codigo_Usuario & ", GETDATE ()," & estado & ") " & vbCrLf
            cmd.CommandText = sql
            ' Removes any parameters an earlier call left on the shared cmd before this
            ' statement's four are added.
            cmd.Parameters.Clear()
            ' AddWithValue with a String sends nvarchar, so SQL Server converts the text to
            ' PRECIOVENTA's column type. Text it cannot convert makes the insert fail and leads to
            ' the rollback below.
            cmd.Parameters.AddWithValue("@PrecioVenta", temp)
            If CodListabase = "NULL" Then
                cmd.Parameters.AddWithValue("@CodListaBase", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@CodListaBase", CodListabase)
            End If
            cmd.Parameters.AddWithValue("@Porcentaje", porcentaje)
            cmd.Parameters.AddWithValue("@Redondeo", redondeo)
            cmd.ExecuteNonQuery()
            ' Clears the parameters before cmd is handed to the audit call, so that call sees no
            ' leftover @ values.
            cmd.Parameters.Clear()
            ' The audit message names the product by bar code and the list by its DESLISTA, both
            ' looked up through funcion.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", CodLista, Codigo_Empresa) & " Precio:" & temp & " Actualiza todas las Listas Bases que correpondan", Byte.Parse("1"), Byte.Parse("0"), Byte.Parse("0"), Codigo_Usuario, Codigo_Empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarPrecio")
            Catch exc2 As SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the PRECIO rows that match branch, product, list, priority, currency and company,
    ''' all concatenated as numbers. PrecioVenta is used only in the audit text. Zero matching rows
    ''' still audits, commits and returns True. Unlike the insert methods, errors are not shown: the
    ''' catch block only rolls back and returns False.
    ''' </summary>
    Public Function Eliminar(ByVal CodProducto As Long, ByVal codlista As Long, ByVal CodMoneda As Long, ByVal CodPrioridad As Long, ByVal Codigo_Sucursal As Long, ByVal PrecioVenta As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRECIO WHERE CODSUCURSAL = " & Codigo_Sucursal & " AND CODPRODUCTO=" & CodProducto & _
              " AND CODLISTA = " & codlista & _
              " AND CODPRIORIDAD = " & CodPrioridad & _
              " AND CODMONEDA = " & CodMoneda & _
              " AND CODEMPRESA=" & Codigo_Empresa & _
              ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Flags (0, 0, 1), the same as EliminarTodo.
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Lista: " & funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", codlista, Codigo_Empresa) & " Precio: " & PrecioVenta, Byte.Parse("0"), Byte.Parse("0"), Byte.Parse("1"), Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True

        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarPrecios")
            Catch exc2 As SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Removes every PRECIO row of the product within the company, across all branches, lists,
    ''' currencies and priorities, and logs one audit entry for the whole set. Errors roll back
    ''' without a message and return False.
    ''' </summary>
    Public Function EliminarTodo(ByVal CodProducto As Long, ByVal codigo_usuario As Long, ByVal Codigo_Empresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTodosPrecios")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            sql = "DELETE FROM PRECIO WHERE CODPRODUCTO=" & CodProducto & _
                " AND CODEMPRESA=" & Codigo_Empresa & _
                " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Auditoria.InsertarTabla("Precios", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Todas las listas que tiene el producto", Byte.Parse("0"), Byte.Parse("0"), Byte.Parse("1"), codigo_usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarTodosPrecios")
            Catch exc2 As SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Updates STOCKMINIMO for one product and branch row. If the row is missing, the UPDATE
    ''' changes nothing, but the audit entry is still written and the method returns True. Insertar
    ''' or InsertarStockMin create the row. Errors roll back without a message and return False.
    ''' </summary>
    Public Function Modificar(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal Cantidad As Long, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarStockMinimo")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET STOCKMINIMO = " & Cantidad & " WHERE CODSUCURSAL = " & CodSucursal & " AND CODPRODUCTO = " & CodProducto & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Flags (0, 1, 0), and the audit message carries the branch code.
            Auditoria.InsertarTabla("PRODUCTOSUCURSAL", "Producto: " & funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CodProducto, Codigo_Empresa), "Modif StockMinimo Suc: " & CodSucursal & " ", Byte.Parse("0"), Byte.Parse("1"), Byte.Parse("0"), Codigo_Usuario, Codigo_Empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarStockMinimo")
            Catch exc2 As SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared dtCodigo with every CODLABORATORIO of the company. Query errors are
    ''' swallowed, so the caller gets an empty or partly filled table instead of an exception,
    ''' because the rows are cleared first. An error from ser.Abrir, which sits outside the Try,
    ''' still propagates.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal Codigo_Empresa As Long) As DataTable

        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODLABORATORIO FROM LABORATORIO WHERE CODEMPRESA = " & Codigo_Empresa & " "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            ' sqlc is already open, and Fill leaves an open connection open, so the Finally block
            ' is what closes it.
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Fills dtDescripcion with the code, number and description of one laboratory of the company,
    ''' with trailing spaces trimmed. It returns no row when the code is not found, and it swallows
    ''' errors the same way as DsRecorrerCodigo.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal empcodigo As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODLABORATORIO, RTRIM(NUMLABORATORIO) AS NUMLABORATORIO, RTRIM(DESLABORATORIO) AS DESLABORATORIO FROM  LABORATORIO WHERE CODLABORATORIO = " & codigo_de_busqueda & " AND CODEMPRESA = " & empcodigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Reports whether the company has any PRECIO row for the product. The CASE always yields one
    ''' row, 'True' when the count is above 0 and 'False' otherwise, and only 'True' returns True. A
    ''' query or read error also ends in False.
    ''' </summary>
    Public Function ExistePrecio(ByVal Codigo_Producto As String, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CodProducto) <= 0  then 'False' " & _
              "when (SELECT count(*) as cantidad FROM PRECIO where codempresa = " & Codigo_Empresa & " and codproducto = @CodProducto) > 0  then 'True' " & _
              "end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' The product code is sent as a parameter used by both subqueries. Nothing becomes an
            ' empty string, because a Nothing value would leave the parameter unsupplied and make
            ' the query fail.
            cmd.Parameters.AddWithValue("@CodProducto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            ' ExecuteReader has already sent the parameter, so clearing it here leaves the open
            ' reader unaffected and cmd clean for the next call.
            cmd.Parameters.Clear()
            Try
                dr.Read()
                ' Return True still runs the inner Finally, which closes the reader and the
                ' connection.
                If dr.Item("Existe") = "True" Then
                    Return True
                End If
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Catch ex As Exception
            ' Reached when setting up or executing the reader fails, before the inner Finally
            ' could run, so the connection is closed here instead.
            ser.Cerrar(sqlc)
        Finally
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same single-row CASE pattern as ExistePrecio, applied to a PRODUCTOSUCURSAL row of the
    ''' product in one branch, with no company filter.
    ''' </summary>
    Public Function ExisteProductoSucursal(ByVal Codigo_Producto As String, ByVal Codigo_Sucursal As Long, ByVal Codigo_Empresa As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        sql = "select case when (SELECT count(*) as cantidad FROM PRODUCTOSUCURSAL where CODPRODUCTO = @CodProducto and codsucursal = " & Codigo_Sucursal & " )   <= 0  then 'False' " & _
              "when (SELECT count(*) as cantidad FROM PRODUCTOSUCURSAL where CODPRODUCTO = @CodProducto and codsucursal = " & Codigo_Sucursal & " ) > 0  then 'True' " & _
              "end as Existe "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CodProducto", If(Codigo_Producto, ""))
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            Try
                dr.Read()
                If dr.Item("Existe") = "True" Then
                    Return True
                End If
            Catch ex As Exception
            Finally
                dr.Close()
                ser.Cerrar(sqlc)
            End Try
        Catch ex As Exception
            ser.Cerrar(sqlc)
        Finally
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns every PRECIO row of a product in a company, together with descriptive fields of its
    ''' list, branch, currency, priority, product, VAT coefficient and base list, in the shared dt.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable

        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' Only SUCURSAL is an inner join, so a price whose branch has no SUCURSAL row is left out;
        ' every other lookup is a left join and gives NULL when no match exists. TIPOLISTA is
        ' joined a second time as LB for the base list and exposed as NUMLISTA1 and DESLISTA1,
        ' with DESLISTA1 empty when there is no base list. PRECIOVENTABRUTO and
        ' PRECIOVENTABRUTOCAJA come back as the constant 0.00000.
        sql = "SELECT PR.CODLISTA, RTRIM(TC.NUMLISTA) AS NUMLISTA, RTRIM(TC.DESLISTA) AS DESLISTA, PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, PR.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA,  " & _
              "RTRIM(M.DESMONEDA) AS DESMONEDA, PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD) AS NUMPRIORIDAD,RTRIM(PP.DESPRIORIDAD) AS DESPRIORIDAD, PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, PR.CODUSUARIO, PR.CODEMPRESA, PR.PRECIOVENTA AS PRECIOVENTANETO, 0.00000 AS PRECIOVENTABRUTO, " & _
              "PR.PRECIOVENTACAJA AS PRECIOVENTACAJA, 0.00000 AS PRECIOVENTABRUTOCAJA, I.COHEFICIENTE AS COHEFICIENTE, PR.FECGRA, M.DECIMALES,RTRIM(LB.NUMLISTA) AS NUMLISTA1,ISNULL(RTRIM(LB.DESLISTA),'') AS DESLISTA1,PR.PORCENTAJE, ISNULL(PR.REDONDEO,0) AS REDONDEO " & _
              "FROM PRECIO PR " & _
              "INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " & _
              "LEFT OUTER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & _
              "LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & _
              "LEFT OUTER JOIN PRECIOPRIORIDAD PP ON PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
              "LEFT OUTER JOIN PRODUCTOS PO ON PR.CODPRODUCTO = PO.CODPRODUCTO " & _
              "LEFT OUTER JOIN IVA I ON PO.CODIVA = I.CODIVA " & _
              "LEFT OUTER JOIN TIPOLISTA LB ON PR.CODLISTABASE = LB.CODLISTA " & _
              "WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            ' Unlike the Ds* reads, a query error is shown to the user, and dt is still returned.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Builds one row per product of the given laboratory, with its minimum stock spread over
    ''' fourteen branch columns SUC1 to SUC13, the same branches that Insertar writes.
    ''' </summary>
    Public Function CargarStock(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable

        ' Clears the same dt that CargarPrecio uses, so columns from an earlier CargarPrecio call
        ' stay in the table.
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = ""

        ' The inner query gives one row per product and branch. PIVOT sums STOCKMINIMO per branch
        ' and groups by bar code, description and product code, and ISNULL turns a branch without
        ' a row into 0. Example: rows at 5 in branch 1 and 2 in branch 31 give SUC1 = 5, SUC31 = 2
        ' and 0 in the other twelve. Branches outside the IN list are dropped. The SQL comment
        ' inside the text ends at its vbCrLf; without that break, the rest of the pivot would be
        ' commented out.
        sql = "SELECT" & vbTab & " CODIGOBARRA, DESPRODUCTO, CODPRODUCTO, " & vbCrLf & _
                "    isnull([1],0)[SUC1], " & vbCrLf & _
                "    isnull([2],0)[SUC2], " & vbCrLf & _
                "    isnull([3],0)[SUC3], " & vbCrLf & _
                "    isnull([4],0)[SUC4]," & vbCrLf & _
                "    isnull([5],0)[SUC5]," & vbCrLf & _
                "    isnull([6],0)[SUC6]," & vbCrLf & _
                "    isnull([7],0)[SUC7]," & vbCrLf & _
                "    isnull([8],0)[SUC8]," & vbCrLf & _
                "    isnull([9],0)[SUC9]," & vbCrLf & _
                "    isnull([10],0)[SUC10], " & vbCrLf & _
                "    isnull([31],0)[SUC31], " & vbCrLf & _
                "    isnull([32],0)[SUC32], " & vbCrLf & _
                "    isnull([34],0)[SUC34],  " & vbCrLf & _
                "    isnull([13],0)[SUC13]  " & vbCrLf & _
                "    FROM " & vbCrLf & _
                "    ( " & vbCrLf & _
                "     Select " & vbCrLf & _
            "    " & vbTab & vbTab & "s.CODSUCURSAL as CODSUCURSAL, " & vbCrLf & _
            vbTab & vbTab & vbTab & " RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PR.CODPRODUCTO AS CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA," & vbCrLf & _
            "            convert(decimal(10, 0), ISNULL(PR.STOCKMINIMO,0)) as STOCKMINIMO" & vbCrLf & _
            "     From  " & vbCrLf & _
            "            PRODUCTOSUCURSAL PR" & vbTab & " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL  " & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO  where CODLABORATORIO" & vbTab & "= " & codigo_de_busqueda & ")" & vbTab & " AS TablaDatos  " & vbCrLf & _
            "       PIVOT " & vbCrLf & _
            "    ( " & vbCrLf & _
            "    --sumamos el valor a mostrar " & vbCrLf & _
            "    sum(STOCKMINIMO)  " & vbCrLf & _
            "    FOR CODSUCURSAL IN ([1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[31],[32],[34],[13])  " & vbCrLf & _
            "    ) AS PivotTable ORDER BY DESPRODUCTO; "


        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Lists the company's price lists whose CODLISTABASE is the given list, with percentage,
    ''' currency and rounding, reading every NULL as 0. It runs on cmd1 and sqlc1, so it leaves cmd,
    ''' sqlc and any transaction on them untouched.
    ''' </summary>
    Public Function RetornaCodListaDependientes(ByVal codlista As Long, ByVal empCodigo As Long) As DataTable
        ' This local table hides the shared dt field, so each call returns a new table that later
        ' calls do not overwrite.
        Dim dt As New DataTable
        sql1 = ""
        sql1 = "SELECT ISNULL(TL.CODLISTA,0) AS CODLISTA, ISNULL(TL.PORCENTAJE,0) AS PORCENTAJE, ISNULL(TL.CODMONEDA,0) AS CODMONEDA, ISNULL(TL.REDONDEO,0) AS REDONDEO " & _
              " FROM TIPOLISTA TL WHERE TL.CODEMPRESA = " & empCodigo & " AND TL.CODLISTABASE = " & codlista & " "
        Try
            ser.Abrir(sqlc1)
            cmd1.Connection = sqlc1
            cmd1.CommandText = sql1
            da = New SqlClient.SqlDataAdapter(cmd1)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc1)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the PRECIOVENTA of one product for a list, currency, branch and company as text,
    ''' read through cmd2 and sqlc2. A missing row and a NULL price both come back as 0, converted
    ''' to the string "0", so the result cannot tell them apart. When several rows match, only the
    ''' first is used.
    ''' </summary>
    Public Function VerificaExistencia(ByVal codlista As Long, ByVal codmoneda As Long, ByVal codsucursal As Long, ByVal codproducto As Long, ByVal codempresa As Long) As String
        Dim dt As New DataTable
        sql2 = ""
        sql2 = "SELECT ISNULL(PRECIOVENTA,0) AS PRECIOVENTA " & _
        " FROM PRECIO WHERE CODEMPRESA = " & codempresa & " AND CODMONEDA = " & codmoneda & " AND CODLISTA = " & codlista & " " & _
        " AND CODPRODUCTO = " & codproducto & " AND CODSUCURSAL = " & codsucursal & " "
        Try
            ser.Abrir(sqlc2)
            cmd2.Connection = sqlc2
            cmd2.CommandText = sql2
            da = New SqlClient.SqlDataAdapter(cmd2)
            da.Fill(dt)
            Try
                ' Returning from inside Try still runs the outer Finally, which closes sqlc2.
                If dt.Rows.Count = 0 Then
                    Return 0
                Else
                    Return dt.Rows(0).Item("PRECIOVENTA")

                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return 0
            End Try
        Catch ex As Exception
            ' Errors from opening or filling are shown and then fall through to the final Return
            ' 0.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc2)
        End Try
        Return 0
    End Function

End Class
