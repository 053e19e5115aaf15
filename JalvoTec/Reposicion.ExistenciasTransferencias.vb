' Reads replenishment, stock and transfer data from SQL Server into DataTables that the Reposicion
' class keeps as fields. Every method follows the same cycle: open the shared connection sqlc
' through ser, clear the rows of one class-level DataTable, build a query into the shared sql
' string, fill the table through the shared cmd and da, close the connection in Finally, and
' return that same table instance. Several methods reuse one table; dtStockSuc, for example,
' serves three of them. A later call therefore empties and refills the table a caller may still
' hold from an earlier call. Products whose MANEJAVENC is 1 are read per lot and expiry from
' PRODUCTOSUCURSALVENCIMIENTO. Other products are read as one total from PRODUCTOSUCURSAL.
Imports System.Data.SqlClient
Imports BD.Funcion
Imports System.Math

Partial Public Class Reposicion

    '--------------------------------------------Programado

    Public Function DsRecorrerReposicion(ByVal codigoCompra As Long) As DataTable
        ' The connection is opened before the Try, and Finally closes it whether the fill succeeds
        ' or fails.
        ser.Abrir(sqlc)
        dtReposicion.Rows.Clear()
        sql = ""

        ' Filters on R.CODREPOSICION even though the argument is named codigoCompra. The result
        ' has one row per REPOSICIONDETALLE line, and each row repeats the header's voucher code,
        ' trimmed voucher text and replenishment number.
        sql = "SELECT RD.CODREPOSICION, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, R.NUMREPOSICION " & _
              "FROM REPOSICIONDETALLE RD INNER JOIN REPOSICION R ON R.CODREPOSICION = RD.CODREPOSICION " & _
              "INNER JOIN TIPOCOMPROBANTE T ON R.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "WHERE R.CODREPOSICION = " & codigoCompra & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtReposicion)
        Catch ex As Exception
            ' A failed query shows the full exception text in a message box, and the caller gets
            ' back the table as it stood when the fill stopped, usually empty.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtReposicion
    End Function

    ''' <summary>
    ''' Lists the positive stock a product has in one branch, ready for allocation.
    ''' </summary>
    Public Function DsRecorrerExistencia(ByVal codigoProducto As Long, ByVal codSucursal As Long) As DataTable
        Dim manejavenc As Object
        ' The expiry flag is read through funcion before sqlc is opened, so this lookup does not
        ' use the shared connection.
        manejavenc = funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto)

        dtExistencia.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""

        ' Only a value equal to 1 selects the per-lot query. Any other value falls through to the
        ' total-stock query.
        If manejavenc = 1 Then
            ' The dd/mm/yyyy text comes from CONVERT style 103. Sorting on the real date, not that
            ' text, puts the soonest expiry first. For example, 02/11 sorts after 15/03 of the
            ' same year even though "02" < "15" as text.
            sql = " SELECT ISNULL(CANTIDAD,0) AS CANTIDAD, " & vbCrLf & _
                  " ISNULL(CONVERT(VARCHAR(10),FECHAVCTO,103),'') AS FECHAVCTO, ISNULL(LOTE,'') AS LOTE " & vbCrLf & _
                  " FROM PRODUCTOSUCURSALVENCIMIENTO " & vbCrLf & _
                  " WHERE CODPRODUCTO = " & codigoProducto & " AND CODSUCURSAL = " & codSucursal & " AND CANTIDAD > 0 " & vbCrLf & _
                  " ORDER BY CAST(FECHAVCTO AS DATE) "
        Else
            ' Both branches return the same three columns, CANTIDAD, FECHAVCTO and LOTE. This
            ' branch fills the last two with empty strings, so callers can read either result the
            ' same way.
            sql = " SELECT ISNULL(CANTIDAD,0) AS CANTIDAD, " & vbCrLf & _
                  " ISNULL(CONVERT(VARCHAR(10),'',103),'') AS FECHAVCTO, '' AS LOTE " & vbCrLf & _
                  " FROM PRODUCTOSUCURSAL " & vbCrLf & _
                  " WHERE CODPRODUCTO = " & codigoProducto & " AND CODSUCURSAL = " & codSucursal & " AND CANTIDAD > 0"
        End If
        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtExistencia)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtExistencia
    End Function

    ''' <summary>
    ''' Groups on lot, expiry and both costs, so one product can come back as several rows. Two
    ''' detail lines of the same lot and costs, 3 and 5 units, give one row with CONTAR 2 and
    ''' CANTIDAD 8.
    ''' </summary>
    Public Function TransferenciasDia_Producto(ByVal Fecha As String, ByVal Sucursal As String, ByVal CodProducto As String) As DataTable
        ser.Abrir(sqlc)
        dtTransferencias.Rows.Clear()
        sql = ""
        sql = "SELECT COUNT(TD.CODPRODUCTO) AS CONTAR, TD.CODPRODUCTO, SUM(TD.CANTIDADTRANFERENCIA) AS CANTIDAD, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " & _
              "CONVERT(VARCHAR(10),TD.FECHAVCTO,103) AS VENCIMIENTO, RTRIM(TD.LOTE) AS LOTE, " & _
              "TD.COSTOULTIMO, TD.COSTOPROMEDIO " & _
              "FROM TRANSFERENCIASDETALLE TD INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & _
              "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = TD.CODPRODUCTO " & _
              "WHERE T.FECHATRANSFERENCIA = @FECHA AND T.CODSUCURSAL = @SUCURSAL AND TD.CODPRODUCTO = @CODPRODUCTO"
        ' Every non-aggregated column in the SELECT is listed here. Adding a column to the SELECT
        ' without adding it here makes SQL Server reject the query.
        sql = sql & _
                "  GROUP BY TD.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, TD.FECHAVCTO, TD.LOTE, TD.COSTOULTIMO, TD.COSTOPROMEDIO "
        Try
            cmd.Connection = sqlc
            ' cmd is shared across methods, so leftover parameters are removed before these are
            ' added. Finally removes them again after the fill.
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@FECHA", Fecha))
            cmd.Parameters.Add(New SqlParameter("@SUCURSAL", Sucursal))
            cmd.Parameters.Add(New SqlParameter("@CODPRODUCTO", CodProducto))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtTransferencias)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtTransferencias
    End Function

    ''' <summary>
    ''' Unlike the per-product version, this groups by product only, giving one row per product
    ''' transferred from the branch on that date.
    ''' </summary>
    Public Function TransferenciasDia(ByVal Fecha As String, ByVal Sucursal As String) As DataTable
        ser.Abrir(sqlc)
        dtTransferencias.Rows.Clear()
        sql = ""
        ' With several lots in the group, MAX gives the latest expiry and the greatest lot text,
        ' and these need not come from the same lot. CODMONEDA 1 and ELIMINAR 0 are constants.
        ' TRANSFERENCIA repeats the CANTIDAD sum under a second name.
        sql = "SELECT COUNT(TD.CODPRODUCTO) AS CONTAR, TD.CODPRODUCTO, SUM(TD.CANTIDADTRANFERENCIA) AS CANTIDAD, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " & _
              "1 AS CODMONEDA, " & _
              "ISNULL(CONVERT(VARCHAR(10),MAX(TD.FECHAVCTO),103),'') AS VENCIMIENTO, " & _
              "ISNULL(RTRIM(MAX(TD.LOTE)),'') AS LOTE, " & _
              "MAX(TD.COSTOULTIMO) AS COSTOULTIMO, MAX(TD.COSTOPROMEDIO) AS COSTOPROMEDIO, " & _
              "0 AS ELIMINAR, SUM(TD.CANTIDADTRANFERENCIA) AS TRANSFERENCIA " & _
              "FROM TRANSFERENCIASDETALLE TD INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & _
              "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = TD.CODPRODUCTO " & _
              "WHERE T.FECHATRANSFERENCIA = @FECHA AND T.CODSUCURSAL = @SUCURSAL"
        ' DESCRIPCION and TRANSFERENCIA are SELECT aliases, which ORDER BY accepts. Because the
        ' grouping makes descriptions unique per product, the second key only orders products that
        ' share a description.
        sql = sql & _
                " GROUP BY TD.CODPRODUCTO, P.DESPRODUCTO, P.CODIGOBARRA " & _
                "ORDER BY DESCRIPCION, TRANSFERENCIA DESC "
        Try
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@FECHA", Fecha))
            cmd.Parameters.Add(New SqlParameter("@SUCURSAL", Sucursal))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtTransferencias)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtTransferencias
    End Function

    ''' <summary>
    ''' Returns a branch's positive stock for one product in ascending expiry order. The Desc
    ''' variant below returns the same rows newest-expiry first.
    ''' </summary>
    Public Function DsDetalleStkSucursalVenc(ByVal codsucursal As Long, ByVal codproducto As String, ByVal manejavenc As String) As DataTable
        ser.Abrir(sqlc)
        dtStockSuc.Rows.Clear()

        ' manejavenc arrives as text and is converted with CDbl, so "1" and "1.0" both take the
        ' per-lot query. Text that is not numeric throws before the Try is entered.
        If CDbl(manejavenc) = 1 Then
            sql = ""
            ' The product code is passed as a parameter, while the branch code is concatenated in
            ' as a number. Only this branch returns LOTE, trimmed on both sides.
            sql = " SELECT CODPRODUCTO, CANTIDAD AS CANTIDADAREPARTIR, CONVERT(VARCHAR,FECHAVCTO,103) AS FECHAVCTO, RTRIM(LTRIM(LOTE)) AS LOTE " & vbCrLf & _
                  " FROM PRODUCTOSUCURSALVENCIMIENTO " & vbCrLf & _
                  " WHERE CODPRODUCTO = @CODPRODUCTO AND CANTIDAD > 0 AND CODSUCURSAL = " & codsucursal & " " & vbCrLf & _
                  " ORDER BY CAST(FECHAVCTO AS DATE)  "
        Else
            ' The total-stock branch returns three columns, with FECHAVCTO as an empty string and
            ' no LOTE column.
            sql = "SELECT CODPRODUCTO, CANTIDAD AS CANTIDADAREPARTIR, " & "''" & " as FECHAVCTO" & vbCrLf & _
                " FROM PRODUCTOSUCURSAL " & vbCrLf & _
                " WHERE  " & _
                " CODPRODUCTO = @CODPRODUCTO AND CANTIDAD > 0 AND CODSUCURSAL =  " & codsucursal & " " & vbCrLf & _
                " ORDER BY CODPRODUCTO "
        End If

        Try
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@CODPRODUCTO", codproducto))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtStockSuc)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtStockSuc
    End Function

    ''' <summary>
    ''' Matches DsDetalleStkSucursalVenc line for line except for the DESC sort on expiry. Both fill
    ''' the same dtStockSuc.
    ''' </summary>
    Public Function DsDetalleStkSucursalVencDesc(ByVal codsucursal As Long, ByVal codproducto As String, ByVal manejavenc As String) As DataTable
        ser.Abrir(sqlc)
        dtStockSuc.Rows.Clear()

        If CDbl(manejavenc) = 1 Then
            sql = ""
            ' Latest expiry first: lots expiring in March and July come back July, then March.
            sql = " SELECT CODPRODUCTO, CANTIDAD AS CANTIDADAREPARTIR, CONVERT(VARCHAR,FECHAVCTO,103) AS FECHAVCTO, RTRIM(LTRIM(LOTE)) AS LOTE " & vbCrLf & _
                  " FROM PRODUCTOSUCURSALVENCIMIENTO " & vbCrLf & _
                  " WHERE CODPRODUCTO = @CODPRODUCTO AND CANTIDAD > 0 AND CODSUCURSAL = " & codsucursal & " " & vbCrLf & _
                  " ORDER BY CAST(FECHAVCTO AS DATE) DESC "
        Else
            sql = "SELECT CODPRODUCTO, CANTIDAD AS CANTIDADAREPARTIR, " & "''" & " as FECHAVCTO" & vbCrLf & _
                " FROM PRODUCTOSUCURSAL " & vbCrLf & _
                " WHERE  " & _
                " CODPRODUCTO = @CODPRODUCTO AND CANTIDAD > 0 AND CODSUCURSAL =  " & codsucursal & " " & vbCrLf & _
                " ORDER BY CODPRODUCTO "
        End If

        Try
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@CODPRODUCTO", codproducto))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtStockSuc)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtStockSuc
    End Function

    ''' <summary>
    ''' Same shape as the branch queries, but the branch code is fixed at 13 in both queries instead
    ''' of being taken as an argument. ManejaVenc is a Long here, so no text conversion is needed.
    ''' </summary>
    Public Function DsDetalleStkDep(ByVal codproducto As String, ByVal ManejaVenc As Long) As DataTable
        ser.Abrir(sqlc)
        dtStockSuc.Rows.Clear()

        sql = ""
        If ManejaVenc = 1 Then
            ' This query returns no LOTE column, and it sorts by product first, then by expiry
            ' date.
            sql = " SELECT CODPRODUCTO, CANTIDAD as CANTIDADAREPARTIR, CONVERT(VARCHAR,FECHAVCTO,103) AS FECHAVCTO   " & vbCrLf & _
                  " FROM PRODUCTOSUCURSALVENCIMIENTO " & vbCrLf & _
                  " WHERE  CODPRODUCTO = @CODPRODUCTO AND CANTIDAD > 0 AND CODSUCURSAL = 13 " & vbCrLf & _
                  " ORDER BY CODPRODUCTO, CAST(FECHAVCTO AS DATE) "
        Else
            sql = "SELECT CODPRODUCTO, CANTIDAD AS CANTIDADAREPARTIR, " & "''" & " as FECHAVCTO" & vbCrLf & _
                    " FROM PRODUCTOSUCURSAL " & vbCrLf & _
                    " WHERE  CODPRODUCTO = @CODPRODUCTO AND CANTIDAD > 0 AND CODSUCURSAL = 13 " & vbCrLf & _
                    " ORDER BY CODPRODUCTO "
        End If

        Try
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            cmd.Parameters.Add(New SqlParameter("@CODPRODUCTO", codproducto))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtStockSuc)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        Return dtStockSuc
    End Function

    ''' <summary>
    ''' Builds one row per branch and product for a replenishment order, limited to non-transferable
    ''' rows outside branch 13. Errors are caught without any message, so a failed query returns the
    ''' cleared, empty dtCodigo.
    ''' </summary>
    Public Function DsCargarDetalleSucursaloriginal01102019(ByVal codigo_empresa As Long, ByVal codreposicion As Long, ByVal tipo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        ' For tipo 0, CANTPEDIDO keeps the ordered quantity and TOTALCOSTO is based on it. Any
        ' other tipo reports SALDO under the CANTPEDIDO alias instead.
        If tipo = 0 Then
            sql = ""
            ' The join with ORDENREPOSICIONDETALLE repeats each branch row once per purchase-order
            ' line. MAX returns the value once, where SUM would multiply it. TIPO is 0 when
            ' ordered equals balance (10 and 10) and 1 otherwise (10 and 4). TOTALCOSTO for last
            ' cost 2.5 and 10 ordered is 25.
            sql = " SELECT RDS.CODREPOSICION AS CODREPOSICION,MAX(O.PLAZOENTREGA)PLAZOENTREGA," & vbCrLf & _
                  "RDS.CODSUCURSAL AS CODSUCURSAL,  MAX(RTRIM(S.DESSUCURSAL)) AS DESSUCURSAL, " & vbCrLf & _
                  "RDS.CODPRODUCTO AS CODPRODUCTO, MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, " & vbCrLf & _
                  "MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO,MAX(P.MANEJAVENC)MANEJAVENC," & vbCrLf & _
                  "MAX(RDS.CANTSTOCK) AS CANTSTOCK,  MAX(RDS.STOCKDIAS) AS STOCKDIAS,  MAX(RDS.CANTPEDIDO) AS CANTPEDIDO,  MAX(RDS.SALDO) AS SALDO," & vbCrLf & _
                  "CASE WHEN  MAX(RDS.CANTPEDIDO)=MAX(RDS.SALDO) THEN 0 ELSE 1 END AS TIPO," & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0)) AS COSTOULTIMO,   MAX(ISNULL(RDS.COSTOPROMEDIO,0)) AS COSTOPROMEDIO, " & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0) * ISNULL(RDS.CANTPEDIDO,0)) AS TOTALCOSTO " & vbCrLf & _
                  "FROM ORDENREPOSICION R " & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETALLE RD ON RD.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN ORDENCOMPRA O ON O.CODORDENCOMPRA=RD.CODORDENCOMPRA" & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETSUCURSAL RDS ON RDS.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN SUCURSAL S ON RDS.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
                  "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = RDS.CODPRODUCTO" & vbCrLf & _
                  "WHERE(R.CODEMPRESA = " & codigo_empresa & " And R.CODREPOSICION = " & codreposicion & ")" & vbCrLf & _
                  "AND RDS.TRANSFERIBLE=0 AND RDS.CODSUCURSAL<>13 AND RDS.STOCKDIAS <= O.PLAZOENTREGA" & vbCrLf & _
                  "GROUP BY RDS.CODREPOSICION,RDS.CODSUCURSAL, RDS.CODPRODUCTO" & vbCrLf & _
                  "ORDER BY RDS.CODPRODUCTO,STOCKDIAS,CANTSTOCK,RDS.CODSUCURSAL"
        Else
            sql = ""
            ' Only rows whose stock days do not exceed the purchase order's delivery term are
            ' kept. TOTALCOSTO here is last cost times SALDO, e.g. 2.5 × 4 = 10.
            sql = " SELECT RDS.CODREPOSICION AS CODREPOSICION,MAX(O.PLAZOENTREGA)PLAZOENTREGA," & vbCrLf & _
                  "RDS.CODSUCURSAL AS CODSUCURSAL,  MAX(RTRIM(S.DESSUCURSAL)) AS DESSUCURSAL, " & vbCrLf & _
                  "RDS.CODPRODUCTO AS CODPRODUCTO, MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, " & vbCrLf & _
                  "MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO,MAX(P.MANEJAVENC)MANEJAVENC," & vbCrLf & _
                  "MAX(RDS.CANTSTOCK) AS CANTSTOCK,  MAX(RDS.STOCKDIAS) AS STOCKDIAS,  MAX(RDS.SALDO) AS CANTPEDIDO,  MAX(RDS.SALDO) AS SALDO," & vbCrLf & _
                  "CASE WHEN  MAX(RDS.CANTPEDIDO)=MAX(RDS.SALDO) THEN 0 ELSE 1 END AS TIPO," & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0)) AS COSTOULTIMO,   MAX(ISNULL(RDS.COSTOPROMEDIO,0)) AS COSTOPROMEDIO, " & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0) * ISNULL(RDS.SALDO,0)) AS TOTALCOSTO " & vbCrLf & _
                  "FROM ORDENREPOSICION R " & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETALLE RD ON RD.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN ORDENCOMPRA O ON O.CODORDENCOMPRA=RD.CODORDENCOMPRA" & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETSUCURSAL RDS ON RDS.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN SUCURSAL S ON RDS.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
                  "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = RDS.CODPRODUCTO" & vbCrLf & _
                  "WHERE(R.CODEMPRESA = " & codigo_empresa & " And R.CODREPOSICION = " & codreposicion & ")" & vbCrLf & _
                  "AND RDS.TRANSFERIBLE=0 AND RDS.CODSUCURSAL<>13 AND RDS.STOCKDIAS <= O.PLAZOENTREGA" & vbCrLf & _
                  "GROUP BY RDS.CODREPOSICION,RDS.CODSUCURSAL, RDS.CODPRODUCTO" & vbCrLf & _
                  "ORDER BY RDS.CODPRODUCTO,STOCKDIAS,CANTSTOCK,RDS.CODSUCURSAL"
        End If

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
    ''' The version in use groups by product only, so each row merges all qualifying branches of the
    ''' replenishment into one product line.
    ''' </summary>
    Public Function DsCargarDetalleSucursal(ByVal codigo_empresa As Long, ByVal codreposicion As Long, ByVal tipo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        If tipo = 0 Then
            sql = ""
            ' The "--" prefix plus the line break comments out the branch columns inside the SQL
            ' text, so no CODSUCURSAL or DESSUCURSAL column is returned. Each MAX is taken across
            ' branches independently. Branch A with 5 units and 3 days and branch B with 8 units
            ' and 2 days give CANTSTOCK 8 and STOCKDIAS 3, values that come from different
            ' branches.
            sql = " SELECT RDS.CODREPOSICION AS CODREPOSICION,MAX(O.PLAZOENTREGA)PLAZOENTREGA," & vbCrLf & _
                  "--RDS.CODSUCURSAL AS CODSUCURSAL,  MAX(RTRIM(S.DESSUCURSAL)) AS DESSUCURSAL, " & vbCrLf & _
                  "RDS.CODPRODUCTO AS CODPRODUCTO, MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, " & vbCrLf & _
                  "MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO,MAX(P.MANEJAVENC)MANEJAVENC," & vbCrLf & _
                  "MAX(RDS.CANTSTOCK) AS CANTSTOCK,  MAX(RDS.STOCKDIAS) AS STOCKDIAS,  MAX(RDS.CANTPEDIDO) AS CANTPEDIDO,  MAX(RDS.SALDO) AS SALDO," & vbCrLf & _
                  "CASE WHEN  MAX(RDS.CANTPEDIDO)=MAX(RDS.SALDO) THEN 0 ELSE 1 END AS TIPO," & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0)) AS COSTOULTIMO,  MAX(ISNULL(RDS.COSTOPROMEDIO,0)) AS COSTOPROMEDIO, " & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0) * ISNULL(RDS.CANTPEDIDO,0)) AS TOTALCOSTO " & vbCrLf & _
                  "FROM ORDENREPOSICION R " & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETALLE RD ON RD.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN ORDENCOMPRA O ON O.CODORDENCOMPRA=RD.CODORDENCOMPRA" & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETSUCURSAL RDS ON RDS.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN SUCURSAL S ON RDS.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
                  "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = RDS.CODPRODUCTO" & vbCrLf & _
                  "WHERE(R.CODEMPRESA = " & codigo_empresa & " And R.CODREPOSICION = " & codreposicion & ")" & vbCrLf & _
                  "AND RDS.TRANSFERIBLE=0 AND RDS.CODSUCURSAL<>13 AND RDS.STOCKDIAS <= O.PLAZOENTREGA" & vbCrLf & _
                  "GROUP BY RDS.CODREPOSICION, RDS.CODPRODUCTO" & vbCrLf & _
                  "ORDER BY MANEJAVENC,DESPRODUCTO,STOCKDIAS,CANTSTOCK" & "--,RDS.CODSUCURSAL"
        Else
            ' The text appended after CANTSTOCK starts with "--" and ends the statement, so the
            ' sort stops at CANTSTOCK. Rows sort by expiry flag first, so 0 comes before 1, then
            ' by description.
            sql = ""
            ' For tipo other than 0, the stock-days filter sits behind "--" at the end of its line
            ' and is skipped. Rows are kept only when SALDO > 0. CANTPEDIDO is taken from SALDO,
            ' while TIPO still compares the raw ordered quantity with SALDO.
            sql = " SELECT RDS.CODREPOSICION AS CODREPOSICION,MAX(O.PLAZOENTREGA)PLAZOENTREGA," & vbCrLf & _
                  "--RDS.CODSUCURSAL AS CODSUCURSAL,  MAX(RTRIM(S.DESSUCURSAL)) AS DESSUCURSAL, " & vbCrLf & _
                  "RDS.CODPRODUCTO AS CODPRODUCTO, MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, " & vbCrLf & _
                  "MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO,MAX(P.MANEJAVENC)MANEJAVENC," & vbCrLf & _
                  "MAX(RDS.CANTSTOCK) AS CANTSTOCK,  MAX(RDS.STOCKDIAS) AS STOCKDIAS,  MAX(RDS.SALDO) AS CANTPEDIDO,  MAX(RDS.SALDO) AS SALDO," & vbCrLf & _
                  "CASE WHEN  MAX(RDS.CANTPEDIDO)=MAX(RDS.SALDO) THEN 0 ELSE 1 END AS TIPO," & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0)) AS COSTOULTIMO,   MAX(ISNULL(RDS.COSTOPROMEDIO,0)) AS COSTOPROMEDIO, " & vbCrLf & _
                  "MAX(ISNULL(RDS.COSTOULTIMO,0) * ISNULL(RDS.SALDO,0)) AS TOTALCOSTO " & vbCrLf & _
                  "FROM ORDENREPOSICION R " & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETALLE RD ON RD.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN ORDENCOMPRA O ON O.CODORDENCOMPRA=RD.CODORDENCOMPRA" & vbCrLf & _
                  "INNER JOIN ORDENREPOSICIONDETSUCURSAL RDS ON RDS.CODREPOSICION = R.CODREPOSICION " & vbCrLf & _
                  "INNER JOIN SUCURSAL S ON RDS.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
                  "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = RDS.CODPRODUCTO" & vbCrLf & _
                  "WHERE(R.CODEMPRESA = " & codigo_empresa & " And R.CODREPOSICION = " & codreposicion & ")" & vbCrLf & _
                  "AND RDS.TRANSFERIBLE=0 AND RDS.CODSUCURSAL<>13 AND RDS.SALDO>0" & "--AND RDS.STOCKDIAS <= O.PLAZOENTREGA" & vbCrLf & _
                  "GROUP BY RDS.CODREPOSICION,RDS.CODPRODUCTO" & vbCrLf & _
                  "ORDER BY MANEJAVENC,DESPRODUCTO,STOCKDIAS,CANTSTOCK" & "--,RDS.CODSUCURSAL"
        End If

        ' As in the older version, there is no message on failure: the Catch is empty and the
        ' returned table stays empty.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ' Closing in Finally puts the shared connection back in the same state on both the
            ' success path and the error path.
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function
End Class
