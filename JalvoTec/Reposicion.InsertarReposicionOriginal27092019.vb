Imports System.Data.SqlClient

Partial Public Class Reposicion

    Public Function InsertarReposicionOriginal_27092019(ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalleReposicionPos As DataTable, ByVal detalleReposicionNeg As DataTable, ByVal ip As String, ByVal importe As String, ByVal Observacion As String, ByVal desdeFechaVenta As String, ByVal hastaFechaVenta As String, ByVal diasVenta As String, ByVal diasStockMantener As String, ByVal diasStockTope As String, ByVal codProveedor As Long, ByVal tipoProveedor As Long, ByVal condVentas As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.Snapshot, "InsertarOrdenReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim FechaHoraActual As String = funcion.ExecuteScalar("select getdate()")
        Dim NumEgreso As String
        Dim nUltimo As Integer
        Dim idEgreso As Long
        Dim promedio As String
        Try
            Dim i As Integer
            sql = ""
            Dim ok As Integer
            sql = "DECLARE @EXISTE INTEGER, " _
                      & "@CONDICION INTEGER, " _
                      & "@NUMEROCOMPROBANTE INTEGER, " _
                      & "@NUMORDEN INTEGER, " _
                      & "@CODIGO AS NUMERIC(18) " _
                      & "SET @CODIGO = (SELECT ISNULL(MAX(CODREPOSICION), 0) + 1 " _
                      & "FROM ORDENREPOSICION) " _
                      & "SET @CONDICION = 10 " _
                      & "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " _
                      & "WHERE D.CODEMPRESA = " & CodEmpresa _
                      & " AND D.CODSUCURSAL = " & SucursalDestino _
                      & " AND D.IP = @IP" _
                      & " AND D.CODCOMPROBANTE = " & TipoComprobante _
                      & "), 1) " _
                      & "WHILE @CONDICION = 10 " _
                      & "	BEGIN " _
                      & "		SELECT @EXISTE=ISNULL(MAX(CODREPOSICION),0) FROM ORDENREPOSICION " _
                      & "       WHERE NUMREPOSICION = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante _
                      & " AND CODSUCURSAL = " & SucursalDestino _
                      & " 		IF @EXISTE = 0 " _
                      & "			BEGIN " _
                      & "				SET @NUMEROCOMPROBANTE = @NUMORDEN " _
                      & "				SET @CONDICION=20 " _
                      & "			END " _
                      & "		ELSE " _
                      & "			BEGIN " _
                      & "				SET @NUMORDEN=@NUMORDEN + 1 " _
                      & "			END " _
                      & "		END " _
                      & "INSERT INTO ORDENREPOSICION(CODREPOSICION, CODUSUARIO, CODEMPRESA, " _
                      & "CODSUCURSAL, NUMREPOSICION, FECHAREPOSICION," _
                      & "FECHAREPOSICIONDESDE, FECHAREPOSICIONHASTA, STOCKMANTENER, " _
                      & "STOCKTOPE, COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE," _
                      & "CODMONEDA, OBSERVACION, CODPROVEEDOR, TIPOPROVEEDOR) " _
                      & "VALUES (" _
                      & "@CODIGO," _
                      & CodUsuario & ", " _
                      & CodEmpresa & ", " _
                      & SucursalDestino & ", " _
                      & "@NUMEROCOMPROBANTE, '" _
                      & Fecha & "','" _
                      & desdeFechaVenta & "','" _
                      & hastaFechaVenta & "', '" _
                      & diasStockMantener & "','" _
                      & diasStockTope & "', " _
                      & Cotizacion1 & ", " _
                      & Cotizacion2 _
                      & ",GETDATE(), " & TipoComprobante & ", " & CodMoneda _
                      & ", @OBSERVACION" _
                      & ", " & codProveedor _
                      & ", " & tipoProveedor _
                      & ") UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " _
                      & "WHERE IP = @IP" _
                      & " AND CODEMPRESA = " & CodEmpresa _
                      & " AND CODSUCURSAL = " & SucursalDestino _
                      & " AND CODCOMPROBANTE = " & TipoComprobante _
                      & " SELECT @CODIGO AS CODREPOSICION, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@IP", If(ip, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(Observacion, ""))
            dr = cmd.ExecuteReader()
            While dr.Read
                idEgreso = dr("CODREPOSICION")
                NumEgreso = dr("NUMERO")
            End While
            dr.Close()
            cmd.Parameters.Clear()

            For i = 0 To detalleReposicionPos.Rows.Count - 1 Step 1
                cantidad = detalleReposicionPos.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                StockCadena = detalleReposicionPos.Rows(i).Item("StockCadena")
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")
                StockDias = detalleReposicionPos.Rows(i).Item("StockDias")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")
                VentaTotal = detalleReposicionPos.Rows(i).Item("VentaTotal")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")
                promedio = detalleReposicionPos.Rows(i).Item("PromVenta")
                promedio = promedio.Replace(".", "")
                promedio = promedio.Replace(",", ".")
                costo = detalleReposicionPos.Rows(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalleReposicionPos.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                manejaVenc = detalleReposicionPos.Rows(i).Item("ManejaVenc")
                manejaVenc = manejaVenc.Replace(".", "")
                manejaVenc = manejaVenc.Replace(",", ".")


                If promedio = "" Then
                    promedio = 0
                End If

                sql = "INSERT INTO ORDENREPOSICIONDETALLE(" _
                        & "CODREPOSICION, " _
                        & "CODPRODUCTO, " _
                        & "CANTSTOCK," _
                        & "STOCKDIAS, " _
                        & "CANTIDADVENTA, " _
                        & "PROMCANTIDADVENTA, " _
                        & "CANTPEDIDO, " _
                        & "COSTOPROMEDIO, " _
                        & "COSTOULTIMO, " _
                        & "LINEANUMERO, " _
                        & "MANEJAVENC" _
                        & ") " _
                        & "VALUES (" & idEgreso & ", " _
                        & detalleReposicionPos.Rows(i).Item("CodProducto") & ", " _
                        & StockCadena & " , " _
                        & StockDias & " ," _
                        & VentaTotal & ", " _
                        & promedio & ", " _
                        & Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," _
                        & costo_promedio & ", " _
                        & costo & ", " _
                        & i & ", " _
                        & manejaVenc & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            For i = 0 To detalleReposicionNeg.Rows.Count - 1 Step 1
                If detalleReposicionNeg.Rows(i).Item("Eliminar") = True Then
                    transferible = "1"
                Else
                    transferible = "0"
                End If

                cantidad = detalleReposicionNeg.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                StockCadena = detalleReposicionNeg.Rows(i).Item("StockCadena")
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")
                StockDias = detalleReposicionNeg.Rows(i).Item("StockDias")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")
                VentaTotal = detalleReposicionNeg.Rows(i).Item("VentaTotal")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")
                promedio = detalleReposicionNeg.Rows(i).Item("PromVenta")
                promedio = promedio.Replace(".", "")
                promedio = promedio.Replace(",", ".")
                costo = detalleReposicionNeg.Rows(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalleReposicionNeg.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                manejaVenc = detalleReposicionNeg.Rows(i).Item("ManejaVenc")
                manejaVenc = manejaVenc.Replace(".", "")
                manejaVenc = manejaVenc.Replace(",", ".")


                If promedio = "" Then
                    promedio = 0
                End If

                sql = "INSERT INTO ORDENREPOSICIONDETALLE(" _
                        & "CODREPOSICION, " _
                        & "CODPRODUCTO, " _
                        & "CANTSTOCK," _
                        & "STOCKDIAS, " _
                        & "CANTIDADVENTA, " _
                        & "PROMCANTIDADVENTA, " _
                        & "CANTPEDIDO, " _
                        & "COSTOPROMEDIO, " _
                        & "COSTOULTIMO, " _
                        & "LINEANUMERO, " _
                        & "TRANSFERIBLE, " _
                        & "MANEJAVENC" _
                        & ") " _
                        & "VALUES (" & idEgreso & ", " _
                        & detalleReposicionNeg.Rows(i).Item("CodProducto") & ", " _
                        & StockCadena & " , " _
                        & StockDias & " ," _
                        & VentaTotal & ", " _
                        & promedio & ", " _
                        & Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," _
                        & costo_promedio & ", " _
                        & costo & ", " _
                        & i & ", " _
                        & transferible & ", " _
                        & manejaVenc & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql2 = ""

            sql2 = " WITH " & vbCrLf _
                            & " TEM1 AS (" & vbCrLf _
                            & " SELECT " & vbCrLf _
                            & " V.CODVENTA, " & vbCrLf _
                            & " V.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf _
                            & " CASE WHEN (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) = 0 THEN 1 " & vbCrLf _
                            & "      ELSE (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) END AS DIASVENTA, " & vbCrLf _
                            & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf _
                            & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf _
                            & " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf _
                            & " FROM VENTAS V WITH (NOLOCK), VENTASDETALLE VD WITH (NOLOCK), PRODUCTOS P, SUCURSAL S, " & vbCrLf _
                            & " FAMILIA F, LINEA LI, RUBRO RU, CLIENTES CL, VENDEDOR VE, IVA I, LABORATORIO LA, PROVEEDOR PV " & vbCrLf _
                            & " WHERE V.CODSUCURSAL = S.CODSUCURSAL And V.CODVENTA = VD.CODVENTA " & vbCrLf _
                            & " AND CL.CODCLIENTE = V.CODCLIENTE AND VE.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf _
                            & " AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CODFAMILIA = F.CODFAMILIA " & vbCrLf _
                            & " AND P.CODLINEA = LI.CODLINEA AND P.CODRUBRO = RU.CODRUBRO " & vbCrLf _
                            & " AND I.PORCENTAJEIVA = VD.IVA AND I.CODEMPRESA = V.CODEMPRESA " & vbCrLf _
                            & " AND V.CODEMPRESA = 1 --AND V.TIPOPRECIO BETWEEN 1 AND 3 " & vbCrLf _
                            & " AND (V.ESTADO = 0 OR V.ESTADO = 9) " & vbCrLf _
                            & " AND LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf _
                            & " AND PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf _
                            & " AND FECHAVENTA >= '" & desdeFechaVenta & "' " & vbCrLf _
                            & " AND FECHAVENTA <= '" & hastaFechaVenta & "' " & vbCrLf _
                            & " " & condVentas & " " & vbCrLf _
                            & " --AND S.NUMSUCURSAL='001' " & vbCrLf _
                            & " GROUP BY V.CODVENTA,V.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf _
                            & vbCrLf _
                            & " UNION ALL " & vbCrLf _
                            & vbCrLf _
                            & " SELECT " & vbCrLf _
                            & " D.CODDEVOLUCION CODVENTA, " & vbCrLf _
                            & " D.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf _
                            & " CASE WHEN (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) = 0 THEN 1 " & vbCrLf _
                            & "	     ELSE (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) END AS DIASVENTA, " & vbCrLf _
                            & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf _
                            & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf _
                            & " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf _
                            & " FROM DEVOLUCION D WITH (NOLOCK) " & vbCrLf _
                            & " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf _
                            & " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbCrLf _
                            & " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf _
                            & " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbCrLf _
                            & " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbCrLf _
                            & " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbCrLf _
                            & " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf _
                            & " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf _
                            & " WHERE FECHADEVOLUCION >= '" & desdeFechaVenta & "' " & vbCrLf _
                            & " AND FECHADEVOLUCION <= '" & hastaFechaVenta & "' " & vbCrLf _
                            & " " & condVentas & " " & vbCrLf _
                            & " GROUP BY D.CODDEVOLUCION, D.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf _
                            & " ) " & vbCrLf _
                            & " , TEM AS ( " & vbCrLf _
                            & " SELECT " & vbCrLf _
                            & " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbCrLf _
                            & " MAX(DIASVENTA)DIASVENTA, " & vbCrLf _
                            & " T.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf _
                            & " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, " & vbCrLf _
                            & " ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=T.CODPRODUCTO AND PS1.CODSUCURSAL=T.CODSUCURSAL),0) AS STOCK, " & vbCrLf _
                            & " SUM(T.CANTIDADVENTA) AS CANTIDADVENTA, SUM(T.CANTIDADVENTANETA) AS CANTIDADVENTANETA, " & vbCrLf _
                            & " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO" & vbCrLf _
                            & " FROM TEM1 AS T " & vbCrLf _
                            & " GROUP BY CODSUCURSAL, T.CODPRODUCTO, NROSUCURSAL " & vbCrLf _
                            & " HAVING SUM(T.CANTIDADVENTANETA) > 0 " & vbCrLf _
                            & " -- ORDER BY DESPRODUCTO, SUCURSAL " & vbCrLf _
                            & " ) " & vbCrLf _
                            & " ,TEMDOS AS ( " & vbCrLf _
                            & " SELECT " & vbCrLf _
                            & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf _
                            & " T.CODPRODUCTO AS COD, " & vbCrLf _
                            & " (T.CODIGOBARRA)  AS CODPRODUCTO, (T.DESPRODUCTO) AS PRODUCTO, " & vbCrLf _
                            & " (T.COSTOULTIMO) AS COSTOULTIMO, (T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf _
                            & " (T.CANTIDADVENTANETA) AS CANTIDADNETA, " & vbCrLf _
                            & " (DIASVENTA)DIASVENTA, " & vbCrLf _
                            & " (T.STOCK)STOCK, " & vbCrLf _
                            & " ((T.CANTIDADVENTANETA)/(DIASVENTA))PROMEDIODIARIO, " & vbCrLf _
                            & " CASE WHEN ((T.CANTIDADVENTANETA)/(DIASVENTA)) <> 0 THEN " & vbCrLf _
                            & " ((T.STOCK) / ((T.CANTIDADVENTANETA)/(DIASVENTA))) " & vbCrLf _
                            & " ELSE 0 END AS STOCKDIAS " & vbCrLf _
                            & " FROM TEM AS T " & vbCrLf _
                            & " ) " & vbCrLf _
                            & " ,TEMfi AS ( " & vbCrLf _
                            & " SELECT " & vbCrLf _
                            & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf _
                            & " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, " & vbCrLf _
                            & " (CODPRODUCTO)  AS CODIGOBARRA, " & vbCrLf _
                            & " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf _
                            & " (CANTIDADNETA) AS CANTIDADNETA, " & vbCrLf _
                            & " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbCrLf _
                            & " CASE WHEN STOCKDIAS = 0 THEN FLOOR(" & diasStockMantener & " * PROMEDIODIARIO) " & vbCrLf _
                            & "  WHEN ((" & diasStockMantener & " - STOCKDIAS) * PROMEDIODIARIO)  > 0 THEN FLOOR((" & diasStockMantener & " - STOCKDIAS) * PROMEDIODIARIO)  " & vbCrLf _
                            & " ELSE CEILING((" & diasStockMantener & " - STOCKDIAS) * PROMEDIODIARIO) " & vbCrLf _
                            & " END AS CANTIDADCOMPRA " & vbCrLf _
                            & " FROM TEMDOS) " & vbCrLf _
                            & " SELECT ROW_NUMBER() OVER(ORDER BY PRODUCTO ASC) AS LINEA,CODPRODUCTO,PRODUCTO,CODSUCURSAL, STOCK AS CANTSTOCK,STOCKDIAS, " & vbCrLf _
                            & "	CANTIDADNETA AS CANTIDADVENTA,PROMEDIODIARIO AS PROMCANTIDADVENTA," & vbCrLf _
                            & " --CASE WHEN (ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 1 WHEN (ROUND(CANTIDADCOMPRA,1)) = -0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbCrLf _
                            & " CASE WHEN ABS(ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbCrLf _
                            & " (COSTOULTIMO) AS COSTOULTIMO,(COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf _
                            & " CASE WHEN (STOCKDIAS >= " & diasStockTope & ") AND STOCK>1 THEN 1 ELSE  0 END AS TRANSFERIBLE" & vbCrLf _
                            & " FROM TEMfi" & vbCrLf _
                            & " UNION ALL" & vbCrLf _
                            & "SELECT 0 LINEA,PS.CODPRODUCTO,MAX(PRODUCTO) AS PRODUCTO,PS.CODSUCURSAL, MAX(CANTIDAD) AS CANTSTOCK,0 AS STOCKDIAS, " & vbCrLf _
                            & "0 AS CANTIDADVENTA,0 AS PROMCANTIDADVENTA, MAX(CANTIDAD)*-1 CANTIDADPEDIDO," & vbCrLf _
                            & "MAX(COSTOULTIMO) AS COSTOULTIMO,MAX(COSTOPROMEDIO) AS COSTOPROMEDIO,1 AS TRANSFERIBLE" & vbCrLf _
                            & "FROM TEMFI T, PRODUCTOSUCURSAL PS" & vbCrLf _
                            & "WHERE(PS.CODPRODUCTO = T.CODPRODUCTO)" & vbCrLf _
                            & "AND PS.CODSUCURSAL=13" & vbCrLf _
                            & "AND PS.CANTIDAD>0" & vbCrLf _
                            & "GROUP BY PS.CODPRODUCTO,PS.CODSUCURSAL" & vbCrLf _
                            & " ORDER BY PRODUCTO,LINEA, CODSUCURSAL "


            Dim dt As New DataTable("DETALLE")
            cmd.Connection = sqlc
            cmd.CommandText = sql2
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dt)
            Dim j As Integer
            For j = 0 To dt.Rows.Count - 1 Step 1
                transferible = dt.Rows(j).Item("TRANSFERIBLE")
                cantidad = dt.Rows(j).Item("CANTIDADPEDIDO")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                StockCadena = dt.Rows(j).Item("CANTSTOCK")
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")
                StockDias = dt.Rows(j).Item("STOCKDIAS")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")
                VentaTotal = dt.Rows(j).Item("CANTIDADVENTA")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")
                promedio = dt.Rows(j).Item("PROMCANTIDADVENTA")
                promedio = promedio.Replace(".", "")
                promedio = promedio.Replace(",", ".")
                costo = dt.Rows(j).Item("COSTOULTIMO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = dt.Rows(j).Item("COSTOPROMEDIO")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                If promedio = "" Then
                    promedio = 0
                End If
                sql = "INSERT INTO ORDENREPOSICIONDETSUCURSAL(" _
                   & "CODREPOSICION, " _
                   & "CODPRODUCTO," _
                   & "CODSUCURSAL, " _
                   & "CANTSTOCK," _
                   & "STOCKDIAS, " _
                   & "CANTVENTAS, " _
                   & "PROMCANTIDADVENTA, " _
                   & "CANTPEDIDO," _
                   & "SALDO," _
                   & "ESTADOPEDIDO, " _
                   & "COSTOPROMEDIO, " _
                   & "COSTOULTIMO, " _
                   & "LINEANUMERO, " _
                   & "TRANSFERIBLE" _
                   & ") " _
                   & "VALUES (" & idEgreso & ", " _
                   & dt.Rows(j).Item("CodProducto") & "," _
                   & dt.Rows(j).Item("CODSUCURSAL") & ", " _
                   & StockCadena & " , " _
                   & StockDias & " ," _
                   & VentaTotal & ", " _
                   & promedio & ", " _
                   & cantidad & "," _
                   & cantidad & ",0," _
                   & costo_promedio & ", " _
                   & costo & ", " _
                   & dt.Rows(j).Item("LINEA") & ", " _
                   & transferible & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            sql2 = ""

            sql2 = " WITH " & vbCrLf _
                             & " TEM1 AS (" & vbCrLf _
                             & " SELECT " & vbCrLf _
                             & " V.CODVENTA, " & vbCrLf _
                             & " V.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf _
                             & " CASE WHEN (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) = 0 THEN 1 " & vbCrLf _
                             & "      ELSE (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) END AS DIASVENTA, " & vbCrLf _
                             & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf _
                             & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf _
                             & " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbCrLf _
                             & " MAX(P.MANEJAVENC) AS MANEJAVENC " & vbCrLf _
                             & " FROM VENTAS V WITH (NOLOCK), VENTASDETALLE VD WITH (NOLOCK), PRODUCTOS P, SUCURSAL S, " & vbCrLf _
                             & " FAMILIA F, LINEA LI, RUBRO RU, CLIENTES CL, VENDEDOR VE, IVA I, LABORATORIO LA, PROVEEDOR PV " & vbCrLf _
                             & " WHERE V.CODSUCURSAL = S.CODSUCURSAL And V.CODVENTA = VD.CODVENTA " & vbCrLf _
                             & " AND CL.CODCLIENTE = V.CODCLIENTE AND VE.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf _
                             & " AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CODFAMILIA = F.CODFAMILIA " & vbCrLf _
                             & " AND P.CODLINEA = LI.CODLINEA AND P.CODRUBRO = RU.CODRUBRO " & vbCrLf _
                             & " AND I.PORCENTAJEIVA = VD.IVA AND I.CODEMPRESA = V.CODEMPRESA " & vbCrLf _
                             & " AND V.CODEMPRESA = 1 --AND V.TIPOPRECIO BETWEEN 1 AND 3 " & vbCrLf _
                             & " AND (V.ESTADO = 0 OR V.ESTADO = 9) " & vbCrLf _
                             & " AND LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf _
                             & " AND PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf _
                             & " AND FECHAVENTA >= '" & desdeFechaVenta & "' " & vbCrLf _
                             & " AND FECHAVENTA <= '" & hastaFechaVenta & "' " & vbCrLf _
                             & " " & condVentas & " " & vbCrLf _
                             & " --AND S.NUMSUCURSAL='001' " & vbCrLf _
                             & " GROUP BY V.CODVENTA,V.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf _
                             & vbCrLf _
                             & " UNION ALL " & vbCrLf _
                             & vbCrLf _
                             & " SELECT " & vbCrLf _
                             & " D.CODDEVOLUCION CODVENTA, " & vbCrLf _
                             & " D.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf _
                             & " CASE WHEN (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) = 0 THEN 1 " & vbCrLf _
                             & "	     ELSE (DATEDIFF(DAY,'" & desdeFechaVenta & "', '" & hastaFechaVenta & "')) END AS DIASVENTA, " & vbCrLf _
                             & " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf _
                             & " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbCrLf _
                             & " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbCrLf _
                             & " MAX(P.MANEJAVENC) AS MANEJAVENC " & vbCrLf _
                             & " FROM DEVOLUCION D WITH (NOLOCK) " & vbCrLf _
                             & " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf _
                             & " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbCrLf _
                             & " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf _
                             & " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbCrLf _
                             & " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbCrLf _
                             & " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbCrLf _
                             & " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf _
                             & " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf _
                             & " WHERE FECHADEVOLUCION >= '" & desdeFechaVenta & "' " & vbCrLf _
                             & " AND FECHADEVOLUCION <= '" & hastaFechaVenta & "' " & vbCrLf _
                             & " " & condVentas & " " & vbCrLf _
                             & " GROUP BY D.CODDEVOLUCION, D.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf _
                             & " ) " & vbCrLf _
                             & " , TEM AS ( " & vbCrLf _
                             & " SELECT " & vbCrLf _
                             & " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbCrLf _
                             & " MAX(DIASVENTA)DIASVENTA, " & vbCrLf _
                             & " T.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf _
                             & " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, MAX(MANEJAVENC) AS MANEJAVENC, " & vbCrLf _
                             & " ISNULL((SELECT MAX(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=T.CODPRODUCTO AND PS1.CODSUCURSAL=T.CODSUCURSAL),0) AS STOCK, " & vbCrLf _
                             & " SUM(T.CANTIDADVENTA) AS CANTIDADVENTA, SUM(T.CANTIDADVENTANETA) AS CANTIDADVENTANETA, " & vbCrLf _
                             & " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO" & vbCrLf _
                             & " FROM TEM1 AS T " & vbCrLf _
                             & " GROUP BY CODSUCURSAL, T.CODPRODUCTO, NROSUCURSAL " & vbCrLf _
                             & " HAVING SUM(T.CANTIDADVENTANETA) > 0 " & vbCrLf _
                             & " -- ORDER BY DESPRODUCTO, SUCURSAL " & vbCrLf _
                             & " ) " & vbCrLf _
                             & " ,TEMDOS AS ( " & vbCrLf _
                             & " SELECT " & vbCrLf _
                             & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf _
                             & " T.CODPRODUCTO AS COD, " & vbCrLf _
                             & " (T.CODIGOBARRA)  AS CODPRODUCTO, (T.DESPRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC, " & vbCrLf _
                             & " (T.COSTOULTIMO) AS COSTOULTIMO, (T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf _
                             & " (T.CANTIDADVENTANETA) AS CANTIDADNETA, " & vbCrLf _
                             & " (DIASVENTA)DIASVENTA, " & vbCrLf _
                             & " (T.STOCK)STOCK, " & vbCrLf _
                             & " ((T.CANTIDADVENTANETA)/(DIASVENTA))PROMEDIODIARIO, " & vbCrLf _
                             & " CASE WHEN ((T.CANTIDADVENTANETA)/(DIASVENTA)) <> 0 THEN " & vbCrLf _
                             & " ((T.STOCK) / ((T.CANTIDADVENTANETA)/(DIASVENTA))) " & vbCrLf _
                             & " ELSE 0 END AS STOCKDIAS " & vbCrLf _
                             & " FROM TEM AS T " & vbCrLf _
                             & " ) " & vbCrLf _
                             & " ,TEMfi AS ( " & vbCrLf _
                             & " SELECT " & vbCrLf _
                             & " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbCrLf _
                             & " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC, " & vbCrLf _
                             & " (CODPRODUCTO)  AS CODIGOBARRA, " & vbCrLf _
                             & " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf _
                             & " (CANTIDADNETA) AS CANTIDADNETA, " & vbCrLf _
                             & " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbCrLf _
                             & " CASE WHEN STOCKDIAS = 0 THEN FLOOR(" & diasStockMantener & " * PROMEDIODIARIO) " & vbCrLf _
                             & "  WHEN ((" & diasStockMantener & " - STOCKDIAS) * PROMEDIODIARIO)  > 0 THEN FLOOR((" & diasStockMantener & " - STOCKDIAS) * PROMEDIODIARIO)  " & vbCrLf _
                             & " ELSE CEILING((" & diasStockMantener & " - STOCKDIAS) * PROMEDIODIARIO) END AS CANTIDADCOMPRA " & vbCrLf _
                             & " FROM TEMDOS), " & vbCrLf _
                             & " TEMfi2 AS (" & vbCrLf _
                             & " SELECT ROW_NUMBER() OVER(ORDER BY PRODUCTO ASC) AS LINEA,CODPRODUCTO, (MANEJAVENC) AS MANEJAVENC," & vbCrLf _
                             & " CODSUCURSAL, STOCK AS CANTSTOCK,STOCKDIAS, " & vbCrLf _
                             & "	CANTIDADNETA AS CANTIDADVENTA,PROMEDIODIARIO AS PROMCANTIDADVENTA," & vbCrLf _
                             & " --CASE WHEN (ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 1 WHEN (ROUND(CANTIDADCOMPRA,1)) = -0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbCrLf _
                             & " CASE WHEN ABS(ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbCrLf _
                             & " (COSTOULTIMO) AS COSTOULTIMO,(COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf _
                             & " CASE WHEN (STOCKDIAS >= " & diasStockTope & ") AND STOCK>1  THEN 1 ELSE  0 END AS TRANSFERIBLE" & vbCrLf _
                             & " FROM TEMfi " & vbCrLf _
                             & " ) " & vbCrLf _
                             & " SELECT MAX(LINEA)LINEA, ISNULL(CONVERT(VARCHAR(10),FECHAVCTO,103),'') AS FECHAVCTO, MAX(RTRIM(PSV.LOTE))LOTE, " & vbCrLf _
                             & " MAX(T.CODPRODUCTO)CODPRODUCTO, T.CODSUCURSAL," & vbCrLf _
                             & " MAX(PSV.CANTIDAD) AS CANTIDAD, " & vbCrLf _
                             & " MAX(CANTSTOCK) AS CANTSTOCK, MAX(STOCKDIAS)STOCKDIAS, " & vbCrLf _
                             & " MAX(CANTIDADVENTA) AS CANTIDADVENTA, MAX(PROMCANTIDADVENTA) AS PROMCANTIDADVENTA, " & vbCrLf _
                             & " MAX(CANTIDADPEDIDO) CANTIDADPEDIDO, " & vbCrLf _
                             & " MAX(COSTOULTIMO) AS COSTOULTIMO, MAX(COSTOPROMEDIO) AS COSTOPROMEDIO, " & vbCrLf _
                             & " MAX(TRANSFERIBLE)TRANSFERIBLE " & vbCrLf _
                             & " FROM TEMfi2 T " & vbCrLf _
                             & " INNER JOIN PRODUCTOSUCURSALVENCIMIENTO PSV ON PSV.CODSUCURSAL = T.CODSUCURSAL AND PSV.CODPRODUCTO = T.CODPRODUCTO " & vbCrLf _
                             & " WHERE " & vbCrLf _
                             & " PSV.CANTIDAD > 0 " & vbCrLf _
                             & " AND T.CANTSTOCK > 0 " & vbCrLf _
                             & " AND T.CANTIDADVENTA > 0 " & vbCrLf _
                             & " AND T.CANTIDADPEDIDO <> 0 " & vbCrLf _
                             & " GROUP BY T.CODPRODUCTO, T.CODSUCURSAL, FECHAVCTO " & vbCrLf _
                             & " ORDER BY T.CODPRODUCTO, T.CODSUCURSAL, CANTSTOCK, FECHAVCTO "

            Dim dt2 As New DataTable("DETALLE")
            cmd.Connection = sqlc
            cmd.CommandText = sql2
            Dim da2 As New SqlClient.SqlDataAdapter(cmd)
            da2.Fill(dt2)
            Dim x As Integer
            For x = 0 To dt2.Rows.Count - 1 Step 1
                transferible = dt2.Rows(x).Item("TRANSFERIBLE")
                cantidad = dt2.Rows(x).Item("CANTIDADPEDIDO")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                StockCadena = dt2.Rows(x).Item("CANTSTOCK")
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")
                StockDias = dt2.Rows(x).Item("STOCKDIAS")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")
                VentaTotal = dt2.Rows(x).Item("CANTIDADVENTA")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")
                promedio = dt2.Rows(x).Item("PROMCANTIDADVENTA")
                promedio = promedio.Replace(".", "")
                promedio = promedio.Replace(",", ".")
                costo = dt2.Rows(x).Item("COSTOULTIMO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = dt2.Rows(x).Item("COSTOPROMEDIO")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                If promedio = "" Then
                    promedio = 0
                End If
                sql = "INSERT INTO ORDENREPOSICIONDETSUCURSALVENC(" _
                   & "CODREPOSICION, " _
                   & "CODPRODUCTO," _
                   & "CODSUCURSAL, " _
                   & "CANTSTOCK," _
                   & "STOCKDIAS, " _
                   & "CANTVENTAS, " _
                   & "PROMCANTIDADVENTA, " _
                   & "CANTPEDIDO," _
                   & "SALDO," _
                   & "ESTADOPEDIDO, " _
                   & "COSTOPROMEDIO, " _
                   & "COSTOULTIMO, " _
                   & "LINEANUMERO, " _
                   & "TRANSFERIBLE, " _
                   & "FECHAVCTO, " _
                   & "LOTE" _
                   & ") " _
                   & "VALUES (" & idEgreso & ", " _
                   & dt2.Rows(x).Item("CodProducto") & "," _
                   & dt2.Rows(x).Item("CODSUCURSAL") & ", " _
                   & StockCadena & " , " _
                   & StockDias & " ," _
                   & VentaTotal & ", " _
                   & promedio & ", " _
                   & cantidad & "," _
                   & cantidad & ",0," _
                   & costo_promedio & ", " _
                   & costo & ", " _
                   & dt2.Rows(x).Item("LINEA") & ", " _
                   & transferible & ",  '" _
                   & dt2.Rows(x).Item("FechaVcto") & "', '" _
                   & dt2.Rows(x).Item("Lote").ToString().Replace("'", "''") & "' ) "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            auditoria.InsertarMovimiento("ORDEN REPOSICION", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucursalDestino), CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TipoComprobante), CodEmpresa) & "  ", NumEgreso, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(CodMoneda), CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "DESDE FECHA : " & desdeFechaVenta & " HASTA FECHA : " & hastaFechaVenta & " ", importe, detalleReposicionPos.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()
            Return idEgreso
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarOrdenReposicion")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
End Class
