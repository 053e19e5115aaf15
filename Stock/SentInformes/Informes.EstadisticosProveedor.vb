Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the Stock menu's supplier statistics and price variation: the rows for the
''' company of the session, filtered by the condition that each screen builds from its ranges
''' (SQL fragments that begin with AND, on the aliases named in each query). The screen's texts
''' are the report's header columns.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' Variación de Precio: the products of the range (codes desde/hasta, empty for all) bought in
    ''' the dates at more than one unit cost, with their lowest, highest and last cost.
    ''' </summary>
    Public Function infProductosVariacionPrecio(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desdeProducto As String, ByVal hastaProducto As String) As DataSet
        Dim condicion As String = ""
        If desdeProducto.Trim <> "" Then condicion &= "AND P.CODIGOBARRA >= @DESDEPRODUCTO "
        If hastaProducto.Trim <> "" Then condicion &= "AND P.CODIGOBARRA <= @HASTAPRODUCTO "
        Return LlenarInforme("ProductosVariacionPrecio", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "MIN(D.COSTOUNITARIO) AS COSTOMINIMO, MAX(D.COSTOUNITARIO) AS COSTOMAXIMO, ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, " &
            "@FECHADESDE AS FECHADESDE, @FECHAHASTA AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND C.FECHACOMPRA >= CAST(@FECHADESDE AS DATETIME) AND C.FECHACOMPRA < DATEADD(DAY, 1, CAST(@FECHAHASTA AS DATETIME)) " & condicion &
            "GROUP BY P.CODIGOBARRA, P.DESPRODUCTO, P.ULTIMOCOSTO HAVING MIN(D.COSTOUNITARIO) <> MAX(D.COSTOUNITARIO) ORDER BY CODIGO",
            "@FECHADESDE", fechaDesde, "@FECHAHASTA", fechaHasta, "@DESDEPRODUCTO", desdeProducto.Trim, "@HASTAPRODUCTO", hastaProducto.Trim, "@EMPRESADES", empDescripcion)
    End Function

    ''' <summary>
    ''' Estadístico de Compras por Proveedor: the purchases (dates in condicion) summed by supplier and
    ''' product (condicion on PR, P, F, L, R, CT, SCT, MC and S), by quantity (c = 0) or amount
    ''' (c = 1), the largest first when o is 1, else by supplier and product; p = 1 keeps only
    ''' numeric codes (already in condicion).
    ''' </summary>
    Public Function infEstadisticoComprasProveedor(ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String,
                                                   ByVal producto2 As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal producto3 As String, ByVal desRubroDesde As String,
                                                   ByVal desRubroHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desCategoriaDesde As String, ByVal desCategoriaHasta As String,
                                                   ByVal desSubCategoriaDesde As String, ByVal desSubCategoriaHasta As String, ByVal desMarcaDesde As String, ByVal desMarcaHasta As String,
                                                   ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String, ByVal moneda As String, ByVal decimales As Integer,
                                                   ByVal condicion As String, ByVal p As Byte, ByVal c As Byte, ByVal o As Byte, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String) As DataSet
        Return Estadistico("EstadisticoComprasProveedor", "D.CANTIDADCOMPRA", "D.CANTIDADCOMPRA * D.COSTOUNITARIO",
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "WHERE C.CODEMPRESA = @EMPRESA ",
            condicion, c, o, fechaDesde, fechaHasta, desMoneda, desProveedorDesde, desProveedorHasta, desSucursalDesde, desSucursalHasta)
    End Function

    ''' <summary>
    ''' Estadístico de Ventas por Proveedor: the sales of the dates summed by the product's supplier
    ''' and the product, as the purchases' statistic: tipoResultado 0 quantity, else amount;
    ''' tipoOrden 1 the largest first.
    ''' </summary>
    Public Function infEstadisticoVentasProveedor(ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal producto1 As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String,
                                                  ByVal producto2 As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal producto3 As String, ByVal desRubroDesde As String,
                                                  ByVal desRubroHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desCategoriaDesde As String, ByVal desCategoriaHasta As String,
                                                  ByVal desSubCategoriaDesde As String, ByVal desSubCategoriaHasta As String, ByVal desMarcaDesde As String, ByVal desMarcaHasta As String,
                                                  ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String, ByVal moneda As String, ByVal decimales As Integer,
                                                  ByVal condicion As String, ByVal tipoResultado As Byte, ByVal tipoOrden As Byte, ByVal tipoImporte As Byte, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String) As DataSet
        Return Estadistico("EstadisticoVentasProveedor", "D.CANTIDADVENTA", "D.CANTIDADVENTA * D.PRECIOVENTABRUTO",
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " &
            "WHERE V.CODEMPRESA = @EMPRESA ",
            condicion, tipoResultado, tipoOrden, fechaDesde, fechaHasta, desMoneda, desProveedorDesde, desProveedorHasta, desSucursalDesde, desSucursalHasta)
    End Function

    ''' <summary>
    ''' Stock Valorizado por Compras: the stock of each branch (condicion on P, F, L, R, CP, SC, MC, UM
    ''' and PL, condicionSucursal on S) of the products bought in the purchase dates (either end may be
    ''' empty), valued at their last or average cost (tipoCosto) to the currency's decimals; stockCero
    ''' keeps the products with no stock, resumen sums by branch. The texts are the report's header.
    ''' </summary>
    Public Function InfStockValorizadoConOpcionesPorCompra(ByVal fecha As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal desFamiliaDesde As String,
                                                           ByVal desFamiliaHasta As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal desRubroDesde As String,
                                                           ByVal desRubroHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desCategoriaDesde As String,
                                                           ByVal desCategoriaHasta As String, ByVal desSubCategoriaDesde As String, ByVal desSubCategoriaHasta As String, ByVal desMarcaDesde As String,
                                                           ByVal desMarcaHasta As String, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desMedidaDesde As String,
                                                           ByVal desMedidaHasta As String, ByVal desMoneda As String, ByVal titulo As Byte, ByVal moneda As Object, ByVal decimales As Integer,
                                                           ByVal stockCero As Boolean, ByVal tipo As Byte, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String,
                                                           ByVal condicion As String, ByVal condicionSucursal As String, ByVal orden As String, ByVal resumen As Boolean, ByVal conCosto As Boolean,
                                                           ByVal monedaCosto As Byte, ByVal asc As Byte, ByVal codPollito As Object, ByVal codPollo As Object,
                                                           ByVal compraDesde As String, ByVal compraHasta As String, ByVal tipoCosto As String) As DataSet
        Dim compras As String = "SELECT 1 FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA WHERE D.CODPRODUCTO = P.CODPRODUCTO AND C.CODEMPRESA = @EMPRESA"
        If compraDesde <> "" Then compras &= " AND C.FECHACOMPRA >= CAST(@COMPRADESDE AS DATETIME)"
        If compraHasta <> "" Then compras &= " AND C.FECHACOMPRA < DATEADD(DAY, 1, CAST(@COMPRAHASTA AS DATETIME))"
        Dim costo As String = "ROUND(ISNULL(P." & If(tipoCosto = "COSTOPP", "COSTOPP", "ULTIMOCOSTO") & ", 0), @DECIMALES)"
        Dim desde As String = "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "LEFT JOIN CATEGORIAPRODUCTO CP ON CP.CODCATEGORIA = P.CODCATEGORIA LEFT JOIN SUBCATEGORIAPRODUCTO SC ON SC.CODSUBCATEGORIA = P.CODSUBCATEGORIA " &
            "LEFT JOIN MARCA MC ON MC.CODMARCA = P.CODMARCA LEFT JOIN UNIDADMEDIDA UM ON UM.CODMEDIDA = P.CODMEDIDA LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = P.CUENTAMERCADERIA " &
            "WHERE P.CODEMPRESA = @EMPRESA AND EXISTS (" & compras & ") " & If(stockCero, "", "AND ISNULL(PS.CANTIDAD, 0) <> 0 ") & condicion & condicionSucursal
        Dim consulta As String
        If resumen Then
            consulta = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, SUM(ISNULL(PS.CANTIDAD, 0)) AS EXISTENCIA, SUM(ISNULL(PS.CANTIDAD, 0) * " & costo & ") AS TOTAL " &
                desde & " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL ORDER BY S.NUMSUCURSAL"
        Else
            consulta = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RIGHT(REPLICATE('0', 20) + RTRIM(P.CODIGOBARRA), 20) AS CODIGOBARRAORDEN, " &
                "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(RTRIM(PL.DESPLANCUENTA), '') AS CUENTA, ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, " & costo & " AS COSTO, " &
                "ISNULL(PS.CANTIDAD, 0) * " & costo & " AS TOTAL " & desde & Ordenado("S.NUMSUCURSAL", orden)
        End If
        Return LlenarInforme("StockValorizado", consulta, "@DECIMALES", decimales, "@COMPRADESDE", compraDesde, "@COMPRAHASTA", compraHasta)
    End Function

    ''' <summary>
    ''' Control de Carga de Remisión: the lines of the sales of the ranges (condiciones on S, V, T,
    ''' CL, VE, Z and M, ending in the screen's ORDER BY on NUMSUCURSAL, NUMERO and LINEANUMERO),
    ''' in the report currency; the texts are the report's header.
    ''' </summary>
    Public Function infControlCargaVentas(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                          ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                          ByVal comprobanteDesde As String, ByVal desComprobanteDesde As String, ByVal comprobanteHasta As String, ByVal desComprobanteHasta As String,
                                          ByVal clienteDesde As String, ByVal desClienteDesde As String, ByVal clienteHasta As String, ByVal desClienteHasta As String,
                                          ByVal vendedorDesde As String, ByVal desVendedorDesde As String, ByVal vendedorHasta As String, ByVal desVendedorHasta As String,
                                          ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal zonaDesde As String, ByVal desZonaDesde As String,
                                          ByVal zonaHasta As String, ByVal desZonaHasta As String, ByVal monedaDesde As String, ByVal desMonedaDesde As String,
                                          ByVal monedaHasta As String, ByVal desMonedaHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                          ByVal condiciones As String, ByVal canAutoriza As Byte, ByVal discriminaIva As Byte, ByVal tipoPrecio As Byte,
                                          ByVal modalidadPago As Byte, ByVal orden As String) As DataSet
        Dim precio As String = EnMoneda("ISNULL(D.PRECIOVENTABRUTO, 0)", "V")
        Return LlenarInforme("ControlCargaVentas", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(V.NUMVENTA) AS NUMERO, D.LINEANUMERO, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS COMPROBANTE, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, CONVERT(VARCHAR(10), V.FECHAENTREGA, 103) AS FECHAENTREGA, " &
            "ISNULL(CL.NUMCLIENTE, '') AS NUMCLIENTE, ISNULL(RTRIM(CL.NOMBRE), '') AS CLIENTE, ISNULL(VE.NUMVENDEDOR, '') AS NUMVENDEDOR, ISNULL(Z.NUMZONA, '') AS NUMZONA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, D.CANTIDADVENTA AS CANTIDAD, " & precio & " AS PRECIO, D.CANTIDADVENTA * " & precio & " AS TOTAL, " &
            "@DESMONEDA AS MONEDA, @FECHADESDE AS FECHADESDE, @FECHAHASTA AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "LEFT JOIN ZONA Z ON Z.CODZONA = CL.CODZONA LEFT JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA " &
            "WHERE V.CODEMPRESA = @EMPRESA " & condiciones,
            ConMoneda(moneda, cotizacion, decimales, "@DESMONEDA", desMoneda, "@FECHADESDE", fechaDesde, "@FECHAHASTA", fechaHasta, "@EMPRESADES", empDescripcion))
    End Function

    Private Function Estadistico(ByVal tabla As String, ByVal cantidad As String, ByVal importe As String, ByVal desde As String, ByVal condicion As String,
                                 ByVal resultado As Byte, ByVal mayores As Byte, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMoneda As String,
                                 ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String) As DataSet
        Dim valor As String = If(resultado = 0, "SUM(" & cantidad & ")", "SUM(" & importe & ")")
        Return LlenarInforme(tabla, "SELECT PR.NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) + ' ' + RTRIM(ISNULL(PR.APELLIDO, '')) AS PROVEEDOR, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, SUM(" & cantidad & ") AS CANTIDAD, SUM(" & importe & ") AS IMPORTE, " & valor & " AS VALOR, " &
            "@FECHADESDE AS FECHADESDE, @FECHAHASTA AS FECHAHASTA, @MONEDA AS MONEDA, @DESDEPROVEEDOR AS DESDEPROVEEDOR, @HASTAPROVEEDOR AS HASTAPROVEEDOR, " &
            "@DESDESUCURSAL AS DESDESUCURSAL, @HASTASUCURSAL AS HASTASUCURSAL, @EMPRESADES AS EMPRESA " & desde &
            "AND P.CODEMPRESA = @EMPRESA " & condicion &
            "GROUP BY PR.NUMPROVEEDOR, PR.NOMBRE, PR.APELLIDO, P.CODIGOBARRA, P.DESPRODUCTO ORDER BY " & If(mayores = 1, "VALOR DESC", "PR.NUMPROVEEDOR, CODIGO"),
            "@FECHADESDE", fechaDesde, "@FECHAHASTA", fechaHasta, "@MONEDA", desMoneda, "@DESDEPROVEEDOR", desProveedorDesde, "@HASTAPROVEEDOR", desProveedorHasta,
            "@DESDESUCURSAL", desSucursalDesde, "@HASTASUCURSAL", desSucursalHasta, "@EMPRESADES", empDescripcion)
    End Function
End Class
End Namespace
