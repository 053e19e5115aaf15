Imports System.Data.SqlClient
Imports BD.Funcion
Imports System.Math
Imports JalvoTec.Reposicion

Partial Public Class Reposicion

    Public Function InsertarReposicionDet(ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalleReposicionPos As DataTable, ByVal detalleReposicionNeg As DataTable, ByVal ip As String, ByVal importe As String, ByVal Observacion As String, ByVal desdeFechaVenta As String, ByVal hastaFechaVenta As String, ByVal diasVenta As String, ByVal diasStockMantener As String, ByVal diasStockTope As String, ByVal codProveedor As Long, ByVal tipoProveedor As Long, ByVal condVentas As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrdenReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim Fechahora As String = funcion.ExecuteScalar("select getdate()")
        Dim Fecha_Hora, Cotizacion, VentaPromedio As String
        Dim strSQLDet As String

        Dim dataAdapterDet, dataAdapterDetSucursal As SqlDataAdapter
        Dim ds, dsDetSucursal As DataTable

        Dim CodigoDevuelto As Long
        Dim Comprobante As String

        Try   'Validar comprobante

            Dim existe As Integer
            Dim i, CantDtos, CantDtosSucursal As Integer
            sql = ""

            cmd.Parameters.AddWithValue("@PIP", If(ip, ""))
            cmd.Parameters.AddWithValue("@PFECHA", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@PDESDEFECHAVENTA", If(desdeFechaVenta, ""))
            cmd.Parameters.AddWithValue("@PHASTAFECHAVENTA", If(hastaFechaVenta, ""))
            cmd.Parameters.AddWithValue("@PSTOCKMANTENER", If(diasStockMantener, ""))
            cmd.Parameters.AddWithValue("@PSTOCKTOPE", If(diasStockTope, ""))
            cmd.Parameters.AddWithValue("@POBSERVACION", If(Observacion, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION1", If(Cotizacion1, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION2", If(Cotizacion2, ""))

            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODREPOSICION), 0) + 1 FROM ORDENREPOSICION WITH (UPDLOCK, HOLDLOCK)) " & _
            "SET @CONDICION = 10 " & _
            "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & _
            " AND D.CODSUCURSAL = " & SucursalDestino & " AND D.IP = @PIP AND D.CODCOMPROBANTE = " & TipoComprobante & "), 1) " & _
            "WHILE @CONDICION = 10 " & _
            "	BEGIN " & _
            "		SELECT @EXISTE=ISNULL(MAX(CODREPOSICION),0) FROM ORDENREPOSICION " & _
            "       WHERE NUMREPOSICION = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & _
            " AND CODSUCURSAL = " & SucursalDestino & " " & _
            "		IF @EXISTE = 0 " & _
            "			BEGIN " & _
            "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
            "				SET @CONDICION=20 " & _
            "			END " & _
            "		ELSE " & _
            "			BEGIN " & _
            "				SET @NUMORDEN=@NUMORDEN + 1 " & _
            "			END " & _
            "		END " & _
            "INSERT INTO ORDENREPOSICION(CODREPOSICION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMREPOSICION, FECHAREPOSICION," & _
            "FECHAREPOSICIONDESDE, FECHAREPOSICIONHASTA, STOCKMANTENER, STOCKTOPE, COTIZACION1," & _
            "COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, OBSERVACION, CODPROVEEDOR, TIPOPROVEEDOR) " & _
            "VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", @NUMEROCOMPROBANTE, @PFECHA,@PDESDEFECHAVENTA,@PHASTAFECHAVENTA, @PSTOCKMANTENER,@PSTOCKTOPE, @PCOTIZACION1, @PCOTIZACION2,GETDATE(), " & TipoComprobante & _
            ", " & CodMoneda & ", @POBSERVACION, " & codProveedor & ", " & tipoProveedor & _
                ") UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @PIP AND CODEMPRESA = " & CodEmpresa & _
            " AND CODSUCURSAL = " & SucursalDestino & " AND CODCOMPROBANTE = " & TipoComprobante & _
            " SELECT @CODIGO AS CODREPOSICION, @NUMEROCOMPROBANTE AS NUMERO "

            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            While dr.Read()
                CodigoDevuelto = dr("CODREPOSICION")
                Comprobante = dr("NUMERO")
            End While
            dr.Close()

            'insertar en el detalle
            CantDtos = detalleReposicionPos.Rows.Count - 1

            For i = 0 To CantDtos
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
                VentaPromedio = detalleReposicionPos.Rows(i).Item("PromVenta")
                VentaPromedio = VentaPromedio.Replace(".", "")
                VentaPromedio = VentaPromedio.Replace(",", ".")
                Costo = detalleReposicionPos.Rows(i).Item("CostoUltimo")
                Costo = Costo.Replace(".", "")
                Costo = Costo.Replace(",", ".")
                Costo_promedio = detalleReposicionPos.Rows(i).Item("CostoPromedio")
                Costo_promedio = Costo_promedio.Replace(".", "")
                Costo_promedio = Costo_promedio.Replace(",", ".")
                manejaVenc = detalleReposicionPos.Rows(i).Item("ManejaVenc")
                manejaVenc = manejaVenc.Replace(".", "")
                manejaVenc = manejaVenc.Replace(",", ".")

                If VentaPromedio = "" Then VentaPromedio = 0

                sql = "INSERT INTO ORDENREPOSICIONDETALLE(CODREPOSICION, CODPRODUCTO, CANTSTOCK,STOCKDIAS, " & _
                "CANTIDADVENTA, PROMCANTIDADVENTA, CANTPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, MANEJAVENC) " & _
                "VALUES (" & CodigoDevuelto & ", " & detalleReposicionPos.Rows(i).Item("CodProducto") & ", " & StockCadena & " , " & StockDias & " ," & VentaTotal & ", " & VentaPromedio & ", " & Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Costo_promedio & ", " & Costo & ", " & i & ", " & manejaVenc & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            Dim c As Integer
            Dim CantDtosNegativos As Integer
            CantDtosNegativos = detalleReposicionNeg.Rows.Count - 1

            For c = 0 To CantDtosNegativos

                If detalleReposicionNeg.Rows(c).Item("Eliminar") = True Then
                    transferible = "1"
                Else
                    transferible = "0"
                End If

                cantidad = detalleReposicionNeg.Rows(c).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                StockCadena = detalleReposicionNeg.Rows(c).Item("StockCadena")
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")
                StockDias = detalleReposicionNeg.Rows(c).Item("StockDias")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")
                VentaTotal = detalleReposicionNeg.Rows(c).Item("VentaTotal")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")
                VentaPromedio = detalleReposicionNeg.Rows(c).Item("PromVenta")
                VentaPromedio = VentaPromedio.Replace(".", "")
                VentaPromedio = VentaPromedio.Replace(",", ".")
                Costo = detalleReposicionNeg.Rows(c).Item("CostoUltimo")
                Costo = Costo.Replace(".", "")
                Costo = Costo.Replace(",", ".")
                Costo_promedio = detalleReposicionNeg.Rows(c).Item("CostoPromedio")
                Costo_promedio = Costo_promedio.Replace(".", "")
                Costo_promedio = Costo_promedio.Replace(",", ".")
                manejaVenc = detalleReposicionNeg.Rows(c).Item("ManejaVenc")
                manejaVenc = manejaVenc.Replace(".", "")
                manejaVenc = manejaVenc.Replace(",", ".")

                If VentaPromedio = "" Then VentaPromedio = 0

                sql = "INSERT INTO ORDENREPOSICIONDETALLE(CODREPOSICION, CODPRODUCTO, CANTSTOCK,STOCKDIAS, " & _
                "CANTIDADVENTA, PROMCANTIDADVENTA, CANTPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, TRANSFERIBLE, MANEJAVENC) " & _
                "VALUES (" & CodigoDevuelto & ", " & detalleReposicionNeg.Rows(c).Item("CodProducto") & ", " & StockCadena & " , " & StockDias & " ," & VentaTotal & ", " & VentaPromedio & ", " & Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Costo_promedio & ", " & Costo & ", " & c & ", " & transferible & ", " & manejaVenc & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            sql2 = ""
            sql2 = " WITH " & vbNewLine & _
            " TEM1 AS (" & vbNewLine & _
            " SELECT " & vbNewLine & _
            " V.CODVENTA, " & vbNewLine & _
            " V.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbNewLine & _
            " CASE WHEN (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) = 0 THEN 1 " & vbNewLine & _
            "      ELSE (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) END AS DIASVENTA, " & vbNewLine & _
            " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbNewLine & _
            " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbNewLine & _
            " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbNewLine & _
            " FROM VENTAS V WITH (NOLOCK), VENTASDETALLE VD WITH (NOLOCK), PRODUCTOS P, SUCURSAL S, " & vbNewLine & _
            " FAMILIA F, LINEA LI, RUBRO RU, CLIENTES CL, VENDEDOR VE, IVA I, LABORATORIO LA, PROVEEDOR PV " & vbNewLine & _
            " WHERE V.CODSUCURSAL = S.CODSUCURSAL And V.CODVENTA = VD.CODVENTA " & vbNewLine & _
            " AND CL.CODCLIENTE = V.CODCLIENTE AND VE.CODVENDEDOR = V.CODVENDEDOR " & vbNewLine & _
            " AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CODFAMILIA = F.CODFAMILIA " & vbNewLine & _
            " AND P.CODLINEA = LI.CODLINEA AND P.CODRUBRO = RU.CODRUBRO " & vbNewLine & _
            " AND I.PORCENTAJEIVA = VD.IVA AND I.CODEMPRESA = V.CODEMPRESA " & vbNewLine & _
            " AND V.CODEMPRESA = 1 --AND V.TIPOPRECIO BETWEEN 1 AND 3 " & vbNewLine & _
            " AND (V.ESTADO = 0 OR V.ESTADO = 9) " & vbNewLine & _
            " AND LA.CODLABORATORIO = P.CODLABORATORIO " & vbNewLine & _
            " AND PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbNewLine & _
            " AND FECHAVENTA >= @PDESDEFECHAVENTA " & vbNewLine & _
            " AND FECHAVENTA <= @PHASTAFECHAVENTA " & vbNewLine & _
            " " & condVentas & " " & vbNewLine & _
            " --AND S.NUMSUCURSAL='001' " & vbNewLine & _
            " GROUP BY V.CODVENTA,V.CODSUCURSAL, P.CODPRODUCTO " & vbNewLine & _
            "" & vbNewLine & _
            " UNION ALL " & vbNewLine & _
            "" & vbNewLine & _
            " SELECT " & vbNewLine & _
            " D.CODDEVOLUCION CODVENTA, " & vbNewLine & _
            " D.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbNewLine & _
            " CASE WHEN (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) = 0 THEN 1 " & vbNewLine & _
            "	     ELSE (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) END AS DIASVENTA, " & vbNewLine & _
            " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbNewLine & _
            " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbNewLine & _
            " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbNewLine & _
            " FROM DEVOLUCION D WITH (NOLOCK) " & vbNewLine & _
            " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbNewLine & _
            " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbNewLine & _
            " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
            " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbNewLine & _
            " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbNewLine & _
            " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbNewLine & _
            " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbNewLine & _
            " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbNewLine & _
            " WHERE FECHADEVOLUCION >= @PDESDEFECHAVENTA " & vbNewLine & _
            " AND FECHADEVOLUCION <= @PHASTAFECHAVENTA " & vbNewLine & _
            " " & condVentas & " " & vbNewLine & _
            " GROUP BY D.CODDEVOLUCION, D.CODSUCURSAL, P.CODPRODUCTO " & vbNewLine & _
            " ) " & vbNewLine & _
            " , TEM AS ( " & vbNewLine & _
            " SELECT " & vbNewLine & _
            " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbNewLine & _
            " MAX(DIASVENTA)DIASVENTA, " & vbNewLine & _
            " T.CODPRODUCTO AS CODPRODUCTO, " & vbNewLine & _
            " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, " & vbNewLine & _
            " ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=T.CODPRODUCTO AND PS1.CODSUCURSAL=T.CODSUCURSAL),0) AS STOCK, " & vbNewLine & _
            " SUM(T.CANTIDADVENTA) AS CANTIDADVENTA, SUM(T.CANTIDADVENTANETA) AS CANTIDADVENTANETA, " & vbNewLine & _
            " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO" & vbNewLine & _
            " FROM TEM1 AS T " & vbNewLine & _
            " GROUP BY CODSUCURSAL, T.CODPRODUCTO, NROSUCURSAL " & vbNewLine & _
            " HAVING SUM(T.CANTIDADVENTANETA) > 0 " & vbNewLine & _
            " -- ORDER BY DESPRODUCTO, SUCURSAL " & vbNewLine & _
            " ) " & vbNewLine & _
            " ,TEMDOS AS ( " & vbNewLine & _
            " SELECT " & vbNewLine & _
            " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbNewLine & _
            " T.CODPRODUCTO AS COD, " & vbNewLine & _
            " (T.CODIGOBARRA)  AS CODPRODUCTO, (T.DESPRODUCTO) AS PRODUCTO, " & vbNewLine & _
            " (T.COSTOULTIMO) AS COSTOULTIMO, (T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbNewLine & _
            " (T.CANTIDADVENTANETA) AS CANTIDADNETA, " & vbNewLine & _
            " (DIASVENTA)DIASVENTA, " & vbNewLine & _
            " (T.STOCK)STOCK, " & vbNewLine & _
            " ((T.CANTIDADVENTANETA)/(DIASVENTA))PROMEDIODIARIO, " & vbNewLine & _
            " CASE WHEN ((T.CANTIDADVENTANETA)/(DIASVENTA)) <> 0 THEN " & vbNewLine & _
            " ((T.STOCK) / ((T.CANTIDADVENTANETA)/(DIASVENTA))) " & vbNewLine & _
            " ELSE 0 END AS STOCKDIAS " & vbNewLine & _
            " FROM TEM AS T " & vbNewLine & _
            " ) " & vbNewLine & _
            " ,TEMfi AS ( " & vbNewLine & _
            " SELECT " & vbNewLine & _
            " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbNewLine & _
            " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, " & vbNewLine & _
            " (CODPRODUCTO)  AS CODIGOBARRA, " & vbNewLine & _
            " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbNewLine & _
            " (CANTIDADNETA) AS CANTIDADNETA, " & vbNewLine & _
            " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbNewLine & _
            " CASE WHEN STOCKDIAS = 0 THEN FLOOR(CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) * PROMEDIODIARIO) " & vbNewLine & _
            "  WHEN ((CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) - STOCKDIAS) * PROMEDIODIARIO)  > 0 THEN FLOOR((CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) - STOCKDIAS) * PROMEDIODIARIO)  " & vbNewLine & _
            " ELSE CEILING((CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) - STOCKDIAS) * PROMEDIODIARIO) " & vbNewLine & _
            " END AS CANTIDADCOMPRA " & vbNewLine & _
            " FROM TEMDOS) " & vbNewLine & _
            " SELECT ROW_NUMBER() OVER(ORDER BY PRODUCTO ASC) AS LINEA,CODPRODUCTO,PRODUCTO,CODSUCURSAL, STOCK AS CANTSTOCK,STOCKDIAS, " & vbNewLine & _
            "	CANTIDADNETA AS CANTIDADVENTA,PROMEDIODIARIO AS PROMCANTIDADVENTA," & vbNewLine & _
            " --CASE WHEN (ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 1 WHEN (ROUND(CANTIDADCOMPRA,1)) = -0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbNewLine & _
            " CASE WHEN ABS(ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbNewLine & _
            " (COSTOULTIMO) AS COSTOULTIMO,(COSTOPROMEDIO) AS COSTOPROMEDIO," & vbNewLine & _
            " CASE WHEN (STOCKDIAS >= CONVERT(NUMERIC(18,4), @PSTOCKTOPE)) AND STOCK>1 THEN 1 ELSE  0 END AS TRANSFERIBLE" & vbNewLine & _
            " FROM TEMfi" & vbNewLine & _
            " UNION ALL" & vbNewLine & _
            "SELECT 0 LINEA,PS.CODPRODUCTO,MAX(PRODUCTO) AS PRODUCTO,PS.CODSUCURSAL, MAX(CANTIDAD) AS CANTSTOCK,0 AS STOCKDIAS, " & vbNewLine & _
            "0 AS CANTIDADVENTA,0 AS PROMCANTIDADVENTA, MAX(CANTIDAD)*-1 CANTIDADPEDIDO," & vbNewLine & _
            "MAX(COSTOULTIMO) AS COSTOULTIMO,MAX(COSTOPROMEDIO) AS COSTOPROMEDIO,1 AS TRANSFERIBLE" & vbNewLine & _
            "FROM TEMFI T, PRODUCTOSUCURSAL PS" & vbNewLine & _
            "WHERE(PS.CODPRODUCTO = T.CODPRODUCTO)" & vbNewLine & _
            "AND PS.CODSUCURSAL=13" & vbNewLine & _
            "AND PS.CANTIDAD>0" & vbNewLine & _
            "GROUP BY PS.CODPRODUCTO,PS.CODSUCURSAL" & vbNewLine & _
            " ORDER BY PRODUCTO,LINEA, CODSUCURSAL "


            ds = New DataTable("DETALLE")

            cmd.Connection = sqlc
            cmd.CommandText = sql2

            dataAdapterDet = New SqlDataAdapter(cmd)

            dataAdapterDet.Fill(ds)

            CantDtos = ds.Rows.Count - 1

            Dim k As Integer
            For k = 0 To CantDtos

                transferible = ds.Rows(k).Item("TRANSFERIBLE")
                cantidad = ds.Rows(k).Item("CANTIDADPEDIDO")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                StockCadena = ds.Rows(k).Item("CANTSTOCK")
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")
                StockDias = ds.Rows(k).Item("STOCKDIAS")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")
                VentaTotal = ds.Rows(k).Item("CANTIDADVENTA")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")
                VentaPromedio = ds.Rows(k).Item("PROMCANTIDADVENTA")
                VentaPromedio = VentaPromedio.Replace(".", "")
                VentaPromedio = VentaPromedio.Replace(",", ".")
                Costo = ds.Rows(k).Item("COSTOULTIMO")
                Costo = Costo.Replace(".", "")
                Costo = Costo.Replace(",", ".")
                Costo_promedio = ds.Rows(k).Item("COSTOPROMEDIO")
                Costo_promedio = Costo_promedio.Replace(".", "")
                Costo_promedio = Costo_promedio.Replace(",", ".")


                If VentaPromedio = "" Then VentaPromedio = 0

                sql = "INSERT INTO ORDENREPOSICIONDETSUCURSAL(CODREPOSICION, CODPRODUCTO,CODSUCURSAL, CANTSTOCK,STOCKDIAS, " &
                "CANTVENTAS, PROMCANTIDADVENTA, CANTPEDIDO,SALDO,ESTADOPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, TRANSFERIBLE) " &
                "VALUES (" & CodigoDevuelto & ", " & ds.Rows(k).Item("CodProducto") & "," & ds.Rows(k).Item("CODSUCURSAL") & ", " & StockCadena & " , " & StockDias & " ," & VentaTotal & ", " & VentaPromedio & ", " & cantidad & "," & cantidad & ",0," & Costo_promedio & ", " & Costo & ", " & ds.Rows(k).Item("LINEA") & ", " & transferible & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            sql2 = ""
            sql2 = " WITH " & vbNewLine &
            " TEM1 AS (" & vbNewLine &
            " SELECT " & vbNewLine &
            " V.CODVENTA, " & vbNewLine &
            " V.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbNewLine &
            " CASE WHEN (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) = 0 THEN 1 " & vbNewLine &
            "      ELSE (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) END AS DIASVENTA, " & vbNewLine &
            " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbNewLine &
            " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbNewLine &
            " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbNewLine &
            " MAX(P.MANEJAVENC) AS MANEJAVENC " & vbNewLine &
            " FROM VENTAS V WITH (NOLOCK), VENTASDETALLE VD WITH (NOLOCK), PRODUCTOS P, SUCURSAL S, " & vbNewLine &
            " FAMILIA F, LINEA LI, RUBRO RU, CLIENTES CL, VENDEDOR VE, IVA I, LABORATORIO LA, PROVEEDOR PV " & vbNewLine &
            " WHERE V.CODSUCURSAL = S.CODSUCURSAL And V.CODVENTA = VD.CODVENTA " & vbNewLine &
            " AND CL.CODCLIENTE = V.CODCLIENTE AND VE.CODVENDEDOR = V.CODVENDEDOR " & vbNewLine &
            " AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CODFAMILIA = F.CODFAMILIA " & vbNewLine &
            " AND P.CODLINEA = LI.CODLINEA AND P.CODRUBRO = RU.CODRUBRO " & vbNewLine &
            " AND I.PORCENTAJEIVA = VD.IVA AND I.CODEMPRESA = V.CODEMPRESA " & vbNewLine &
            " AND V.CODEMPRESA = 1 --AND V.TIPOPRECIO BETWEEN 1 AND 3 " & vbNewLine &
            " AND (V.ESTADO = 0 OR V.ESTADO = 9) " & vbNewLine &
            " AND LA.CODLABORATORIO = P.CODLABORATORIO " & vbNewLine &
            " AND PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbNewLine &
            " AND FECHAVENTA >= @PDESDEFECHAVENTA " & vbNewLine &
            " AND FECHAVENTA <= @PHASTAFECHAVENTA " & vbNewLine &
            " " & condVentas & " " & vbNewLine &
            " --AND S.NUMSUCURSAL='001' " & vbNewLine &
            " GROUP BY V.CODVENTA,V.CODSUCURSAL, P.CODPRODUCTO " & vbNewLine &
            "" & vbNewLine &
            " UNION ALL " & vbNewLine &
            "" & vbNewLine &
            " SELECT " & vbNewLine &
            " D.CODDEVOLUCION CODVENTA, " & vbNewLine &
            " D.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbNewLine &
            " CASE WHEN (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) = 0 THEN 1 " & vbNewLine &
            "	     ELSE (DATEDIFF(DAY,@PDESDEFECHAVENTA, @PHASTAFECHAVENTA)) END AS DIASVENTA, " & vbNewLine &
            " MAX(P.CODPRODUCTO) AS CODPRODUCTO, " & vbNewLine &
            " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, " & vbNewLine &
            " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO, " & vbNewLine &
            " MAX(P.MANEJAVENC) AS MANEJAVENC " & vbNewLine &
            " FROM DEVOLUCION D WITH (NOLOCK) " & vbNewLine &
            " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbNewLine &
            " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbNewLine &
            " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine &
            " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbNewLine &
            " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbNewLine &
            " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbNewLine &
            " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbNewLine &
            " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbNewLine &
            " WHERE FECHADEVOLUCION >= @PDESDEFECHAVENTA " & vbNewLine &
            " AND FECHADEVOLUCION <= @PHASTAFECHAVENTA " & vbNewLine &
            " " & condVentas & " " & vbNewLine &
            " GROUP BY D.CODDEVOLUCION, D.CODSUCURSAL, P.CODPRODUCTO " & vbNewLine &
            " ) " & vbNewLine &
            " , TEM AS ( " & vbNewLine &
            " SELECT " & vbNewLine &
            " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbNewLine &
            " MAX(DIASVENTA)DIASVENTA, " & vbNewLine &
            " T.CODPRODUCTO AS CODPRODUCTO, " & vbNewLine &
            " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, MAX(MANEJAVENC) AS MANEJAVENC, " & vbNewLine &
            " ISNULL((SELECT MAX(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=T.CODPRODUCTO AND PS1.CODSUCURSAL=T.CODSUCURSAL),0) AS STOCK, " & vbNewLine &
            " SUM(T.CANTIDADVENTA) AS CANTIDADVENTA, SUM(T.CANTIDADVENTANETA) AS CANTIDADVENTANETA, " & vbNewLine &
            " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO" & vbNewLine &
            " FROM TEM1 AS T " & vbNewLine &
            " GROUP BY CODSUCURSAL, T.CODPRODUCTO, NROSUCURSAL " & vbNewLine &
            " HAVING SUM(T.CANTIDADVENTANETA) > 0 " & vbNewLine &
            " -- ORDER BY DESPRODUCTO, SUCURSAL " & vbNewLine &
            " ) " & vbNewLine &
            " ,TEMDOS AS ( " & vbNewLine &
            " SELECT " & vbNewLine &
            " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbNewLine &
            " T.CODPRODUCTO AS COD, " & vbNewLine &
            " (T.CODIGOBARRA)  AS CODPRODUCTO, (T.DESPRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC, " & vbNewLine &
            " (T.COSTOULTIMO) AS COSTOULTIMO, (T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbNewLine &
            " (T.CANTIDADVENTANETA) AS CANTIDADNETA, " & vbNewLine &
            " (DIASVENTA)DIASVENTA, " & vbNewLine &
            " (T.STOCK)STOCK, " & vbNewLine &
            " ((T.CANTIDADVENTANETA)/(DIASVENTA))PROMEDIODIARIO, " & vbNewLine &
            " CASE WHEN ((T.CANTIDADVENTANETA)/(DIASVENTA)) <> 0 THEN " & vbNewLine &
            " ((T.STOCK) / ((T.CANTIDADVENTANETA)/(DIASVENTA))) " & vbNewLine &
            " ELSE 0 END AS STOCKDIAS " & vbNewLine &
            " FROM TEM AS T " & vbNewLine &
            " ) " & vbNewLine &
            " ,TEMfi AS ( " & vbNewLine &
            " SELECT " & vbNewLine &
            " CODSUCURSAL, (NROSUCURSAL)NROSUCURSAL, (SUCURSAL)SUCURSAL, " & vbNewLine &
            " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC, " & vbNewLine &
            " (CODPRODUCTO)  AS CODIGOBARRA, " & vbNewLine &
            " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbNewLine &
            " (CANTIDADNETA) AS CANTIDADNETA, " & vbNewLine &
            " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbNewLine &
            " CASE WHEN STOCKDIAS = 0 THEN FLOOR(CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) * PROMEDIODIARIO) " & vbNewLine &
            "  WHEN ((CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) - STOCKDIAS) * PROMEDIODIARIO)  > 0 THEN FLOOR((CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) - STOCKDIAS) * PROMEDIODIARIO)  " & vbNewLine &
            " ELSE CEILING((CONVERT(NUMERIC(18,4), @PSTOCKMANTENER) - STOCKDIAS) * PROMEDIODIARIO) END AS CANTIDADCOMPRA " & vbNewLine &
            " FROM TEMDOS), " & vbNewLine &
            " TEMfi2 AS (" & vbNewLine &
            " SELECT ROW_NUMBER() OVER(ORDER BY PRODUCTO ASC) AS LINEA,CODPRODUCTO, (MANEJAVENC) AS MANEJAVENC," & vbNewLine &
            " CODSUCURSAL, STOCK AS CANTSTOCK,STOCKDIAS, " & vbNewLine &
            "	CANTIDADNETA AS CANTIDADVENTA,PROMEDIODIARIO AS PROMCANTIDADVENTA," & vbNewLine &
            " --CASE WHEN (ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 1 WHEN (ROUND(CANTIDADCOMPRA,1)) = -0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbNewLine &
            " CASE WHEN ABS(ROUND(CANTIDADCOMPRA,1)) = 0.5 THEN 0 ELSE ROUND(CANTIDADCOMPRA,0) END AS CANTIDADPEDIDO, " & vbNewLine &
            " (COSTOULTIMO) AS COSTOULTIMO,(COSTOPROMEDIO) AS COSTOPROMEDIO," & vbNewLine &
            " CASE WHEN (STOCKDIAS >= CONVERT(NUMERIC(18,4), @PSTOCKTOPE)) AND STOCK>1  THEN 1 ELSE  0 END AS TRANSFERIBLE" & vbNewLine &
            " FROM TEMfi " & vbNewLine &
            " ) " & vbNewLine &
            " SELECT MAX(LINEA)LINEA, ISNULL(CONVERT(VARCHAR(10),FECHAVCTO,103),'') AS FECHAVCTO, MAX(RTRIM(PSV.LOTE))LOTE, " & vbNewLine &
            " MAX(T.CODPRODUCTO)CODPRODUCTO, T.CODSUCURSAL," & vbNewLine &
            " MAX(PSV.CANTIDAD) AS CANTIDAD, " & vbNewLine &
            " MAX(CANTSTOCK) AS CANTSTOCK, MAX(STOCKDIAS)STOCKDIAS, " & vbNewLine &
            " MAX(CANTIDADVENTA) AS CANTIDADVENTA, MAX(PROMCANTIDADVENTA) AS PROMCANTIDADVENTA, " & vbNewLine &
            " MAX(CANTIDADPEDIDO) CANTIDADPEDIDO, " & vbNewLine &
            " MAX(COSTOULTIMO) AS COSTOULTIMO, MAX(COSTOPROMEDIO) AS COSTOPROMEDIO, " & vbNewLine &
            " MAX(TRANSFERIBLE)TRANSFERIBLE " & vbNewLine &
            " FROM TEMfi2 T " & vbNewLine &
            " INNER JOIN PRODUCTOSUCURSALVENCIMIENTO PSV ON PSV.CODSUCURSAL = T.CODSUCURSAL AND PSV.CODPRODUCTO = T.CODPRODUCTO " & vbNewLine &
            " WHERE " & vbNewLine &
            " PSV.CANTIDAD > 0 " & vbNewLine &
            " AND T.CANTSTOCK > 0 " & vbNewLine &
            " AND T.CANTIDADVENTA > 0 " & vbNewLine &
            " AND T.CANTIDADPEDIDO <> 0 " & vbNewLine &
            " GROUP BY T.CODPRODUCTO, T.CODSUCURSAL, FECHAVCTO " & vbNewLine &
            " ORDER BY T.CODPRODUCTO, T.CODSUCURSAL, CANTSTOCK, FECHAVCTO "

            ds = New DataTable("DETALLE")

            cmd.Connection = sqlc
            cmd.CommandText = sql2

            dataAdapterDet = New SqlDataAdapter(cmd)

            dataAdapterDet.Fill(ds)

            CantDtos = ds.Rows.Count - 1

            cmd.Parameters.AddWithValue("@PFECHAVCTO", "")
            cmd.Parameters.AddWithValue("@PLOTE", "")

            Dim p As Integer
            For p = 0 To CantDtos

                transferible = ds.Rows(p).Item("TRANSFERIBLE")
                cantidad = ds.Rows(p).Item("CANTIDADPEDIDO")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                StockCadena = ds.Rows(p).Item("CANTSTOCK")
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")
                StockDias = ds.Rows(p).Item("STOCKDIAS")
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")
                VentaTotal = ds.Rows(p).Item("CANTIDADVENTA")
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")
                VentaPromedio = ds.Rows(p).Item("PROMCANTIDADVENTA")
                VentaPromedio = VentaPromedio.Replace(".", "")
                VentaPromedio = VentaPromedio.Replace(",", ".")
                Costo = ds.Rows(p).Item("COSTOULTIMO")
                Costo = Costo.Replace(".", "")
                Costo = Costo.Replace(",", ".")
                Costo_promedio = ds.Rows(p).Item("COSTOPROMEDIO")
                Costo_promedio = Costo_promedio.Replace(".", "")
                Costo_promedio = Costo_promedio.Replace(",", ".")


                If VentaPromedio = "" Then VentaPromedio = 0

                cmd.Parameters("@PFECHAVCTO").Value = "" & ds.Rows(p).Item("FechaVcto")
                cmd.Parameters("@PLOTE").Value = "" & ds.Rows(p).Item("Lote")

                sql = "INSERT INTO ORDENREPOSICIONDETSUCURSALVENC(CODREPOSICION, CODPRODUCTO,CODSUCURSAL, CANTSTOCK,STOCKDIAS, " &
                "CANTVENTAS, PROMCANTIDADVENTA, CANTPEDIDO,SALDO,ESTADOPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, TRANSFERIBLE, FECHAVCTO, LOTE) " &
                "VALUES (" & CodigoDevuelto & ", " & ds.Rows(p).Item("CodProducto") & "," & ds.Rows(p).Item("CODSUCURSAL") & ", " & StockCadena & " , " & StockDias & " ," & VentaTotal & ", " & VentaPromedio & ", " & cantidad & "," & cantidad & ",0," & Costo_promedio & ", " & Costo & ", " & ds.Rows(p).Item("LINEA") & ", " & transferible & ", @PFECHAVCTO, @PLOTE ) "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("ORDEN REPOSICION", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), _
            funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", Comprobante, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), _
            Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString(), "DESDE FECHA : " & desdeFechaVenta & " HASTA FECHA : " & hastaFechaVenta & " ", _
            importe, detalleReposicionPos.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)

            myTrans.Commit()
            Return CodigoDevuelto

        Catch ex As Exception

            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarOrdenReposicion")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try

            Return 0

        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
