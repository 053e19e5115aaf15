' Clears the order data from an estadistico record and reads per-branch stock, sales, balance and
' expiry figures for one product. EliminarPedido opens its own connection and runs two UPDATEs
' plus an audit entry inside one transaction, committing only when all three succeed. The read
' methods share the class-level sql, cmd, da and sqlc: each opens sqlc, builds its query into sql,
' points cmd at sqlc, fills a DataTable through a new adapter and closes sqlc in Finally. Because
' cmd is shared, every method sets CommandText and Connection again before using it.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funciones


Partial Public Class SentEstadistico


    ''' <summary>
    ''' Only codestadistico, tipoproveedor and codproveedor reach the SQL, and codUsuario and
    ''' codEmpresa go to the audit entry. Returns True after the commit, or False after any
    ''' exception, which is first shown in a message box.
    ''' </summary>
    Public Function EliminarPedido(ByVal fechapedido As String, ByVal detalle As DataTable, ByVal codestadistico As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal sucursal As String, ByVal codproveedor As String, ByVal tipoproveedor As String, ByVal agregarsaldo As String) As Boolean

        Dim con As New BD.ABD
        cnn = con.Abrir()
        ' The transaction name is passed to Rollback again below so that the same named
        ' transaction is undone; ReadCommitted keeps the updates from reading uncommitted rows of
        ' other sessions.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarEstadistico")

        'Command
        cmd.Connection = cnn
        ' SqlClient refuses to execute a command on a connection with a pending local transaction
        ' unless the command carries that transaction, so this must be set before the first
        ' ExecuteNonQuery.
        cmd.Transaction = myTrans

        sql = ""
        Dim item As Integer
        Dim codigo_producto As Long
        Dim row As Integer
        Dim codigo_local As Integer

        Dim valor2 As String
        Dim dias As Integer


        Try

            sql = ""

            ' Clears the order date only on the header matching estadistico, provider type and
            ' provider; if no row matches, zero rows change, no error is raised and the method
            ' continues.
            sql = "UPDATE ESTADISTICO SET FECHAPEDIDO = NULL " & _
                          " WHERE CODESTADISTICO = @codestadistico" & _
                          " AND TIPOPROVEEDOR = @tipoproveedor" & _
                          " AND CODPROVEEDOR = @codproveedor" & ""

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codestadistico", codestadistico)
            cmd.Parameters.AddWithValue("@tipoproveedor", tipoproveedor)
            cmd.Parameters.AddWithValue("@codproveedor", codproveedor)
            cmd.ExecuteNonQuery()

            sql = ""

            ' Unlike the header update, this clears order quantity and order state on every detail
            ' line of the estadistico, whatever its provider.
            sql = "UPDATE ESTADISTICODETALLES SET CANTPEDIDO = NULL , ESTADOPEDIDO = NULL " + _
                  "WHERE CODESTADISTICO = @codestadistico" & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codestadistico", codestadistico)
            cmd.ExecuteNonQuery()
            ' Passing cmd, which still carries cnn and myTrans, lets the audit entry take part in
            ' the transaction committed below.
            cmd.Parameters.Clear()

            ' dias is never assigned, so it goes as 0, and both date arguments are today's short
            ' date.
            auditoria.InsertarMovimiento("Eliminar Pedido Estadistico", "", "codestadistico nro = " & codestadistico & " ", _
                                          "" & codestadistico & "", "", "", "", Now.ToShortDateString, Now.ToShortDateString, _
                                                "", "", dias, 0, 0, 1, codUsuario, codEmpresa, cmd)

            ' Nothing is committed until both updates and the audit call have returned; an
            ' exception before this point reaches the rollback instead.
            myTrans.Commit()



            Return True
        Catch ex As System.Exception
            ' MsgBox is modal, so the rollback waits until the user dismisses the error.
            MsgBox(ex.ToString)
            ' Whether the rollback succeeds or throws, the method ends by returning False.
            Try
                myTrans.Rollback("EliminarEstadistico")
            Catch ex2 As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after every Return above, so the connection is closed on success and on
            ' failure.
            con.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Turns the PRODUCTOSUCURSAL rows of one product into a single row with one column per listed
    ''' branch code (14 columns after CODPRODUCTO), summing quantities per branch and showing 0
    ''' where a branch has none. Example: rows branch 1 = 5, branch 3 = 2 and branch 3 = 1 give
    ''' [1]=5, [2]=0, [3]=3 and 0 elsewhere; a branch code outside the IN list is dropped, and a
    ''' product with no rows yields an empty table.
    ''' </summary>
    Public Function DsRecorrerStockActual(ByVal codigo_producto As Long) As DataTable
        ser.Abrir(sqlc)

        ' Rows.Clear keeps the columns, and every call returns this one shared object.
        dtStock.Rows.Clear()
        sql = ""

        sql = "SELECT CODPRODUCTO, " + vbCrLf + _
              "isnull([1],0)[1], " + vbCrLf + _
              "isnull([2],0)[2], " + vbCrLf + _
              "isnull([3],0)[3], " + vbCrLf + _
              "isnull([4],0)[4], " + vbCrLf + _
              "isnull([5],0)[5], " + vbCrLf + _
              "isnull([6],0)[6], " + vbCrLf + _
              "isnull([7],0)[7], " + vbCrLf + _
              "isnull([8],0)[8], " + vbCrLf + _
              "isnull([9],0)[9], " + vbCrLf + _
              "isnull([10],0)[10]," + vbCrLf + _
              "isnull([31],0)[31]," + vbCrLf + _
              "isnull([32],0)[32], " + vbCrLf + _
              "isnull([34],0)[34], " + vbCrLf + _
              "isnull([13],0)[13] " + vbCrLf + _
              "FROM " + vbCrLf + _
              "( " + vbCrLf + _
              " Select " + vbCrLf + _
              "       ED.CODPRODUCTO AS CODPRODUCTO, CODSUCURSAL, " + vbCrLf + _
              "      CONVERT(decimal(10, 2), ED.CANTIDAD) as CANTIDAD " + vbCrLf + _
              " From" + vbCrLf + _
              "        PRODUCTOSUCURSAL ED INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ED.CODPRODUCTO WHERE ED.CODPRODUCTO = " + codigo_producto.ToString + " )" + _
              " AS TablaDatos " + vbCrLf + _
              "PIVOT " + vbCrLf + _
              "( " + vbCrLf + _
              "   --sumamos el valor a mostrar" + vbCrLf + _
              "   sum(CANTIDAD)" + vbCrLf + _
              "   FOR CODSUCURSAL IN ([1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[31],[32],[34],[13]) " + vbCrLf + _
              ") AS PivotTable; "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            ' Fill appends to the just-cleared shared table; if the query fails, the table is
            ' returned with no rows.
            da.Fill(dtStock)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtStock

    End Function


    ''' <summary>
    ''' Same pivot over CANTVENTAS of the detail lines for one estadistico and product; its IN list
    ''' has no branch 13, so the result has 13 branch columns, one fewer than the stock table.
    ''' </summary>
    Public Function DsRecorrerVenta(ByVal codigo_producto As Long, ByVal cod_estadistico As Long) As DataTable
        ser.Abrir(sqlc)

        ' Like dtStock, dtVenta is a shared table that is emptied here, so an earlier result held
        ' by a caller is emptied too.
        dtVenta.Rows.Clear()
        sql = ""

        sql = "SELECT CODPRODUCTO, " + vbCrLf + _
              "isnull([1],0)[1], " + vbCrLf + _
              "isnull([2],0)[2], " + vbCrLf + _
              "isnull([3],0)[3], " + vbCrLf + _
              "isnull([4],0)[4], " + vbCrLf + _
              "isnull([5],0)[5], " + vbCrLf + _
              "isnull([6],0)[6], " + vbCrLf + _
              "isnull([7],0)[7], " + vbCrLf + _
              "isnull([8],0)[8], " + vbCrLf + _
              "isnull([9],0)[9], " + vbCrLf + _
              "isnull([10],0)[10]," + vbCrLf + _
              "isnull([31],0)[31]," + vbCrLf + _
              "isnull([32],0)[32], " + vbCrLf + _
              "isnull([34],0)[34] " + vbCrLf + _
              "FROM " + vbCrLf + _
              "( " + vbCrLf + _
              " Select " + vbCrLf + _
              "       ED.CODPRODUCTO AS CODPRODUCTO, ED.CODSUCURSAL, " + vbCrLf + _
              "      CONVERT(decimal(10, 2), CANTVENTAS) as CANTVENTAS " + vbCrLf + _
              " From" + vbCrLf + _
              "        ESTADISTICODETALLES ED INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ED.CODPRODUCTO WHERE CODESTADISTICO = " + cod_estadistico.ToString + " AND ED.CODPRODUCTO = " + codigo_producto.ToString + " )" + _
              " AS TablaDatos " + vbCrLf + _
              "PIVOT " + vbCrLf + _
              "( " + vbCrLf + _
              "   --sumamos el valor a mostrar" + vbCrLf + _
              "   sum(CANTVENTAS)" + vbCrLf + _
              "   FOR CODSUCURSAL IN ([1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[31],[32],[34]) " + vbCrLf + _
              ") AS PivotTable; "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtVenta)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtVenta
    End Function

    ''' <summary>
    ''' Pivots the SALDO of each detail line per branch, with the same 13 branch columns as
    ''' DsRecorrerVenta.
    ''' </summary>
    Public Function DsRecorrerSaldo(ByVal codigo_producto As Long, ByVal cod_estadistico As Long) As DataTable
        ser.Abrir(sqlc)

        ' This fills its own table, so a sales table from DsRecorrerVenta that a caller still
        ' holds is left as it is.
        Dim dtSaldo As New DataTable
        sql = ""

        ' SALDO is converted to decimal(10,0) and nulls become 0 before summing, so 2.6 is counted
        ' as 3 and a missing saldo counts as 0; the inner alias CANTVENTAS does not appear in the
        ' output columns.
        sql = "SELECT CODPRODUCTO, " + vbCrLf + _
              "isnull([1],0)[1], " + vbCrLf + _
              "isnull([2],0)[2], " + vbCrLf + _
              "isnull([3],0)[3], " + vbCrLf + _
              "isnull([4],0)[4], " + vbCrLf + _
              "isnull([5],0)[5], " + vbCrLf + _
              "isnull([6],0)[6], " + vbCrLf + _
              "isnull([7],0)[7], " + vbCrLf + _
              "isnull([8],0)[8], " + vbCrLf + _
              "isnull([9],0)[9], " + vbCrLf + _
              "isnull([10],0)[10]," + vbCrLf + _
              "isnull([31],0)[31]," + vbCrLf + _
              "isnull([32],0)[32], " + vbCrLf + _
              "isnull([34],0)[34] " + vbCrLf + _
              "FROM " + vbCrLf + _
              "( " + vbCrLf + _
              " Select " + vbCrLf + _
              "       ED.CODPRODUCTO AS CODPRODUCTO, ED.CODSUCURSAL, " + vbCrLf + _
              "     ISNULL( CONVERT(decimal(10, 0), SALDO),0) as CANTVENTAS " + vbCrLf + _
              " From" + vbCrLf + _
              "        ESTADISTICODETALLES ED INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ED.CODPRODUCTO WHERE CODESTADISTICO = " + cod_estadistico.ToString + " AND ED.CODPRODUCTO = " + codigo_producto.ToString + " )" + _
              " AS TablaDatos " + vbCrLf + _
              "PIVOT " + vbCrLf + _
              "( " + vbCrLf + _
              "   --sumamos el valor a mostrar" + vbCrLf + _
              "   sum(CANTVENTAS)" + vbCrLf + _
              "   FOR CODSUCURSAL IN ([1],[2],[3],[4],[5],[6],[7],[8],[9],[10],[31],[32],[34]) " + vbCrLf + _
              ") AS PivotTable; "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtSaldo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtSaldo
    End Function

    ''' <summary>
    ''' Lists the expiry lots of one product with positive quantity and expiry up to one year ahead,
    ''' one row per lot, labelled "NUMSUCURSAL - DESSUCURSAL" with both parts trimmed.
    ''' </summary>
    Public Function DsRecorrerVencimiento(ByVal codigo_producto As Long) As DataTable
        ser.Abrir(sqlc)

        ' A fresh table on each call, so earlier results held by a caller are not touched.
        Dim dtVencimiento As New DataTable

        sql = ""

        ' Style 103 formats the dates as dd/mm/yyyy; rows are ordered by the stored date column,
        ' latest expiry first.
        sql = "SELECT PS.CODPRODUCTO,(RTRIM(S.NUMSUCURSAL) + ' - ' + RTRIM(S.DESSUCURSAL)) AS SUCURSAL, PS.CANTIDAD, CONVERT(VARCHAR,FECHAVCTO,103) AS FECHAVCTO " & vbCrLf & _
            "from PRODUCTOSUCURSALVENCIMIENTO PS " & vbCrLf & _
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & vbCrLf & _
            "WHERE PS.CODPRODUCTO = " & codigo_producto & " AND CANTIDAD > 0 AND FECHAVCTO < = CONVERT(VARCHAR,DATEADD(year,1,GETDATE()),103) order by PS.FECHAVCTO desc "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtVencimiento)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtVencimiento

    End Function

    ''' <summary>
    ''' Same query as DsRecorrerVencimiento, but the horizon is 240 days from today (eight 30-day
    ''' months) instead of one year.
    ''' </summary>
    Public Function DsRecorrerVcto8meses(ByVal codigo_producto As Long) As DataTable
        ser.Abrir(sqlc)

        Dim dtVencimiento As New DataTable

        sql = ""

        sql = "SELECT PS.CODPRODUCTO,(RTRIM(S.NUMSUCURSAL) + ' - ' + RTRIM(S.DESSUCURSAL)) AS SUCURSAL, PS.CANTIDAD, CONVERT(VARCHAR,FECHAVCTO,103) AS FECHAVCTO " & vbCrLf & _
            "from PRODUCTOSUCURSALVENCIMIENTO PS " & vbCrLf & _
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " & vbCrLf & _
            "WHERE PS.CODPRODUCTO = " & codigo_producto & " AND CANTIDAD > 0 AND FECHAVCTO < = CONVERT(VARCHAR,DATEADD(day,240,GETDATE()),103)  order by PS.FECHAVCTO desc "

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtVencimiento)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' On a query error the new table is returned empty, after the error has been shown.
        Return dtVencimiento

    End Function

End Class
