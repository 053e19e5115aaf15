Imports System.Data.SqlClient

Partial Public Class Reposicion

#Region "Reposicion"


#Region "Positivo"
    Public Function ReposicionPositivo(ByVal FechaVentaDesde As String, ByVal FechaVentaHasta As String, ByVal diasStockMantener As String, ByVal condVentas As String) As DataTable
        ser.Abrir(sqlc)
        dtVentas.Rows.Clear()
        sql = ""
        sql = " WITH " & vbCrLf & _
              " TEM1 AS (" & vbCrLf & _
              " SELECT " & vbCrLf & _
              " V.CODVENTA, " & vbCrLf & _
              " S.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf & _
              " CASE WHEN (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) = 0 THEN 1 " & vbCrLf & _
              "      ELSE (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) END AS DIASVENTA, " & vbCrLf & _
              " MAX(P.CODPRODUCTO) AS CODPRODUCTO, ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=P.CODPRODUCTO AND PS1.CANTIDAD>1 AND PS1.codsucursal NOT IN (2,19,20)),0) STOCK, " & vbCrLf & _
              " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
              " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf & _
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
              " AND PV.CODPROVEEDOR = P.CODPROVEEDOR  AND P.STOCKPAQUETE=1 AND P.CODRUBRO<>11 " & vbCrLf & _
              " AND FECHAVENTA >= '" & FechaVentaDesde & _
              "' " & vbCrLf & _
              " AND FECHAVENTA <= '" & FechaVentaHasta & _
              "' " & vbCrLf & _
              " " & condVentas & _
              " " & vbCrLf & _
              " --AND S.NUMSUCURSAL='001' " & vbCrLf & _
              " GROUP BY V.CODVENTA,S.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf & _
              "" & vbCrLf & _
              " UNION ALL " & vbCrLf & _
              "" & vbCrLf & _
              " SELECT " & vbCrLf & _
              " D.CODDEVOLUCION CODVENTA, " & vbCrLf & _
              " S.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf & _
              " CASE WHEN (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) = 0 THEN 1 " & vbCrLf & _
              "	     ELSE (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) END AS DIASVENTA, " & vbCrLf & _
              " MAX(P.CODPRODUCTO) AS CODPRODUCTO, ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=P.CODPRODUCTO AND PS1.CANTIDAD>1 AND PS1.codsucursal NOT IN (2,19,20)),0) STOCK, " & vbCrLf & _
              " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
              " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf & _
              " FROM DEVOLUCION D WITH (NOLOCK) " & vbCrLf & _
              " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
              " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbCrLf & _
              " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
              " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbCrLf & _
              " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbCrLf & _
              " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbCrLf & _
              " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf & _
              " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
              " WHERE FECHADEVOLUCION >= '" & FechaVentaDesde & _
              "' " & vbCrLf & _
              " AND FECHADEVOLUCION <= '" & FechaVentaHasta & _
              "' " & vbCrLf & _
              " AND P.STOCKPAQUETE=1  AND P.CODRUBRO<>11 " & condVentas & " " & vbCrLf & _
              " GROUP BY D.CODDEVOLUCION, S.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf & _
              " ) " & vbCrLf & _
              " , TEM AS ( " & vbCrLf & _
              " SELECT " & vbCrLf & _
              " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbCrLf & _
              " MAX(DIASVENTA)DIASVENTA, " & vbCrLf & _
              " T.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
              " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, MAX(MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
              " MAX(STOCK) AS STOCK, " & vbCrLf & _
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
              " T.CODPRODUCTO AS COD, " & vbCrLf & _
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
              " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC, " & vbCrLf & _
              " (CODPRODUCTO)  AS CODIGOBARRA, " & vbCrLf & _
              " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf & _
              " (CANTIDADNETA) AS CANTIDADNETA, " & vbCrLf & _
              " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbCrLf & _
              " CASE WHEN STOCKDIAS = 0 THEN (@diasStockMantener * PROMEDIODIARIO) " & vbCrLf & _
              " ELSE (@diasStockMantener - STOCKDIAS)*PROMEDIODIARIO " & vbCrLf & _
              " END AS CANTIDADCOMPRA " & vbCrLf & _
              " FROM TEMDOS) " & vbCrLf & _
              " ,TEMFI2 as (" & vbCrLf & _
              " SELECT MAX(PRODUCTO) As PRODUCTO," & vbCrLf & _
              " (CODPRODUCTO) As CODPRODUCTO,(CODIGOBARRA) As CODIGOBARRA, MAX(ISNULL(MANEJAVENC,0)) AS MANEJAVENC, " & vbCrLf & _
              " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf & _
              " SUM(CANTIDADNETA) As CANTIDADNETA," & vbCrLf & _
              " MAX(DIASVENTA)DIASVENTA, MAX(STOCK)STOCK," & vbCrLf & _
              " (SUM(CANTIDADNETA)/MAX(DIASVENTA))PROMEDIOVTA," & vbCrLf & _
              " CASE WHEN (SUM(CANTIDADNETA)/MAX(DIASVENTA)) <> 0 THEN" & vbCrLf & _
              "      (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA)))" & vbCrLf & _
              "      ELSE 0 END AS STOCKDias," & vbCrLf & _
              " CASE WHEN  (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA))) = 0" & vbCrLf & _
              "      THEN CEILING(@diasStockMantener * (SUM(CANTIDADNETA)/MAX(DIASVENTA)))" & vbCrLf & _
              "      ELSE CEILING(@diasStockMantener - (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA)))) * (SUM(CANTIDADNETA)/MAX(DIASVENTA))" & vbCrLf & _
              "      END AS CANTIDADCOMPRA" & vbCrLf & _
              " FROM temfi t" & vbCrLf & _
              " GROUP BY CODPRODUCTO, CODIGOBARRA )" & vbCrLf & _
              " SELECT 0 AS ELIMINAR, * FROM TEMFI2" & vbCrLf & _
              " WHERE ROUND(CANTIDADCOMPRA,2) > 0" & vbCrLf & _
              " ORDER BY PRODUCTO "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametroNumerico("@diasStockMantener", diasStockMantener)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtVentas)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtVentas

    End Function
#End Region

#Region "Positivo PRUEB"
    Public Function ReposicionPositivoPRUEB(ByVal FechaVentaDesde As String, ByVal FechaVentaHasta As String, ByVal diasStockMantener As String, ByVal condVentas As String) As DataTable
        ser.Abrir(sqlc)
        dtVentas.Rows.Clear()
        sql = ""
        sql = " WITH " & vbCrLf & _
              " TEM1 AS (" & vbCrLf & _
              " SELECT " & vbCrLf & _
              " V.CODVENTA, " & vbCrLf & _
              " S.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf & _
              " CASE WHEN (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) = 0 THEN 1 " & vbCrLf & _
              "      ELSE (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) END AS DIASVENTA, " & vbCrLf & _
              " MAX(P.CODPRODUCTO) AS CODPRODUCTO, ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=P.CODPRODUCTO AND PS1.CANTIDAD>1 AND PS1.codsucursal NOT IN (19,20)),0) STOCK, " & vbCrLf & _
              " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
              " SUM(VD.CANTIDADVENTA) CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(VD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(VD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf & _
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
              " AND FECHAVENTA >= '" & FechaVentaDesde & _
              "' " & vbCrLf & _
              " AND FECHAVENTA <= '" & FechaVentaHasta & _
              "' " & vbCrLf & _
              " " & condVentas & _
              " " & vbCrLf & _
              " --AND S.NUMSUCURSAL='001' " & vbCrLf & _
              " GROUP BY V.CODVENTA,S.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf & _
              "" & vbCrLf & _
              " UNION ALL " & vbCrLf & _
              "" & vbCrLf & _
              " SELECT " & vbCrLf & _
              " D.CODDEVOLUCION CODVENTA, " & vbCrLf & _
              " S.CODSUCURSAL, MAX(S.DESSUCURSAL) AS SUCURSAL, MAX(S.NUMSUCURSAL) AS NROSUCURSAL, " & vbCrLf & _
              " CASE WHEN (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) = 0 THEN 1 " & vbCrLf & _
              "	     ELSE (DATEDIFF(DAY,'" & FechaVentaDesde & "', '" & FechaVentaHasta & "')) END AS DIASVENTA, " & vbCrLf & _
              " MAX(P.CODPRODUCTO) AS CODPRODUCTO, ISNULL((SELECT SUM(PS1.CANTIDAD)FROM PRODUCTOSUCURSAL PS1 WHERE PS1.CODPRODUCTO=P.CODPRODUCTO AND PS1.CANTIDAD>1 AND PS1.codsucursal NOT IN (19,20)),0) STOCK, " & vbCrLf & _
              " MAX(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, MAX(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO, MAX(P.MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
              " SUM(DD.CANTIDADDEVUELTA)*-1 AS CANTIDADVENTANETA, 0 AS CANTIDADVENTA, /*MAX(DD.COSTOULTIMO)*/ MAX(ISNULL(P.ULTIMOCOSTO,0)) AS COSTOULTIMO, /*MAX(DD.COSTOPROMEDIO)*/ MAX(ISNULL(P.COSTOPP,0)) AS COSTOPROMEDIO " & vbCrLf & _
              " FROM DEVOLUCION D WITH (NOLOCK) " & vbCrLf & _
              " INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
              " INNER JOIN DEVOLUCIONDETALLE DD WITH (NOLOCK) ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & vbCrLf & _
              " INNER JOIN PRODUCTOS P WITH (NOLOCK) ON DD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
              " LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & vbCrLf & _
              " LEFT OUTER JOIN LINEA LI ON P.CODLINEA = LI.CODLINEA " & vbCrLf & _
              " LEFT OUTER JOIN RUBRO RU ON P.CODRUBRO = RU.CODRUBRO " & vbCrLf & _
              " INNER JOIN LABORATORIO LA ON LA.CODLABORATORIO = P.CODLABORATORIO " & vbCrLf & _
              " INNER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
              " WHERE FECHADEVOLUCION >= '" & FechaVentaDesde & _
              "' " & vbCrLf & _
              " AND FECHADEVOLUCION <= '" & FechaVentaHasta & _
              "' " & vbCrLf & _
              " " & condVentas & " " & vbCrLf & _
              " GROUP BY D.CODDEVOLUCION, S.CODSUCURSAL, P.CODPRODUCTO " & vbCrLf & _
              " ) " & vbCrLf & _
              " , TEM AS ( " & vbCrLf & _
              " SELECT " & vbCrLf & _
              " CODSUCURSAL, MAX(NROSUCURSAL)NROSUCURSAL, MAX(SUCURSAL)SUCURSAL, " & vbCrLf & _
              " MAX(DIASVENTA)DIASVENTA, " & vbCrLf & _
              " T.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
              " MAX(T.CODIGOBARRA) AS CODIGOBARRA, MAX(T.DESPRODUCTO) AS DESPRODUCTO, MAX(MANEJAVENC) AS MANEJAVENC, " & vbCrLf & _
              " MAX(STOCK) AS STOCK, " & vbCrLf & _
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
              " T.CODPRODUCTO AS COD, " & vbCrLf & _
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
              " COD AS CODPRODUCTO, (PRODUCTO) AS PRODUCTO, MANEJAVENC AS MANEJAVENC, " & vbCrLf & _
              " (CODPRODUCTO)  AS CODIGOBARRA, " & vbCrLf & _
              " (COSTOULTIMO) AS COSTOULTIMO, (COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf & _
              " (CANTIDADNETA) AS CANTIDADNETA, " & vbCrLf & _
              " (DIASVENTA)DIASVENTA, (STOCK)STOCK, PROMEDIODIARIO, STOCKDIAS, " & vbCrLf & _
              " CASE WHEN STOCKDIAS = 0 THEN (@diasStockMantener * PROMEDIODIARIO) " & vbCrLf & _
              " ELSE (@diasStockMantener - STOCKDIAS)*PROMEDIODIARIO " & vbCrLf & _
              " END AS CANTIDADCOMPRA " & vbCrLf & _
              " FROM TEMDOS) " & vbCrLf & _
              " ,TEMFI2 as (" & vbCrLf & _
              " SELECT MAX(PRODUCTO) As PRODUCTO," & vbCrLf & _
              " (CODPRODUCTO) As CODPRODUCTO,(CODIGOBARRA) As CODIGOBARRA, MAX(ISNULL(MANEJAVENC,0)) AS MANEJAVENC, " & vbCrLf & _
              " MAX(T.COSTOULTIMO) AS COSTOULTIMO, MAX(T.COSTOPROMEDIO) AS COSTOPROMEDIO," & vbCrLf & _
              " SUM(CANTIDADNETA) As CANTIDADNETA," & vbCrLf & _
              " MAX(DIASVENTA)DIASVENTA, MAX(STOCK)STOCK," & vbCrLf & _
              " (SUM(CANTIDADNETA)/MAX(DIASVENTA))PROMEDIOVTA," & vbCrLf & _
              " CASE WHEN (SUM(CANTIDADNETA)/MAX(DIASVENTA)) <> 0 THEN" & vbCrLf & _
              "      (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA)))" & vbCrLf & _
              "      ELSE 0 END AS STOCKDias," & vbCrLf & _
              " CASE WHEN  (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA))) = 0 THEN" & vbCrLf & _
              "      CEILING (@diasStockMantener * (SUM(CANTIDADNETA)/MAX(DIASVENTA)))" & vbCrLf & _
              "      WHEN  (@diasStockMantener - (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA))) ) * (SUM(CANTIDADNETA)/MAX(DIASVENTA)) > 0" & vbCrLf & _
              "      THEN  FLOOR(@diasStockMantener - (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA))) ) * (SUM(CANTIDADNETA)/MAX(DIASVENTA))" & vbCrLf & _
              "      ELSE CEILING(@diasStockMantener - (MAX(T.STOCK) / ( SUM(CANTIDADNETA)/MAX(DIASVENTA))) ) * (SUM(CANTIDADNETA)/MAX(DIASVENTA))" & vbCrLf & _
              "      END AS CANTIDADCOMPRA" & vbCrLf & _
              " FROM temfi t" & vbCrLf & _
              " GROUP BY CODPRODUCTO, CODIGOBARRA )" & vbCrLf & _
              " SELECT 0 AS ELIMINAR, * FROM TEMFI2" & vbCrLf & _
              " WHERE ROUND(CANTIDADCOMPRA,2) > 0" & vbCrLf & _
              " ORDER BY PRODUCTO "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            AgregarParametroNumerico("@diasStockMantener", diasStockMantener)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtVentas)

        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtVentas

    End Function
#End Region

#End Region

End Class
