Namespace SentInformes
''' <summary>
''' The listings of Informes > Ventas (commissions, discounts) and Estadísticos > Compras: each
''' returns the rows that its report prints, with the screen's range descriptions as columns for
''' the header. The condition comes from the screen (" AND column ..." text over the aliases that
''' each listing names).
''' </summary>
Partial Public Class Informes

    Private Const VentasProducto As String =
        "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
        "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
        "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
        "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
        "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 "

    ''' <summary>
    ''' The products sold in the ranges with each line's commission (its PORCENCOMI of the amount),
    ''' by seller. The condition uses V, S, P, F, L, R, CL and VE; condicionVendedor narrows the
    ''' sellers again when the totals go by seller.
    ''' </summary>
    Public Function InfMovimientoVentaComision(ByVal codMoneda As Object, ByVal moneda As String, ByVal simbolo As String, ByVal decimales As Object,
                                               ByVal desdeSucursal As String, ByVal sucursalDesde As String, ByVal hastaSucursal As String, ByVal sucursalHasta As String,
                                               ByVal desdeProducto As String, ByVal productoDesde As String, ByVal hastaProducto As String, ByVal productoHasta As String,
                                               ByVal desdeCliente As String, ByVal clienteDesde As String, ByVal hastaCliente As String, ByVal clienteHasta As String,
                                               ByVal desdeVendedor As String, ByVal vendedorDesde As String, ByVal hastaVendedor As String, ByVal vendedorHasta As String,
                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal totalPorVendedor As Object, ByVal condicion As String,
                                               ByVal condicionCobro As String, ByVal condicionVendedor As String, ByVal version As Object, ByVal tipoPrecio As Object,
                                               ByVal modalidadPago As Object) As DataSet
        If totalPorVendedor IsNot Nothing AndAlso CBool(totalPorVendedor) Then condicion &= " " & condicionVendedor
        Return Listado("MovimientoVentaComision",
            "SELECT RTRIM(ISNULL(VE.NUMVENDEDOR, '')) AS NUMVENDEDOR, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " &
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, RTRIM(V.NUMVENTA) AS NUMVENTA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(D.CANTIDADVENTA, 0) AS CANTIDAD, ROUND(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0), 2) AS IMPORTE, ISNULL(D.PORCENCOMI, 0) AS PORCENCOMI, " &
            "ROUND(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0) * ISNULL(D.PORCENCOMI, 0) / 100, 2) AS COMISION, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS PRODUCTODESDE, @P3 AS PRODUCTOHASTA, @P4 AS VENDEDORDESDE, @P5 AS VENDEDORHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @P8 AS MONEDA, @EMPRESADES AS EMPRESA " & VentasProducto,
            condicion, "VE.NUMVENDEDOR, V.FECHAVENTA", sucursalDesde, sucursalHasta, productoDesde, productoHasta, vendedorDesde, vendedorHasta, fechaDesde, fechaHasta, moneda)
    End Function

    ''' <summary>
    ''' The products sold in the ranges with a discount: each line's list price, net price and the
    ''' discount between them. The condition uses V, S, P, F, L, R, CL and VE.
    ''' </summary>
    Public Function InfMovimientoVentaDescuento(ByVal codMoneda As Object, ByVal moneda As String, ByVal simbolo As String, ByVal decimales As Object,
                                                ByVal desdeSucursal As String, ByVal sucursalDesde As String, ByVal hastaSucursal As String, ByVal sucursalHasta As String,
                                                ByVal desdeProducto As String, ByVal productoDesde As String, ByVal hastaProducto As String, ByVal productoHasta As String,
                                                ByVal desdeCliente As String, ByVal clienteDesde As String, ByVal hastaCliente As String, ByVal clienteHasta As String,
                                                ByVal desdeVendedor As String, ByVal vendedorDesde As String, ByVal hastaVendedor As String, ByVal vendedorHasta As String,
                                                ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal ventaPedido As Object,
                                                ByVal opcion As Object, ByVal modoBusqueda As Object) As DataSet
        Return Listado("MovimientoVentaDescuento",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, RTRIM(V.NUMVENTA) AS NUMVENTA, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(D.CANTIDADVENTA, 0) AS CANTIDAD, " &
            "ISNULL(D.PRECIOVENTABRUTO, 0) AS PRECIOLISTA, ISNULL(D.PRECIOVENTANETO, 0) AS PRECIO, " &
            "ROUND(ISNULL(D.CANTIDADVENTA, 0) * (ISNULL(D.PRECIOVENTABRUTO, 0) - ISNULL(D.PRECIOVENTANETO, 0)), 2) AS DESCUENTO, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS PRODUCTODESDE, @P3 AS PRODUCTOHASTA, @P4 AS CLIENTEDESDE, @P5 AS CLIENTEHASTA, " &
            "@P6 AS VENDEDORDESDE, @P7 AS VENDEDORHASTA, @P8 AS FECHADESDE, @P9 AS FECHAHASTA, @P10 AS MONEDA, @EMPRESADES AS EMPRESA " &
            VentasProducto & "AND ISNULL(D.PRECIOVENTABRUTO, 0) > ISNULL(D.PRECIOVENTANETO, 0) ",
            condicion, "V.FECHAVENTA, V.NUMVENTA", sucursalDesde, sucursalHasta, productoDesde, productoHasta, clienteDesde, clienteHasta,
            vendedorDesde, vendedorHasta, fechaDesde, fechaHasta, moneda)
    End Function

    ''' <summary>
    ''' Each seller's commission per product: the lines sold (condition over V, S, P and VN) less
    ''' the lines returned (condicionDevolucion over D, the return).
    ''' </summary>
    Public Function InfComisionVendedorPorProducto(ByVal codMoneda As Object, ByVal moneda As String, ByVal simbolo As String, ByVal decimales As Object,
                                                   ByVal desdeSucursal As String, ByVal sucursalDesde As String, ByVal hastaSucursal As String, ByVal sucursalHasta As String,
                                                   ByVal desdeProducto As String, ByVal productoDesde As String, ByVal hastaProducto As String, ByVal productoHasta As String,
                                                   ByVal desdeVendedor As String, ByVal vendedorDesde As String, ByVal hastaVendedor As String, ByVal vendedorHasta As String,
                                                   ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal condicionDevolucion As String,
                                                   ByVal agrupador As Object, ByVal tipoVenta As Object, ByVal modalidad As Object) As DataSet
        Return Listado("ComisionPorProducto",
            "SELECT RTRIM(MAX(ISNULL(VN.NUMVENDEDOR, ''))) AS NUMVENDEDOR, RTRIM(MAX(ISNULL(VN.DESVENDEDOR, ''))) AS VENDEDOR, RTRIM(MAX(P.CODIGOBARRA)) AS CODIGOBARRA, " &
            "RTRIM(MAX(P.DESPRODUCTO)) AS DESPRODUCTO, SUM(X.CANTIDAD) AS CANTIDAD, SUM(X.IMPORTE) AS IMPORTE, SUM(X.IMPORTE * X.PORCENCOMI / 100) AS COMISION, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, @P6 AS MONEDA, @EMPRESADES AS EMPRESA FROM (" &
            "SELECT V.CODVENDEDOR, D.CODPRODUCTO, ISNULL(D.CANTIDADVENTA, 0) AS CANTIDAD, ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0) AS IMPORTE, ISNULL(D.PORCENCOMI, 0) AS PORCENCOMI " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion & " UNION ALL " &
            "SELECT V.CODVENDEDOR, DD.CODPRODUCTO, -ISNULL(DD.CANTIDADDEVUELTA, 0), -ISNULL(DD.CANTIDADDEVUELTA, 0) * ISNULL(DD.PRECIOBRUTO, 0), ISNULL(VD.PORCENCOMI, 0) " &
            "FROM DEVOLUCION D INNER JOIN DEVOLUCIONDETALLE DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION INNER JOIN VENTAS V ON V.CODVENTA = D.CODVENTA " &
            "LEFT JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA AND VD.CODPRODUCTO = DD.CODPRODUCTO " &
            "WHERE D.CODEMPRESA = @EMPRESA AND ISNULL(D.ESTADO, 0) = 0 " & condicionDevolucion &
            ") X INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = X.CODPRODUCTO LEFT JOIN VENDEDOR VN ON VN.CODVENDEDOR = X.CODVENDEDOR GROUP BY X.CODVENDEDOR, X.CODPRODUCTO",
            "", "NUMVENDEDOR, DESPRODUCTO", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, fechaDesde, fechaHasta, moneda)
    End Function

    ''' <summary>
    ''' The lines of the sales returns in force of the ranges. The condition uses D (DEVOLUCION), S,
    ''' P and C (CLIENTES); orden lists the columns to sort by.
    ''' </summary>
    Public Function infMovimientoDevolucion(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal orden As String) As DataSet
        Return Listado("MovimientoDevolucion",
            "SELECT * FROM (SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS TIPOCOMPROBANTE, RTRIM(D.NUMDEVOLUCION) AS NROCOMPROBANTE, " &
            "D.FECHADEVOLUCION, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(DD.CANTIDADDEVUELTA, 0) AS CANTIDAD, ISNULL(DD.PRECIOBRUTO, 0) AS COSTOULTIMO, " &
            "ISNULL(DD.CANTIDADDEVUELTA, 0) * ISNULL(DD.PRECIOBRUTO, 0) AS TOTALDEVOLUCION, @P0 AS FECHADESDE, @P1 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM DEVOLUCION D INNER JOIN DEVOLUCIONDETALLE DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = DD.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL LEFT JOIN CLIENTES C ON C.CODCLIENTE = D.CODCLIENTE " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE D.CODEMPRESA = @EMPRESA AND ISNULL(D.ESTADO, 0) = 0 " & condicion & ") M",
            "", orden, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The lines of the purchase returns of the ranges. The condition uses DC (DEVOLUCIONCOMPRA), S,
    ''' P and PRO (PROVEEDOR); orden lists the columns to sort by.
    ''' </summary>
    Public Function infMovimientoDevolucionCompras(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal orden As String) As DataSet
        Return Listado("MovimientoDevolucionCompras",
            "SELECT * FROM (SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS TIPOCOMPROBANTE, RTRIM(DC.NUMDEVOLUCION) AS NROCOMPROBANTE, " &
            "DC.FECHADEVOLUCION, RTRIM(ISNULL(PRO.NOMBRE, '')) AS PROVEEDOR, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(DD.CANTIDADDEVUELTA, 0) AS CANTIDAD, ISNULL(DD.COSTONETO, 0) AS COSTOUNITARIO, ISNULL(DD.CANTIDADDEVUELTA, 0) * ISNULL(DD.COSTONETO, 0) AS TOTALDEVOLUCION, " &
            "@P0 AS FECHADESDE, @P1 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM DEVOLUCIONCOMPRA DC INNER JOIN DEVOLUCIONCOMPRADETALLE DD ON DD.CODDEVOLUCION = DC.CODDEVOLUCION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = DD.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = DC.CODSUCURSAL LEFT JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = DC.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = DC.CODCOMPROBANTE WHERE DC.CODEMPRESA = @EMPRESA " & condicion & ") M",
            "", orden, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The amounts bought (purchases in force) of each product in each branch and month from
    ''' fechaDesde to fechaHasta (dd/MM/yyyy). The condition uses S, P, F, L, R, CO (COLOR) and
    ''' T (TALLE).
    ''' </summary>
    Public Function infEstadisticoComprasImporte(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("EstadisticoComprasImporte",
            "SELECT RTRIM(MAX(S.DESSUCURSAL)) AS SUCURSAL, RTRIM(MAX(P.CODIGOBARRA)) AS CODIGOBARRA, RTRIM(MAX(P.DESPRODUCTO)) AS DESPRODUCTO, " &
            "YEAR(C.FECHACOMPRA) * 100 + MONTH(C.FECHACOMPRA) AS MES, SUM(ISNULL(D.CANTIDADCOMPRA, 0) * ISNULL(D.COSTOUNITARIO, 0)) AS IMPORTE, " &
            "@P0 AS FECHADESDE, @P1 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN COLOR CO ON CO.NUMCOLOR = P.NUMCOLOR AND CO.CODEMPRESA = P.COL_CODEMPRESA " &
            "LEFT JOIN TALLE T ON T.NUMTALLE = P.NUMTALLE AND T.CODEMPRESA = P.TAL_CODEMPRESA " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 AND C.FECHACOMPRA >= CAST(@P0 AS DATETIME) AND C.FECHACOMPRA < DATEADD(DAY, 1, CAST(@P1 AS DATETIME)) " & condicion &
            " GROUP BY C.CODSUCURSAL, D.CODPRODUCTO, YEAR(C.FECHACOMPRA) * 100 + MONTH(C.FECHACOMPRA)", "", "SUCURSAL, DESPRODUCTO, MES", fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The quantities sold (sales in force) of each product in each branch and month from fechaDesde
    ''' to fechaHasta (dd/MM/yyyy). The condition uses V, S, P, F, L and R.
    ''' </summary>
    Public Function infEstadisticoVentasCantidad(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("EstadisticoVentasCantidad",
            "SELECT RTRIM(MAX(S.DESSUCURSAL)) AS SUCURSAL, RTRIM(MAX(P.CODIGOBARRA)) AS CODIGOBARRA, RTRIM(MAX(P.DESPRODUCTO)) AS DESPRODUCTO, " &
            "YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA) AS MES, SUM(ISNULL(D.CANTIDADVENTA, 0)) AS CANTIDAD, " &
            "@P0 AS FECHADESDE, @P1 AS FECHAHASTA, @EMPRESADES AS EMPRESA " & VentasProducto &
            "AND V.FECHAVENTA >= CAST(@P0 AS DATETIME) AND V.FECHAVENTA < DATEADD(DAY, 1, CAST(@P1 AS DATETIME)) " & condicion &
            " GROUP BY V.CODSUCURSAL, D.CODPRODUCTO, YEAR(V.FECHAVENTA) * 100 + MONTH(V.FECHAVENTA)", "", "SUCURSAL, DESPRODUCTO, MES", fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The quantities bought per product and branch in the range. The condition uses C (COMPRAS)
    ''' and S (SUCURSAL).
    ''' </summary>
    Public Function infEstadisticoComprasCantidad_Dep(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                      ByVal decimales As Object, ByVal condicion As String) As DataSet
        Return Listado("EstadisticoComprasCantidad",
            "SELECT RTRIM(MAX(S.DESSUCURSAL)) AS SUCURSAL, RTRIM(MAX(P.CODIGOBARRA)) AS CODIGOBARRA, RTRIM(MAX(P.DESPRODUCTO)) AS DESPRODUCTO, " &
            "SUM(ISNULL(D.CANTIDADCOMPRA, 0)) AS CANTIDAD, @P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS FECHADESDE, @P3 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 " & condicion &
            " GROUP BY C.CODSUCURSAL, D.CODPRODUCTO", "", "SUCURSAL, CANTIDAD DESC", sucursalDesde, sucursalHasta, fechaDesde, fechaHasta)
    End Function
End Class
End Namespace
