' Data access for restocking: it loads the lines of one restock order, reads product data and
' branch stock (optionally for one batch and expiry date), and lists a branch's sales for one day
' or for a period, with the period query also working out suggested order quantities. Every method
' uses the same instance objects: the connection sqlc opened and closed through ser, the command
' cmd, the adapter da, the reader dr, the sql string and the tables dtDetalle, dtProducto and
' dtVentas. Each call opens the connection, sets up cmd, fills a table or reads a value, then
' closes the connection in Finally. Errors are caught and give an empty or partly filled table, or
' 0. Because the state is shared, calls must not overlap.
Imports System.Data.SqlClient
Partial Public Class Reposicion

#Region "Entidad_31"


    ''' <summary>
    ''' Loads the lines of one restock order in line-number order, skipping lines whose TRANSFERIBLE
    ''' is null.
    ''' </summary>
    Public Function DsRecorrerDetalleOrdenReposicionNeg(ByVal codigo As Long, ByVal codSucursal As Long) As DataTable

        ' Only the rows are removed, so columns created by an earlier Fill stay in place. The same
        ' table object is returned on every call, which means a caller still holding the previous
        ' result sees it emptied and refilled.
        Me.dtDetalle.Rows.Clear()

        ' The connection is opened outside the Try, so an error while opening reaches the caller
        ' instead of being swallowed by the Catch below.
        ser.Abrir(sqlc)

        cmd.Connection = sqlc

        ' The INNER JOIN with PRODUCTOS drops order lines whose product code has no row in
        ' PRODUCTOS. CODORDENCOMPRA, CANTPEDIDO and the other wrapped columns come back as 0
        ' instead of null.
        Me.sql = ""
        ' TOTAL is COSTOULTIMO times CANTPEDIDO and comes back null when either of them is null,
        ' because neither is wrapped in ISNULL.
        Me.sql = " SELECT " & vbCrLf & _
                 " RD.CODREPOSICION AS CODREPOSICION, ISNULL(RD.CODORDENCOMPRA,0) AS CODORDENCOMPRA, " & vbCrLf & _
                 " RD.CODPRODUCTO AS CODPRODUCTO, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, RTRIM(P.CODIGOBARRA) AS CODIGO, " & vbCrLf & _
                 " P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA, " & vbCrLf & _
                 " RD.CANTSTOCK AS CANTSTOCK, RD.STOCKDIAS AS STOCKDIAS, " & vbCrLf & _
                 " ISNULL(RD.CANTIDADVENTA,0) AS CANTIDADVENTA, ISNULL(RD.PROMCANTIDADVENTA,0) AS PROMCANTIDADVENTA, " & vbCrLf & _
                 " ISNULL(RD.CANTPEDIDO,0) AS CANTPEDIDO, ISNULL(RD.CANTIDADCOMPRA,0) AS CANTIDADCOMPRA, " & vbCrLf & _
                 " ISNULL(RD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, RD.COSTOULTIMO AS COSTOULTIMO, " & vbCrLf & _
                 " RD.COSTOULTIMO * RD.CANTPEDIDO AS TOTAL, " & vbCrLf & _
                 " RD.LINEANUMERO AS LINEANUMERO, ISNULL(RD.TRANSFERIBLE,2) AS TRANSFERIBLE, " & vbCrLf & _
                 " RD.MANEJAVENC AS MANEJAVENC " & vbCrLf & _
                 " FROM ORDENREPOSICIONDETALLE RD " & vbCrLf & _
                 " --INNER JOIN ORDENREPOSICIONDETSUCURSAL RDS ON RDS.CODREPOSICION = RD.CODREPOSICION " & vbCrLf & _
                 " INNER JOIN PRODUCTOS P ON RD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                 " WHERE RD.CODREPOSICION = " & codigo & " AND RD.TRANSFERIBLE IS NOT NULL" & vbCrLf & _
                 " ORDER BY RD.LINEANUMERO "

        Try
            cmd.CommandText = sql
            ' The adapter uses cmd as its select command. Fill leaves the connection in the state
            ' it found it, so the connection opened above stays open until ser.Cerrar runs.
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtDetalle)
        Catch ex As Exception

        Finally
            ' The close runs whether Fill succeeded or not. After an exception the table comes
            ' back empty or holding the rows loaded before the error, so callers cannot tell a
            ' failed read from an order with no lines.
            ser.Cerrar(sqlc)
        End Try
        Return Me.dtDetalle

    End Function

#End Region

#Region" Entidad_32 "

    ''' <summary>
    ''' Returns the description, currency and the previous, last and weighted cost of one product,
    ''' with COSTOPP defaulted to 0. The table is empty when the code does not exist.
    ''' </summary>
    Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ' The connection is opened before the table is cleared and outside the Try, so an error
        ' while opening leaves dtProducto holding the previous product's rows.
        ser.Abrir(sqlc)
        Me.dtProducto.Rows.Clear()
        sql = ""
        ' COSTOANTERIOR and ULTIMOCOSTO are not wrapped in ISNULL, so they can arrive as DBNull.
        ' Code reading them must check for that, unlike COSTOPP.
        sql = " SELECT " & vbCrLf & _
                       " RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, " & vbCrLf & _
                       " COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " & vbCrLf & _
                       " FROM PRODUCTOS " & vbCrLf & _
                       " WHERE CODPRODUCTO = " & codigoProducto & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtProducto)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        ' Returns the shared dtProducto, so the next call to this method clears the table the
        ' caller received.
        Return Me.dtProducto
    End Function

    ''' <summary>
    ''' Stock of one product in one branch. It returns 0 when there is no row or the read fails,
    ''' including a null quantity that CDec cannot convert. Only the first row is read.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        Me.sql = "SELECT PS.CANTIDAD " & vbCrLf & _
                  "FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " " & vbCrLf & _
                "AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Any rows after the first are ignored. If PRODUCTOSUCURSAL had two rows for the pair,
            ' only the first row the reader returns counts.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' Assigning to the function name sets the return value. There is no Return
                ' statement, so the value set last is what the caller gets once Finally has run.
                ' For example, a stored 12.5 returns 12.5.
                ProductoSucursal = CDec(dr("CANTIDAD"))
            Else
                ProductoSucursal = 0
            End If
        Catch
            ProductoSucursal = 0
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Same as ProductoSucursal, narrowed to one batch and expiry date. A null batch or date is
    ''' sent as an empty string, so it only matches rows stored with empty values.
    ''' </summary>
    Public Function ProductoSucursalVencimiento(ByVal codigoProducto As Long, ByVal codigoSucursal As Long, ByVal lote As String, ByVal fecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        ' The product and branch codes are Long and are concatenated as digits. Batch and date go
        ' in as parameters, because they are text.
        Me.sql = "SELECT PS.CANTIDAD " & vbCrLf & _
                 "FROM PRODUCTOSUCURSALVENCIMIENTO PS WHERE PS.CODPRODUCTO = " & codigoProducto & " " & vbCrLf & _
                 "AND PS.CODSUCURSAL = " & codigoSucursal & " AND LOTE = @LOTE AND FECHAVCTO = @FECHAVCTO "

        Try
            cmd.Connection = sqlc
            ' The command object is shared, so parameters are cleared before and after use. This
            ' stops another query from inheriting them.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@LOTE", If(lote, ""))
            cmd.Parameters.AddWithValue("@FECHAVCTO", If(fecha, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ProductoSucursalVencimiento = CDec(dr("CANTIDAD"))
            Else
                ProductoSucursalVencimiento = 0
            End If
        Catch
            ProductoSucursalVencimiento = 0
        Finally
            dr.Close()
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

#End Region

#Region "Reposicion_Mod2"

    ''' <summary>
    ''' Lists one branch's sales for a day, one row per product and currency, counting only sales
    ''' with ESTADO 0.
    ''' </summary>
    Function VentasDia(ByVal Fecha As String, ByVal Sucursal As String) As DataTable
        ' VentasDia groups rows by product and by currency, so a product sold in two currencies
        ' gives two rows. For example, lines of 2, 1 and 4 units in one currency give CONTAR 3 and
        ' CANTIDAD 7. VENTAS repeats that sum, and ELIMINAR and TRANSFERENCIA are always 0.
        ser.Abrir(sqlc)
        Me.dtVentas.Rows.Clear()
        Me.sql = ""
        ' VENCIMIENTO and LOTE are the maxima per product, so a single batch is shown even when
        ' several were sold. Style 103 gives dd/mm/yyyy. CONTAR is the number of sale lines.
        Me.sql = " SELECT " & vbCrLf & _
                 " COUNT(VD.CODPRODUCTO) AS CONTAR, VD.CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD, RTRIM(P.CODIGOBARRA) AS CODIGO, " & vbCrLf & _
                 " RTRIM(P.DESPRODUCTO) AS DESCRIPCION, VD.CODMONEDA, ISNULL(CONVERT(VARCHAR(10),MAX(VD.FECHAVCTO),103),'') AS VENCIMIENTO, " & vbCrLf & _
                 " ISNULL(RTRIM(MAX(VD.LOTE)),'') AS LOTE, MAX(VD.COSTOULTIMO) AS COSTOULTIMO, MAX(VD.COSTOPROMEDIO) AS COSTOPROMEDIO, " & vbCrLf & _
                 " 0 AS ELIMINAR, SUM(VD.CANTIDADVENTA) AS VENTAS, 0 AS TRANSFERENCIA " & vbCrLf & _
                 " FROM VENTASDETALLE VD " & vbCrLf & _
                 " INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
                 " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO " & vbCrLf & _
                 " WHERE V.ESTADO=0 AND V.FECHAVENTA = @FECHA AND V.CODSUCURSAL = @SUCURSAL " & vbCrLf & _
                 " GROUP BY VD.CODPRODUCTO, P.DESPRODUCTO, P.CODIGOBARRA, VD.CODMONEDA" & vbCrLf & _
                 " ORDER BY DESCRIPCION, TRANSFERENCIA DESC "

        Try
            cmd.Connection = sqlc
            cmd.Parameters.Clear()
            ' Both values go in as text and the server converts them when it compares them with
            ' FECHAVENTA and CODSUCURSAL. The date text must therefore be in a form the server
            ' session reads as a date.
            cmd.Parameters.AddWithValue("@FECHA", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@SUCURSAL", If(Sucursal, ""))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtVentas)
        Catch ex As Exception

        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        ' Returns the shared dtVentas, which VentasPeriodo also clears and refills, so results
        ' from the two methods overwrite each other.
        Return Me.dtVentas

    End Function

    ''' <summary>
    ''' Suggests purchase quantities for one branch from net sales between two dates, against a
    ''' target of diasStockTope days of stock.
    ''' </summary>
    Function VentasPeriodo(ByVal Sucursal As String, ByVal FechaVentaDesde As String, ByVal FechaVentaHasta As String, ByVal diasStockTope As String) As DataTable
        ' TEM1 keeps sales with ESTADO 0 or 9 for company 1, and returns whose family, line and
        ' category joins are optional but whose laboratory and supplier must exist. DIASVENTA is
        ' DATEDIFF in days, with 0 replaced by 1. From the 1st to the 31st gives 30, not 31, and a
        ' single day gives 1, which avoids a division by zero later.
        ser.Abrir(sqlc)
        ' TEM sums the net quantity per branch and product and drops products with net sales of 0
        ' or less. STOCK is the largest PRODUCTOSUCURSAL quantity for that product and branch, or
        ' 0 when there is none.
        Me.dtVentas.Rows.Clear()
        ' TEMDOS computes PROMEDIODIARIO = net / DIASVENTA and STOCKDIAS = STOCK / PROMEDIODIARIO,
        ' and swaps the product-code and bar-code column names; TEMfi swaps them back. The
        ' suggested quantity is (tope − STOCKDIAS) × daily average. For example, 30 days with a
        ' net of 60 gives 2 per day; stock 20 gives 10 days; with tope 30, (30−10)×2 = 40.
        sql = ""
        ' TEM1 gives one row per sale or return and product. Returns are negated so that summing
        ' yields net sales. A sale line only counts if every joined lookup row exists (client,
        ' seller, VAT rate, family, line, category, laboratory, supplier).
        Me.sql = " WITH " & vbCrLf & _
                 " TEM1 AS (" & vbCrLf & _
                 " SELECT " & vbCrLf & _
                 " V.CODVENTA,MAX(P.CODMONEDA)CODMONEDA, " & vbCrLf & _
                 " V.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf & _
                 " CASE WHEN (DATEDIFF(DAY,@DESDE, @HASTA)) = 0 THEN 1 " & vbCrLf & _
                 "      ELSE (DATEDIFF(DAY,@DESDE, @HASTA)) END AS DIASVENTA, " & vbCrLf & _
                 " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                 " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf & _
                 " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbCrLf & _
                 " MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
                 " ISNULL(CONVERT(VARCHAR(10),MAX(VD.FECHAVCTO),103),'') AS VENCIMIENTO,ISNULL(RTRIM(MAX(VD.LOTE)),'') AS LOTE" & vbCrLf & _
                 " FROM VENTAS V WITH (NOLOCK), VENTASDETALLE VD WITH (NOLOCK), PRODUCTOS P, SUCURSAL S, " & vbCrLf & _
                 " FAMILIA F, LINEA LI, RUBRO RU, CLIENTES CL, VENDEDOR VE, IVA I, LABORATORIO LA, PROVEEDOR PV " & vbCrLf & _
                 " WHERE V.CODSUCURSAL = S.CODSUCURSAL And V.CODVENTA = VD.CODVENTA " & vbCrLf & _
                 " AND CL.CODCLIENTE = V.CODCLIENTE AND VE.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf & _
                 " AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CODFAMILIA = F.CODFAMILIA " & vbCrLf & _
                 " AND P.CODLINEA = LI.CODLINEA AND P.CODRUBRO = RU.CODRUBRO " & vbCrLf & _
                 " AND I.PORCENTAJEIVA = VD.IVA AND I.CODEMPRESA = V.CODEMPRESA " & vbCrLf & _
                 " AND V.CODEMPRESA = 1 --AND V.TIPOPRECIO BETWEEN 1 AND 3 " & vbCrLf & _
                 " AND (V.ESTADO = 0 OR V.ESTADO = 9) " & vbCrLf & _
                 " AND LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf & _
                 " AND PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
                 " AND FECHAVENTA >= @DESDE " & vbCrLf & _
                 " AND FECHAVENTA <= @HASTA " & vbCrLf & _
                 " AND V.CODSUCURSAL = @SUCURSAL" & vbCrLf & _
                 " GROUP BY V.CODVENTA,V.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf & _
                 "" & vbCrLf & _
                 " UNION ALL " & vbCrLf & _
                 "" & vbCrLf & _
                 " SELECT " & vbCrLf & _
                 " D.CODDEVOLUCION CODVENTA, MAX(P.CODMONEDA)CODMONEDA," & vbCrLf & _
                 " D.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf & _
                 " CASE WHEN (DATEDIFF(DAY,@DESDE, @HASTA)) = 0 THEN 1 " & vbCrLf & _
                 vbTab & "     ELSE (DATEDIFF(DAY,@DESDE, @HASTA)) END AS DIASVENTA, " & vbCrLf & _
                 " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                 " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf & _
                 " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbCrLf & _
                 " MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
                 " ISNULL(CONVERT(VARCHAR(10),MAX(DD.FECHAVCTO),103),'') AS VENCIMIENTO,ISNULL(RTRIM(MAX(DD.LOTE)),'') AS LOTE" & vbCrLf & _
                 " FROM DEVOLUCION D WITH (NOLOCK) " & vbCrLf & _
                 " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
                 " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbCrLf & _
                 " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                 " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbCrLf & _
                 " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbCrLf & _
                 " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbCrLf & _
                 " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf & _
                 " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
                 " WHERE FECHADEVOLUCION >= @DESDE " & vbCrLf & _
                 " AND FECHADEVOLUCION <= @HASTA " & vbCrLf & _
                 " AND D.CODSUCURSAL = @SUCURSAL" & vbCrLf & _
                 " GROUP BY D.CODDEVOLUCION, D.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf & _
                 " ) " & vbCrLf & _
                 " , TEM AS ( " & vbCrLf & _
                 " SELECT " & vbCrLf & _
                 " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbCrLf & _
                 " MAX(DIASVENTA)DIASVENTA,MAX(CODMONEDA)CODMONEDA, " & vbCrLf & _
                 " T.CODPRODUCTO AS CODPRODUCTO,MAX(T.VENCIMIENTO) AS VENCIMIENTO, MAX(T.LOTE)  AS LOTE, " & vbCrLf & _
                 " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, MAX(MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
                 " ISNULL((SELECT MAX(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=T.CODPRODUCTO AND PS1.CODSUCURSAL=T.CODSUCURSAL),0) AS STOCK, " & vbCrLf & _
                 " SUM(T.CANTIDADVENTA) AS CANTIDADVENTA, SUM(T.CANTIDADVENTANETA) AS CANTIDADVENTANETA, " & vbCrLf & _
                 " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO" & vbCrLf & _
                 " FROM TEM1 AS T " & vbCrLf & _
                 " GROUP BY CODSUCURSAL, T.CODPRODUCTO, NROSUCURSAL " & vbCrLf & _
                 " HAVING SUM(T.CANTIDADVENTANETA) > 0 " & vbCrLf & _
                 " -- ORDER BY DESPRODUCTO, SUCURSAL " & vbCrLf & _
                 " ) " & vbCrLf & _
                 " ,TEMDOS AS ( " & vbCrLf & _
                 " SELECT " & vbCrLf & _
                 " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf & _
                 " T.CODPRODUCTO AS COD,  (CODMONEDA)CODMONEDA,(T.VENCIMIENTO) AS VENCIMIENTO, (T.LOTE)  AS LOTE, " & vbCrLf & _
                 " (T.CODIGOBARRA)  AS CODPRODUCTO, (T.DESPRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC, " & vbCrLf & _
                 " (T.COSTOULTIMO) AS COSTOULTIMO, (T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf & _
                 " (T.CANTIDADVENTANETA) AS CANTIDADNETA, " & vbCrLf & _
                 " (DIASVENTA)DIASVENTA, " & vbCrLf & _
                 " (T.STOCK)STOCK, " & vbCrLf & _
                 " ((T.CANTIDADVENTANETA)/(DIASVENTA))PROMEDIODIARIO, " & vbCrLf & _
                 " CASE WHEN ((T.CANTIDADVENTANETA)/(DIASVENTA)) <> 0 THEN " & vbCrLf & _
                 " ((T.STOCK) / ((T.CANTIDADVENTANETA)/(DIASVENTA))) " & vbCrLf & _
                 " ELSE 0 END AS STOCKDIAS " & vbCrLf & _
                 " FROM TEM AS T " & vbCrLf & _
                 " ) " & vbCrLf & _
                 " ,TEMfi AS ( " & vbCrLf & _
                 " SELECT " & vbCrLf & _
                 " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf & _
                 " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC,(VENCIMIENTO) AS VENCIMIENTO, (LOTE)  AS LOTE, " & vbCrLf & _
                 " (CODPRODUCTO)  AS CODIGOBARRA, (CODMONEDA)CODMONEDA,  " & vbCrLf & _
                 " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf & _
                 " (CANTIDADNETA) AS CANTIDADNETA, " & vbCrLf & _
                 " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbCrLf & _
                 " CASE WHEN STOCKDIAS = 0 THEN (@DIASSTOCKTOPE * PROMEDIODIARIO) " & vbCrLf & _
                 " ELSE (@DIASSTOCKTOPE - STOCKDIAS) * PROMEDIODIARIO " & vbCrLf & _
                 " END AS CANTIDADCOMPRA " & vbCrLf & _
                 " FROM TEMDOS), " & vbCrLf & _
                 " TEMfi2 AS (" & vbCrLf & _
                 " SELECT ROW_NUMBER() OVER(ORDER BY PRODUCTO ASC) AS LINEA,CODPRODUCTO,CODIGOBARRA,(PRODUCTO) AS PRODUCTO, (MANEJAVENC) AS MANEJAVENC," & vbCrLf & _
                 " CODSUCURSAL, STOCK AS CANTSTOCK, STOCKDIAS,(CODMONEDA)CODMONEDA,(VENCIMIENTO) AS VENCIMIENTO, (LOTE)  AS LOTE,  " & vbCrLf & _
                 vbTab & "CANTIDADNETA AS CANTIDADVENTA,PROMEDIODIARIO AS PROMCANTIDADVENTA," & vbCrLf & _
                 " CASE WHEN ABS(ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 1 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbCrLf & _
                 " (COSTOULTIMO) AS COSTOULTIMO,(COSTOPROMEDIO) AS COSTOPROMEDIO" & vbCrLf & _
                 " FROM TEMfi " & vbCrLf & _
                 " ) " & vbCrLf & _
                 " SELECT MAX(LINEA)LINEA, MAX(T.VENCIMIENTO) AS VENCIMIENTO, MAX(T.LOTE)  AS LOTE, " & vbCrLf & _
                 " MAX(T.CODPRODUCTO)CODPRODUCTO,MAX(CODIGOBARRA) AS CODIGO,MAX(PRODUCTO) AS PRODUCTO, T.CODSUCURSAL," & vbCrLf & _
                 " 0 AS CANTIDAD,MAX(CODMONEDA)CODMONEDA,  " & vbCrLf & _
                 " MAX(CANTSTOCK) AS CANTSTOCK, MAX(STOCKDIAS)STOCKDIAS, " & vbCrLf & _
                 " MAX(CANTIDADVENTA) AS CANTIDADVENTA, MAX(PROMCANTIDADVENTA) AS PROMCANTIDADVENTA, " & vbCrLf & _
                 " MAX(CANTIDADPEDIDO) CANTIDADPEDIDO, " & vbCrLf & _
                 " MAX(COSTOULTIMO) AS COSTOULTIMO, MAX(COSTOPROMEDIO) AS COSTOPROMEDIO, 0 AS ELIMINAR " & vbCrLf & _
                 " FROM TEMfi2 T " & vbCrLf & _
                 " WHERE " & vbCrLf & _
                 " T.CANTSTOCK > 0 " & vbCrLf & _
                 " AND T.CANTIDADVENTA > 0 " & vbCrLf & _
                 " AND T.CANTIDADPEDIDO <> 0 " & vbCrLf & _
                 " AND T.STOCKDIAS <= @DIASSTOCKTOPE " & vbCrLf & _
                 " GROUP BY T.CODPRODUCTO, T.CODSUCURSAL " & vbCrLf & _
                 " ORDER BY PRODUCTO "

        ' TEMfi2 numbers lines by product name and rounds the quantity to a whole number. A value
        ' whose one-decimal rounding has absolute value 0.5 becomes 1 instead: 0.46 gives 1, 0.3
        ' gives 0, and −0.5 also gives 1.
        Try
            cmd.Connection = sqlc
            ' The final select keeps rows with stock above 0, net sales above 0, an order quantity
            ' other than 0 and STOCKDIAS at or below the tope. It groups per product and branch
            ' and always sets CANTIDAD and ELIMINAR to 0.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@DESDE", If(FechaVentaDesde, ""))
            cmd.Parameters.AddWithValue("@HASTA", If(FechaVentaHasta, ""))
            cmd.Parameters.AddWithValue("@SUCURSAL", If(Sucursal, ""))
            ' The tope is sent as nvarchar text and the server converts it where it is compared
            ' and multiplied, so it must hold numeric text.
            cmd.Parameters.AddWithValue("@DIASSTOCKTOPE", If(diasStockTope, ""))
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Me.dtVentas)
        Catch ex As Exception

        Finally
            ' Clearing after the query keeps these four parameters off cmd for the next method,
            ' which may not clear parameters itself.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        ' As in VentasDia, failures are swallowed, so an empty table can mean an error or simply
        ' no product needing restock.
        Return Me.dtVentas

    End Function
#End Region

End Class
