' Builds and runs SQL Server queries that turn sales minus returns over a date range into
' restocking and surplus figures, per branch or per product, plus a query for one product's sales
' on one day. Every public method follows the same order: open sqlc, clear the rows of the shared
' dtVentas table, build the text in the shared sql field, reset cmd's parameters, add the new
' ones, fill dtVentas and close the connection in Finally. Because cmd, sql, sqlc and dtVentas are
' class fields, the methods must not run at the same time on one instance. Each call also empties
' a table that an earlier call returned.
Option Strict Off
Imports System.Data.SqlClient

Partial Public Class Reposicion

    ''' <summary>
    ''' Returns one row per branch and product that had positive net sales, with a suggested order
    ''' quantity, plus extra rows offering stock from other branches. Dates arrive as text and are
    ''' compared by SQL Server. The day counts are sent as numbers when they parse as numbers.
    ''' condVentas is pasted into the query text as-is.
    ''' </summary>
    Public Function ReposicionDetSucursal(ByVal desdeFechaVenta As String, ByVal hastaFechaVenta As String, ByVal diasStockMantener As String, ByVal diasStockTope As String, ByVal condVentas As String) As DataTable
        ' The connection is opened before the query is built, and the Finally block closes it
        ' whether the fill succeeds or not.
        ser.Abrir(sqlc)
        ' Only rows are cleared; the columns from an earlier query stay. Fill matches result
        ' columns by name and adds any that are missing.
        dtVentas.Rows.Clear()
        sql = ""
        sql = " WITH " & vbCrLf
        ' TEM1 holds one row per sale, branch and product in its first half, and one row per
        ' return, branch and product in its second half, so that netting can happen later.
        sql = sql & " TEM1 AS (" & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " V.CODVENTA, " & vbCrLf
        sql = sql & " V.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf
        ' DIASVENTA is the length of the range in days. For example, a 30-day span gives 30. A
        ' range that starts and ends on the same day gives 0, which is turned into 1 so that the
        ' later divisions by DIASVENTA never divide by zero.
        sql = sql & " CASE WHEN (DATEDIFF(DAY,@desdeFechaVenta, @hastaFechaVenta)) = 0 THEN 1 " & vbCrLf
        sql = sql & "      ELSE (DATEDIFF(DAY,@desdeFechaVenta, @hastaFechaVenta)) END AS DIASVENTA, " & vbCrLf
        sql = sql & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf
        sql = sql & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf
        ' CANTIDADVENTA is a constant 0 here, so only CANTIDADVENTANETA carries quantities. Both
        ' cost columns come from the product record rather than the sale line, with nulls turned
        ' into 0.
        sql = sql & " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbCrLf
        sql = sql & " MAX(P.MANEJAVENC) AS MANEJAVENC " & vbCrLf
        ' These comma joins act as inner joins. A sale line with no matching client, seller, VAT
        ' rate, family, line, category, laboratory or supplier is left out of the totals.
        sql = sql & " FROM VENTAS V WITH (NOLOCK), VENTASDETALLE VD WITH (NOLOCK), PRODUCTOS P, SUCURSAL S, " & vbCrLf
        sql = sql & " FAMILIA F, LINEA LI, RUBRO RU, CLIENTES CL, VENDEDOR VE, IVA I, LABORATORIO LA, PROVEEDOR PV " & vbCrLf
        sql = sql & " WHERE V.CODSUCURSAL = S.CODSUCURSAL And V.CODVENTA = VD.CODVENTA " & vbCrLf
        sql = sql & " AND CL.CODCLIENTE = V.CODCLIENTE AND VE.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf
        sql = sql & " AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CODFAMILIA = F.CODFAMILIA " & vbCrLf
        sql = sql & " AND P.CODLINEA = LI.CODLINEA AND P.CODRUBRO = RU.CODRUBRO " & vbCrLf
        sql = sql & " AND I.PORCENTAJEIVA = VD.IVA AND I.CODEMPRESA = V.CODEMPRESA " & vbCrLf
        sql = sql & " AND V.CODEMPRESA = 1 --AND V.TIPOPRECIO BETWEEN 1 AND 3 " & vbCrLf
        sql = sql & " AND (V.ESTADO = 0 OR V.ESTADO = 9) " & vbCrLf
        sql = sql & " AND LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf
        sql = sql & " AND PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf
        sql = sql & " AND FECHAVENTA >= @desdeFechaVenta " & vbCrLf
        sql = sql & " AND FECHAVENTA <= @hastaFechaVenta " & vbCrLf
        sql = sql & " AND P.STOCKPAQUETE=1  AND P.CODRUBRO<>11 "
        ' condVentas is appended to both halves of TEM1. It must be empty or start with AND, and
        ' it may only use aliases that exist in both halves (P, S, F, LI, RU, LA, PV), or the
        ' statement fails.
        sql = sql & condVentas
        sql = sql & " " & vbCrLf
        sql = sql & " --AND S.NUMSUCURSAL='001' " & vbCrLf
        sql = sql & " GROUP BY V.CODVENTA,V.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf
        sql = sql & vbCrLf
        sql = sql & " UNION ALL " & vbCrLf
        sql = sql & vbCrLf
        ' The returns half repeats the sales columns so that UNION ALL can line them up by
        ' position.
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " D.CODDEVOLUCION CODVENTA, " & vbCrLf
        sql = sql & " D.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf
        sql = sql & " CASE WHEN (DATEDIFF(DAY,@desdeFechaVenta, @hastaFechaVenta)) = 0 THEN 1 " & vbCrLf
        sql = sql & vbTab & "     ELSE (DATEDIFF(DAY,@desdeFechaVenta, @hastaFechaVenta)) END AS DIASVENTA, " & vbCrLf
        sql = sql & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf
        sql = sql & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf
        ' Returned quantities are negated, so summing with the sales half gives sold minus
        ' returned.
        sql = sql & " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbCrLf
        sql = sql & " MAX(P.MANEJAVENC) AS MANEJAVENC " & vbCrLf
        sql = sql & " FROM DEVOLUCION D WITH (NOLOCK) " & vbCrLf
        sql = sql & " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf
        sql = sql & " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbCrLf
        sql = sql & " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        ' Family, line and category use outer joins here, unlike the sales half, so a return still
        ' counts when those lookups have no match.
        sql = sql & " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbCrLf
        sql = sql & " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbCrLf
        sql = sql & " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbCrLf
        sql = sql & " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf
        sql = sql & " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf
        sql = sql & " WHERE FECHADEVOLUCION >= @desdeFechaVenta " & vbCrLf
        sql = sql & " AND FECHADEVOLUCION <= @hastaFechaVenta " & vbCrLf
        sql = sql & " AND P.STOCKPAQUETE=1  AND P.CODRUBRO<>11 "
        sql = sql & condVentas
        sql = sql & " " & vbCrLf
        sql = sql & " GROUP BY D.CODDEVOLUCION, D.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf
        sql = sql & " ) " & vbCrLf
        ' TEM nets sales and returns per branch and product.
        sql = sql & " , TEM AS ( " & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbCrLf
        sql = sql & " MAX(DIASVENTA)DIASVENTA, " & vbCrLf
        sql = sql & " T.CODPRODUCTO AS CODPRODUCTO, MAX(T.MANEJAVENC) AS MANEJAVENC," & vbCrLf
        sql = sql & " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf
        ' STOCK is the product's on-hand quantity in this same branch only, and it is 0 when there
        ' is no row.
        sql = sql & " ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=T.CODPRODUCTO AND PS1.CODSUCURSAL=T.CODSUCURSAL),0) AS STOCK, " & vbCrLf
        sql = sql & " SUM(T.CANTIDADVENTA) AS CANTIDADVENTA, SUM(T.CANTIDADVENTANETA) AS CANTIDADVENTANETA, " & vbCrLf
        sql = sql & " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO" & vbCrLf
        sql = sql & " FROM TEM1 AS T " & vbCrLf
        sql = sql & " GROUP BY CODSUCURSAL, T.CODPRODUCTO, NROSUCURSAL " & vbCrLf
        ' Only branch and product pairs whose sales exceed their returns survive. For example, 10
        ' sold and 10 returned drops the pair, so PROMEDIODIARIO below is never negative.
        sql = sql & " HAVING SUM(T.CANTIDADVENTANETA) > 0 " & vbCrLf
        sql = sql & " -- ORDER BY DESPRODUCTO, SUCURSAL " & vbCrLf
        sql = sql & " ) " & vbCrLf
        ' TEMDOS swaps names: COD holds the internal product code and CODPRODUCTO holds the
        ' barcode. TEMfi swaps them back.
        sql = sql & " ,TEMDOS AS ( " & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf
        sql = sql & " T.CODPRODUCTO AS COD, (T.MANEJAVENC) AS MANEJAVENC," & vbCrLf
        sql = sql & " (T.CODIGOBARRA)  AS CODPRODUCTO, (T.DESPRODUCTO) AS PRODUCTO, " & vbCrLf
        sql = sql & " (T.COSTOULTIMO) AS COSTOULTIMO, (T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf
        sql = sql & " (T.CANTIDADVENTANETA) AS CANTIDADNETA, " & vbCrLf
        sql = sql & " (DIASVENTA)DIASVENTA, " & vbCrLf
        sql = sql & " (T.STOCK)STOCK, " & vbCrLf
        ' Worked example: net 60 over 30 days gives a daily average of 2. With a stock of 10,
        ' STOCKDIAS is 10 / 2 = 5 days of cover. A zero average yields STOCKDIAS 0 instead of a
        ' division error.
        sql = sql & " ((T.CANTIDADVENTANETA)/(DIASVENTA))PROMEDIODIARIO, " & vbCrLf
        sql = sql & " CASE WHEN ((T.CANTIDADVENTANETA)/(DIASVENTA)) <> 0 THEN " & vbCrLf
        sql = sql & " ((T.STOCK) / ((T.CANTIDADVENTANETA)/(DIASVENTA))) " & vbCrLf
        sql = sql & " ELSE 0 END AS STOCKDIAS " & vbCrLf
        sql = sql & " FROM TEM AS T " & vbCrLf
        sql = sql & " ) " & vbCrLf
        sql = sql & " ,TEMfi AS ( " & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf
        sql = sql & " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, (MANEJAVENC) AS MANEJAVENC," & vbCrLf
        sql = sql & " (CODPRODUCTO)  AS CODIGOBARRA, " & vbCrLf
        sql = sql & " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf
        sql = sql & " (CANTIDADNETA) AS CANTIDADNETA, " & vbCrLf
        sql = sql & " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbCrLf
        ' With STOCKDIAS 0, the suggestion covers the full target: 15 days × 2 = 30. With
        ' STOCKDIAS 5 it is (15 − 5) × 2 = 20, floored. With STOCKDIAS 20 it is (15 − 20) × 2 =
        ' −10, where CEILING rounds toward zero, so a negative value marks a surplus.
        sql = sql & " CASE WHEN STOCKDIAS = 0 THEN CEILING(@diasStockMantener * PROMEDIODIARIO) " & vbCrLf
        sql = sql & "  WHEN ((@diasStockMantener - STOCKDIAS) * PROMEDIODIARIO)  > 0 THEN FLOOR((@diasStockMantener - STOCKDIAS) * PROMEDIODIARIO)  " & vbCrLf
        sql = sql & " ELSE CEILING((@diasStockMantener - STOCKDIAS) * PROMEDIODIARIO) " & vbCrLf
        sql = sql & " END AS CANTIDADCOMPRA " & vbCrLf
        sql = sql & " FROM TEMDOS) " & vbCrLf
        ' LINEA numbers the demand rows alphabetically by product. The surplus rows added below
        ' carry LINEA 0.
        sql = sql & " SELECT ROW_NUMBER() OVER(ORDER BY PRODUCTO ASC) AS LINEA,CODPRODUCTO,(MANEJAVENC) AS MANEJAVENC,(CODIGOBARRA) As CODIGOBARRA,PRODUCTO,CODSUCURSAL, STOCK AS CANTSTOCK,STOCKDIAS, " & vbCrLf
        sql = sql & vbTab & "CANTIDADNETA AS CANTIDADVENTA,PROMEDIODIARIO AS PROMEDIOVTA," & vbCrLf
        sql = sql & " --CASE WHEN (ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 1 WHEN (ROUND(CANTIDADCOMPRA,1)) = -0.5 THEN 0  ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbCrLf
        ' CANTIDADPEDIDO rounds CANTIDADCOMPRA to a whole number. Any value that rounds to ±0.5 at
        ' one decimal, such as 0.46 or −0.54, becomes 0 instead.
        sql = sql & " CASE WHEN ABS(ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 0  ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbCrLf
        sql = sql & " (COSTOULTIMO) AS COSTOULTIMO,(COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf
        ' A branch is flagged as able to give stock when its cover reaches @diasStockTope days and
        ' it holds more than one unit.
        sql = sql & " CASE WHEN (STOCKDIAS >= @diasStockTope) AND STOCK>1 THEN 1 ELSE  0 END AS TRANSFERIBLE" & vbCrLf
        sql = sql & " FROM TEMfi" & vbCrLf
        sql = sql & " UNION ALL" & vbCrLf
        ' The first surplus block offers, for every product in TEMfi, the whole positive stock
        ' held at branch 13 as a negative order quantity, marked transferable.
        sql = sql & "SELECT 0 LINEA,PS.CODPRODUCTO,MAX(T.MANEJAVENC) AS MANEJAVENC,MAX(CODIGOBARRA) As CODIGOBARRA,MAX(PRODUCTO) AS PRODUCTO,PS.CODSUCURSAL, MAX(CANTIDAD) AS CANTSTOCK,0 AS STOCKDIAS, " & vbCrLf
        sql = sql & "0 AS CANTIDADVENTA,0 AS PROMEDIOVTA, MAX(CANTIDAD)*-1 CANTIDADPEDIDO," & vbCrLf
        sql = sql & "MAX(COSTOULTIMO) AS COSTOULTIMO,MAX(COSTOPROMEDIO) AS COSTOPROMEDIO,1 AS TRANSFERIBLE" & vbCrLf
        ' Joining PRODUCTOSUCURSAL with TEMfi repeats each stock row once per branch that sold the
        ' product. Grouping with MAX folds those copies back into one row.
        sql = sql & "FROM TEMFI T, PRODUCTOSUCURSAL PS" & vbCrLf
        sql = sql & "WHERE(PS.CODPRODUCTO = T.CODPRODUCTO)" & vbCrLf
        sql = sql & "AND PS.CODSUCURSAL=13" & vbCrLf
        sql = sql & "AND PS.CANTIDAD>0" & vbCrLf
        sql = sql & "GROUP BY PS.CODPRODUCTO,PS.CODSUCURSAL" & vbCrLf
        sql = sql & " UNION ALL" & vbCrLf
        ' The second surplus block covers branches that hold more than one unit of a sold product
        ' but had no positive net sales of it. It excludes branches 2, 13, 19 and 20.
        sql = sql & "SELECT 0 LINEA,PS.CODPRODUCTO,MAX(T.MANEJAVENC) AS MANEJAVENC,MAX(CODIGOBARRA) As CODIGOBARRA,MAX(PRODUCTO) AS PRODUCTO,PS.CODSUCURSAL, MAX(CANTIDAD) AS CANTSTOCK,0 AS STOCKDIAS, " & vbCrLf
        ' This expression always equals −1: with a stock of 5 it is (5 − 4) × −1. Each such branch
        ' offers exactly one unit.
        sql = sql & "0 AS CANTIDADVENTA,0 AS PROMEDIOVTA, (MAX(CANTIDAD)-(MAX(CANTIDAD)-1))*-1  CANTIDADPEDIDO," & vbCrLf
        sql = sql & "MAX(COSTOULTIMO) AS COSTOULTIMO,MAX(COSTOPROMEDIO) AS COSTOPROMEDIO,1 AS TRANSFERIBLE" & vbCrLf
        sql = sql & "FROM TEMFI T, PRODUCTOSUCURSAL PS" & vbCrLf
        sql = sql & "WHERE(PS.CODPRODUCTO = T.CODPRODUCTO)" & vbCrLf
        sql = sql & "AND PS.CODSUCURSAL NOT IN (2,13,19,20)" & vbCrLf
        sql = sql & "AND PS.CODSUCURSAL IN(SELECT DISTINCT CODSUCURSAL FROM PRODUCTOSUCURSAL PS1 WHERE  PS1.CODPRODUCTO=T.CODPRODUCTO) " & vbCrLf
        ' Branches already present in TEMfi for the product are skipped, so a branch never shows
        ' up both as a buyer and as a one-unit donor for the same product.
        sql = sql & "AND PS.CODSUCURSAL NOT IN (SELECT DISTINCT CODSUCURSAL FROM TEMFI T1 WHERE T1.CODPRODUCTO=T.CODPRODUCTO)" & vbCrLf
        sql = sql & "AND PS.CANTIDAD>1" & vbCrLf
        sql = sql & "GROUP BY PS.CODPRODUCTO,PS.CODSUCURSAL" & vbCrLf
        ' The ORDER BY applies to the whole union. Within each product, the LINEA 0 surplus rows
        ' come before the numbered demand rows, ordered by stock and then quantity.
        sql = sql & "ORDER BY PRODUCTO,LINEA,CANTSTOCK,CANTIDADPEDIDO, CODSUCURSAL  -- ORDER BY PRODUCTO,LINEA, CODSUCURSAL "

        Try
            cmd.Connection = sqlc
            ' Parameters are cleared before new ones are added, because cmd is shared with the
            ' other queries in this class.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The dates go in as text parameters, and SQL Server converts them when comparing and
            ' in DATEDIFF, so they must be in a format the server can read.
            cmd.Parameters.AddWithValue("@desdeFechaVenta", If(desdeFechaVenta, ""))
            cmd.Parameters.AddWithValue("@hastaFechaVenta", If(hastaFechaVenta, ""))
            ' This has to come after Parameters.Clear, because the helper adds directly to
            ' cmd.Parameters.
            AgregarParametroNumerico("@diasStockMantener", diasStockMantener)
            AgregarParametroNumerico("@diasStockTope", diasStockTope)
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Fill adds the result rows to the shared dtVentas table.
            da.Fill(dtVentas)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        ' An error in the Try block is caught with no action, so the table is still returned. An
        ' empty table can therefore mean either no matches or a failed query.
        Return dtVentas
    End Function

    Public Function ReposicionNegativo(ByVal FechaVentaDesde As String, ByVal FechaVentaHasta As String, ByVal diasStockMantener As String, ByVal condVentas As String) As DataTable
        ser.Abrir(sqlc)
        dtVentas.Rows.Clear()
        sql = ""
        sql = " WITH " & vbCrLf
        sql = sql & " TEM1 AS (" & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " V.CODVENTA, " & vbCrLf
        sql = sql & " S.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf
        sql = sql & " CASE WHEN (DATEDIFF(DAY,@FechaVentaDesde, @FechaVentaHasta)) = 0 THEN 1 " & vbCrLf
        sql = sql & "      ELSE (DATEDIFF(DAY,@FechaVentaDesde, @FechaVentaHasta)) END AS DIASVENTA, " & vbCrLf
        ' STOCK here is company-wide: it adds up the product's quantity across all branches except
        ' 2, 19 and 20, counting only rows with more than one unit. Every branch row for a product
        ' therefore carries the same value.
        sql = sql & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=P.CODPRODUCTO AND PS1.CANTIDAD>1 AND PS1.codsucursal NOT IN (2,19,20)),0) STOCK, " & vbCrLf
        sql = sql & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf
        sql = sql & " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf
        sql = sql & " FROM VENTAS V WITH (NOLOCK), VENTASDETALLE VD WITH (NOLOCK), PRODUCTOS P, SUCURSAL S, " & vbCrLf
        sql = sql & " FAMILIA F, LINEA LI, RUBRO RU, CLIENTES CL, VENDEDOR VE, IVA I, LABORATORIO LA, PROVEEDOR PV " & vbCrLf
        sql = sql & " WHERE V.CODSUCURSAL = S.CODSUCURSAL And V.CODVENTA = VD.CODVENTA " & vbCrLf
        sql = sql & " AND CL.CODCLIENTE = V.CODCLIENTE AND VE.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf
        sql = sql & " AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CODFAMILIA = F.CODFAMILIA " & vbCrLf
        sql = sql & " AND P.CODLINEA = LI.CODLINEA AND P.CODRUBRO = RU.CODRUBRO " & vbCrLf
        sql = sql & " AND I.PORCENTAJEIVA = VD.IVA AND I.CODEMPRESA = V.CODEMPRESA " & vbCrLf
        sql = sql & " AND V.CODEMPRESA = 1 --AND V.TIPOPRECIO BETWEEN 1 AND 3 " & vbCrLf
        sql = sql & " AND (V.ESTADO = 0 OR V.ESTADO = 9) " & vbCrLf
        sql = sql & " AND LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf
        sql = sql & " AND PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf
        sql = sql & " AND FECHAVENTA >= @FechaVentaDesde " & vbCrLf
        sql = sql & " AND FECHAVENTA <= @FechaVentaHasta " & vbCrLf
        ' Besides the filters used by ReposicionDetSucursal, category 3 is also excluded in both
        ' halves.
        sql = sql & " AND P.STOCKPAQUETE=1  AND P.CODRUBRO<>11 AND P.CODRUBRO<>3 "
        ' The same rule applies as above: condVentas must start with AND and use only aliases
        ' common to both halves.
        sql = sql & condVentas
        sql = sql & " " & vbCrLf
        sql = sql & " --AND S.NUMSUCURSAL='001' " & vbCrLf
        sql = sql & " GROUP BY V.CODVENTA,S.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf
        sql = sql & vbCrLf
        sql = sql & " UNION ALL " & vbCrLf
        sql = sql & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " D.CODDEVOLUCION CODVENTA, " & vbCrLf
        sql = sql & " S.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf
        sql = sql & " CASE WHEN (DATEDIFF(DAY,@FechaVentaDesde, @FechaVentaHasta)) = 0 THEN 1 " & vbCrLf
        sql = sql & vbTab & "     ELSE (DATEDIFF(DAY,@FechaVentaDesde, @FechaVentaHasta)) END AS DIASVENTA, " & vbCrLf
        sql = sql & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=P.CODPRODUCTO AND PS1.CANTIDAD>1 AND PS1.codsucursal NOT IN (2,19,20)),0) STOCK, " & vbCrLf
        sql = sql & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf
        sql = sql & " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf
        sql = sql & " FROM DEVOLUCION D WITH (NOLOCK) " & vbCrLf
        sql = sql & " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf
        sql = sql & " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbCrLf
        sql = sql & " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf
        sql = sql & " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbCrLf
        sql = sql & " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbCrLf
        sql = sql & " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbCrLf
        sql = sql & " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf
        sql = sql & " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf
        sql = sql & " WHERE FECHADEVOLUCION >= @FechaVentaDesde " & vbCrLf
        sql = sql & " AND FECHADEVOLUCION <= @FechaVentaHasta " & vbCrLf
        sql = sql & " AND P.STOCKPAQUETE=1  AND P.CODRUBRO<>11 AND P.CODRUBRO<>3  "
        sql = sql & condVentas
        sql = sql & " " & vbCrLf
        sql = sql & " GROUP BY D.CODDEVOLUCION, S.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf
        sql = sql & " ) " & vbCrLf
        sql = sql & " , TEM AS ( " & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbCrLf
        sql = sql & " MAX(DIASVENTA)DIASVENTA, " & vbCrLf
        sql = sql & " T.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf
        sql = sql & " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, MAX(MANEJAVENC) AS MANEJAVENC, " & vbCrLf
        ' MAX works here because STOCK has the same value on every row of a product.
        sql = sql & " MAX(STOCK) AS STOCK, " & vbCrLf
        sql = sql & " SUM(T.CANTIDADVENTA) AS CANTIDADVENTA, SUM(T.CANTIDADVENTANETA) AS CANTIDADVENTANETA, " & vbCrLf
        sql = sql & " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO" & vbCrLf
        sql = sql & " FROM TEM1 AS T " & vbCrLf
        sql = sql & " GROUP BY CODSUCURSAL, T.CODPRODUCTO, NROSUCURSAL " & vbCrLf
        ' A branch only contributes when its net sales are positive, so the product totals in
        ' TEMFI2 add up positive branch figures only.
        sql = sql & " HAVING SUM(T.CANTIDADVENTANETA) > 0 ) " & vbCrLf
        sql = sql & " -- ORDER BY DESPRODUCTO, SUCURSAL " & vbCrLf
        sql = sql & " ,TEMDOS AS ( " & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf
        sql = sql & " T.CODPRODUCTO AS COD, " & vbCrLf
        sql = sql & " (T.CODIGOBARRA)  AS CODPRODUCTO, (T.DESPRODUCTO) AS PRODUCTO, (MANEJAVENC) AS MANEJAVENC," & vbCrLf
        sql = sql & " (T.COSTOULTIMO) AS COSTOULTIMO, (T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf
        sql = sql & " (T.CANTIDADVENTANETA) AS CANTIDADNETA, " & vbCrLf
        sql = sql & " (DIASVENTA)DIASVENTA, " & vbCrLf
        sql = sql & " (T.STOCK)STOCK, " & vbCrLf
        sql = sql & " ((T.CANTIDADVENTANETA)/(DIASVENTA))PROMEDIODIARIO, " & vbCrLf
        sql = sql & " CASE WHEN ((T.CANTIDADVENTANETA)/(DIASVENTA)) <> 0 THEN " & vbCrLf
        sql = sql & " ((T.STOCK) / ((T.CANTIDADVENTANETA)/(DIASVENTA))) " & vbCrLf
        sql = sql & " ELSE 0 END AS STOCKDIAS " & vbCrLf
        sql = sql & " FROM TEM AS T " & vbCrLf
        sql = sql & " ) " & vbCrLf
        sql = sql & " ,TEMfi AS ( " & vbCrLf
        sql = sql & " SELECT " & vbCrLf
        sql = sql & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf
        sql = sql & " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, (MANEJAVENC) AS MANEJAVENC," & vbCrLf
        sql = sql & " (CODPRODUCTO)  AS CODIGOBARRA, " & vbCrLf
        sql = sql & " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf
        sql = sql & " (CANTIDADNETA) AS CANTIDADNETA, " & vbCrLf
        sql = sql & " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbCrLf
        sql = sql & " CASE WHEN STOCKDIAS = 0 THEN (@diasStockMantener * PROMEDIODIARIO) " & vbCrLf
        sql = sql & " ELSE (@diasStockMantener - STOCKDIAS)*PROMEDIODIARIO " & vbCrLf
        sql = sql & " END AS CANTIDADCOMPRA " & vbCrLf
        sql = sql & " FROM TEMDOS) " & vbCrLf
        ' TEMFI2 folds all branches into one row per product and barcode, recomputing the average,
        ' the days of cover and the suggested quantity from the totals.
        sql = sql & " ,TEMFI2 as (" & vbCrLf
        sql = sql & " SELECT MAX(PRODUCTO) As PRODUCTO," & vbCrLf
        sql = sql & " (CODPRODUCTO) As CODPRODUCTO,(CODIGOBARRA) As CODIGOBARRA, MAX(ISNULL(MANEJAVENC,0)) AS MANEJAVENC, " & vbCrLf
        sql = sql & " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf
        sql = sql & " SUM(CANTIDADNETA) As CANTIDADNETA," & vbCrLf
        sql = sql & " MAX(DIASVENTA)DIASVENTA, MAX(STOCK)STOCK," & vbCrLf
        ' Example: net 90 over 30 days across branches gives PROMEDIOVTA 3. A stock of 150 gives
        ' 50 days of cover.
        sql = sql & " (SUM(CANTIDADNETA)/MAX(DIASVENTA))PROMEDIOVTA," & vbCrLf
        sql = sql & " CASE WHEN (SUM(CANTIDADNETA)/MAX(DIASVENTA)) <> 0 THEN" & vbCrLf
        sql = sql & "      (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA)))" & vbCrLf
        sql = sql & "      ELSE 0 END AS STOCKDias," & vbCrLf
        sql = sql & " CASE WHEN  (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA))) = 0" & vbCrLf
        sql = sql & "      THEN FLOOR(@diasStockMantener * (SUM(CANTIDADNETA)/MAX(DIASVENTA)))" & vbCrLf
        ' Here FLOOR is applied to the day difference before multiplying. Continuing the example
        ' with a target of 15 days: FLOOR(15 − 50) × 3 = −105. With a stock of 30 (10 days of
        ' cover) it is FLOOR(5) × 3 = 15.
        sql = sql & "      ELSE  FLOOR(@diasStockMantener - (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA)))) * (SUM(CANTIDADNETA)/MAX(DIASVENTA))" & vbCrLf
        sql = sql & "      END AS CANTIDADCOMPRA" & vbCrLf
        sql = sql & " FROM temfi t" & vbCrLf
        sql = sql & " GROUP BY CODPRODUCTO, CODIGOBARRA )" & vbCrLf
        ' ELIMINAR is a constant 0 column added to every row. Only negative rounded quantities are
        ' kept, so the −105 case survives and the 15 case is dropped.
        sql = sql & " SELECT 0 AS ELIMINAR, * FROM TEMFI2" & vbCrLf
        sql = sql & " WHERE ROUND(CANTIDADCOMPRA,0) < 0" & vbCrLf
        sql = sql & " ORDER BY PRODUCTO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FechaVentaDesde", If(FechaVentaDesde, ""))
            cmd.Parameters.AddWithValue("@FechaVentaHasta", If(FechaVentaHasta, ""))
            ' Only the target days are needed; this query has no cut-off parameter.
            AgregarParametroNumerico("@diasStockMantener", diasStockMantener)
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtVentas)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtVentas
    End Function

    ''' <summary>
    ''' Lists one product's sales lines for a single date and branch. It uses the same open, clear,
    ''' fill and close order and returns the shared dtVentas table.
    ''' </summary>
    Public Function VentasDia_Producto(ByVal Fecha As String, ByVal Sucursal As String, ByVal CodProducto As String) As DataTable
        ser.Abrir(sqlc)
        dtVentas.Rows.Clear()
        sql = ""
        ' Sale lines are grouped by currency, expiry date, lot and the costs recorded on the line.
        ' CONTAR counts the lines in each group, and CANTIDAD adds up their quantities. Style 103
        ' in CONVERT formats the expiry date as day/month/year.
        sql = "SELECT COUNT(VD.CODPRODUCTO) AS CONTAR, VD.CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, VD.CODMONEDA, CONVERT(VARCHAR(10),VD.FECHAVCTO,103) AS VENCIMIENTO, RTRIM(VD.LOTE) AS LOTE, VD.COSTOULTIMO, VD.COSTOPROMEDIO FROM VENTASDETALLE VD INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO WHERE V.FECHAVENTA = @Fecha AND V.CODSUCURSAL = @Sucursal AND VD.CODPRODUCTO = @CodProducto"
        sql = sql & " GROUP BY VD.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, VD.CODMONEDA, VD.FECHAVCTO, VD.LOTE, VD.COSTOULTIMO, VD.COSTOPROMEDIO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' All three values go in as text parameters and are converted by SQL Server.
            ' FECHAVENTA is compared for exact equality with @Fecha.
            cmd.Parameters.AddWithValue("@Fecha", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@Sucursal", If(Sucursal, ""))
            cmd.Parameters.AddWithValue("@CodProducto", If(CodProducto, ""))
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtVentas)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtVentas
    End Function

    ''' <summary>
    ''' Adds a parameter with a .NET type that matches the text, so that AddWithValue sends a number
    ''' rather than text where the value allows it. It parses with the invariant culture and allows
    ''' surrounding spaces and a leading sign.
    ''' </summary>
    Private Sub AgregarParametroNumerico(ByVal nombre As String, ByVal valor As String)
        Dim entero As Integer
        Dim numero As Decimal
        Dim estilo As System.Globalization.NumberStyles = System.Globalization.NumberStyles.AllowLeadingWhite Or System.Globalization.NumberStyles.AllowTrailingWhite Or System.Globalization.NumberStyles.AllowLeadingSign
        ' Whole numbers come first. For example, " 15 " becomes the Integer 15; "1,000" fails
        ' because thousands separators are not allowed.
        If Integer.TryParse(valor, estilo, System.Globalization.CultureInfo.InvariantCulture, entero) Then
            cmd.Parameters.AddWithValue(nombre, entero)
        ElseIf Decimal.TryParse(valor, estilo Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            cmd.Parameters.AddWithValue(nombre, numero)
        Else
            ' Text that does not parse is sent as a string, with null turned into an empty string,
            ' and SQL Server then attempts the conversion itself.
            cmd.Parameters.AddWithValue(nombre, If(valor, ""))
        End If
    End Sub

End Class
