Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The stock reports of the Informes menu (products, adjustments, inventory, transfers, purchase
''' orders and purchases): the rows of each report for the company of the session, filtered by the
''' condition that its screen builds from its ranges (SQL fragments that begin with AND, on the
''' aliases named in each query) and sorted by the screen's order. Amounts are given in the
''' report's currency; the screen's texts are the report's header columns.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The count sheet of Toma de Inventario: the products of the ranges (P, F, L, R) with their
    ''' stock over all branches and an empty COUNTED column; cortes 1-3 group them by family, line
    ''' and group before the screen's order (CODIGO, ORDENCODIGO, DESCRIPCION, ORDENFECHAINGRESO).
    ''' </summary>
    Public Function infTomaInventario(ByVal desdeFamilia As String, ByVal hastaFamilia As String, ByVal producto1 As String, ByVal desdeLinea As String, ByVal hastaLinea As String,
                                      ByVal producto2 As String, ByVal desdeRubro As String, ByVal hastaRubro As String, ByVal producto3 As String, ByVal desdeProducto As String,
                                      ByVal hastaProducto As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal titulo As Byte, ByVal condicion As String,
                                      ByVal orden As String, ByVal tipo As Integer, ByVal corte1 As Byte, ByVal corte2 As Byte, ByVal corte3 As Byte) As DataSet
        Dim cortes As New List(Of String)
        If corte1 = 1 Then cortes.Add("NUMFAMILIA")
        If corte2 = 1 Then cortes.Add("NUMLINEA")
        If corte3 = 1 Then cortes.Add("NUMRUBRO")
        If cortes.Count = 0 Then cortes.Add(If(tipo = 1, "ORDENCODIGO", "CODIGO"))
        Return LlenarInforme("TomaInventario", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RIGHT(REPLICATE('0', 20) + RTRIM(P.CODIGOBARRA), 20) AS ORDENCODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, P.FECHAINGRESO AS ORDENFECHAINGRESO, CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO, " &
            "ISNULL(F.NUMFAMILIA, '') AS NUMFAMILIA, ISNULL(RTRIM(F.DESFAMILIA), '') AS DESFAMILIA, ISNULL(L.NUMLINEA, '') AS NUMLINEA, ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, " &
            "ISNULL(R.NUMRUBRO, '') AS NUMRUBRO, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, ISNULL(RTRIM(UM.DESMEDIDA), '') AS UNIDAD, " &
            "ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO), 0) AS EXISTENCIA, '' AS CONTADO " &
            "FROM PRODUCTOS P LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN UNIDADMEDIDA UM ON UM.CODMEDIDA = P.CODMEDIDA " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion & Ordenado(String.Join(", ", cortes), orden),
            "PRODUCTO1", producto1, "PRODUCTO2", producto2, "PRODUCTO3", producto3, "DESDEFAMILIA", desdeFamilia, "HASTAFAMILIA", hastaFamilia,
            "DESDELINEA", desdeLinea, "HASTALINEA", hastaLinea, "DESDERUBRO", desdeRubro, "HASTARUBRO", hastaRubro, "DESDEPRODUCTO", desdeProducto,
            "HASTAPRODUCTO", hastaProducto, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", titulo, "CORTE1", corte1, "CORTE2", corte2, "CORTE3", corte3)
    End Function

    ''' <summary>
    ''' Lista de Precios de Venta: table Ventas holds each product sold in the ranges (condicion on
    ''' S, P, PRO and the sale V) with the quantity, the lowest, highest and average unit price;
    ''' table Compras the same product's purchases (condicionCompra on S, P, PRO and the purchase C)
    ''' with the quantity and the product's last cost. tipo 1 sorts by description, else by code.
    ''' </summary>
    Public Function InfListaPrecioVenta(ByVal desdeSucursal As String, ByVal desSucursalDesde As String, ByVal hastaSucursal As String, ByVal desSucursalHasta As String,
                                        ByVal desdeProducto As String, ByVal desProductoDesde As String, ByVal hastaProducto As String, ByVal desProductoHasta As String,
                                        ByVal desdeProveedor As String, ByVal desProveedorDesde As String, ByVal hastaProveedor As String, ByVal desProveedorHasta As String,
                                        ByVal desdeLaboratorio As String, ByVal desLaboratorioDesde As String, ByVal hastaLaboratorio As String, ByVal desLaboratorioHasta As String,
                                        ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal condicionCompra As String,
                                        ByVal titulo As Byte, ByVal tipo As Byte, ByVal opcion1 As Byte, ByVal opcion2 As Byte) As DataSet
        Dim orden As String = If(tipo = 1, " ORDER BY DESCRIPCION", " ORDER BY CODIGO")
        Dim producto As String = "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, ISNULL(PRO.NUMPROVEEDOR, '') AS NUMPROVEEDOR, " &
            "ISNULL(RTRIM(PRO.NOMBRE), '') AS PROVEEDOR, "
        Dim ds As DataSet = LlenarInforme("Ventas", "SELECT " & producto & "SUM(D.CANTIDADVENTA) AS CANTIDAD, MIN(D.PRECIOVENTABRUTO) AS PRECIOMINIMO, " &
            "MAX(D.PRECIOVENTABRUTO) AS PRECIOMAXIMO, SUM(D.CANTIDADVENTA * D.PRECIOVENTABRUTO) / NULLIF(SUM(D.CANTIDADVENTA), 0) AS PRECIOPROMEDIO " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = P.CODPROVEEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA " & condicion & " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO, PRO.NUMPROVEEDOR, PRO.NOMBRE" & orden,
            "DESDESUCURSAL", (desdeSucursal & " " & desSucursalDesde).Trim, "HASTASUCURSAL", (hastaSucursal & " " & desSucursalHasta).Trim,
            "DESDEPRODUCTO", (desdeProducto & " " & desProductoDesde).Trim, "HASTAPRODUCTO", (hastaProducto & " " & desProductoHasta).Trim,
            "DESDEPROVEEDOR", (desdeProveedor & " " & desProveedorDesde).Trim, "HASTAPROVEEDOR", (hastaProveedor & " " & desProveedorHasta).Trim,
            "DESDELABORATORIO", (desdeLaboratorio & " " & desLaboratorioDesde).Trim, "HASTALABORATORIO", (hastaLaboratorio & " " & desLaboratorioHasta).Trim,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", titulo)
        ds.Merge(LlenarInforme("Compras", "SELECT " & producto & "SUM(D.CANTIDADCOMPRA) AS CANTIDAD, ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = P.CODPROVEEDOR " &
            "WHERE C.CODEMPRESA = @EMPRESA " & condicionCompra & " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO, PRO.NUMPROVEEDOR, PRO.NOMBRE, P.ULTIMOCOSTO" & orden))
        Return ds
    End Function

    ''' <summary>
    ''' Diferencia de Inventario: the lines of the adjustments of the branch and dates (condiciones on
    ''' S and A), the surplus (MAS) positive and the shortage negative, valued at the unit (last)
    ''' cost or, with costoPromedio 1, at the average cost; orden 1 sorts by description, else by code.
    ''' </summary>
    Public Function infRangoAjusteInventario(ByVal desSucursal As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String,
                                             ByVal titulo As Byte, ByVal orden As Byte, ByVal costoPromedio As Byte) As DataSet
        Dim costo As String = If(costoPromedio = 1, "ISNULL(D.COSTOPROMEDIO, 0)", "ISNULL(D.COSTOULTIMO, 0)")
        Dim cantidad As String = "CASE WHEN A.TIPOAJUSTE = 1 THEN D.CANTIDADAJUSTE ELSE -D.CANTIDADAJUSTE END"
        Return LlenarInforme("AjusteInventario", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(A.NUMAJUSTE) AS NROAJUSTE, " &
            "CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            cantidad & " AS DIFERENCIA, " & costo & " AS COSTO, " & cantidad & " * " & costo & " AS TOTAL " &
            "FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL WHERE A.CODEMPRESA = @EMPRESA " & condiciones &
            If(orden = 1, " ORDER BY S.NUMSUCURSAL, DESCRIPCION", " ORDER BY S.NUMSUCURSAL, CODIGO"),
            "SUCURSAL", desSucursal, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TITULO", titulo)
    End Function

    ''' <summary>
    ''' Resumen de IVA de compras: the purchases of the ranges (condiciones on C, PRO and S) with
    ''' their supplier, voucher, exempt and taxed amounts, VAT and total, by date.
    ''' </summary>
    Public Function infComprasIVA(ByVal codEmpresa As Long, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal fechaDesde As String,
                                  ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme("ComprasIVA", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, PRO.NUMPROVEEDOR, " &
            "RTRIM(ISNULL(PRO.NOMBRE, '')) + ' ' + RTRIM(ISNULL(PRO.APELLIDO, '')) AS PROVEEDOR, ISNULL(RTRIM(PRO.RUC), '') AS RUC, " &
            "ISNULL(C.TOTALEXENTA, 0) AS EXENTA, ISNULL(C.TOTALGRAVADA, 0) AS GRAVADA, ISNULL(C.TOTALIVA, 0) AS IVA, ISNULL(C.TOTALCOMPRA, 0) AS TOTAL " &
            "FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = C.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE WHERE C.CODEMPRESA = @CODEMPRESA " & condiciones &
            " ORDER BY C.FECHACOMPRA, C.NUMCOMPRA",
            "@CODEMPRESA", codEmpresa, "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>
    ''' Existencia de Productos por Sucursal: the stock of each product (P) in each branch (S) of the
    ''' ranges, with its minimum; deposito is the deposit printed in the header.
    ''' </summary>
    Public Function infRangoProductoPorSucursal_Dep(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                    ByVal condicion As String, ByVal orden As String, ByVal deposito As String) As DataSet
        Return LlenarInforme("ProductoPorSucursal", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, ISNULL(PS.STOCKMINIMO, 0) AS STOCKMINIMO " &
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion & Ordenado("S.NUMSUCURSAL, CODIGO", orden),
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DEPOSITO", deposito)
    End Function

    ''' <summary>
    ''' Control de Carga de Compras: the purchases of the ranges (condiciones on S, P the supplier, C,
    ''' T, M, R and CU the supplier's city) with their voucher, supplier, expense type, payment
    ''' condition and totals in their own currency. The screen's first condition, on a customer's
    ''' number, has no table among the purchases' and filters nothing.
    ''' </summary>
    Public Function infControlCargaCompras2(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicionesCliente As String, ByVal condiciones As String) As DataSet
        Return LlenarInforme("ControlCargaCompras", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS COMPROBANTE, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, P.NUMPROVEEDOR, " &
            "RTRIM(ISNULL(P.NOMBRE, '')) + ' ' + RTRIM(ISNULL(P.APELLIDO, '')) AS PROVEEDOR, ISNULL(RTRIM(R.DESTIPOGASTODET), '') AS TIPOGASTO, " &
            "ISNULL(RTRIM(M.DESMONEDA), '') AS MONEDA, CASE WHEN ISNULL(C.MODALIDADPAGO, 0) = 0 THEN 'CONTADO' ELSE 'CREDITO' END AS CONDICION, " &
            "ISNULL(C.TOTALEXENTA, 0) AS EXENTA, ISNULL(C.TOTALGRAVADA, 0) AS GRAVADA, ISNULL(C.TOTALIVA, 0) AS IVA, ISNULL(C.TOTALCOMPRA, 0) AS TOTAL " &
            "FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " &
            "LEFT JOIN TIPOGASTODET R ON R.CODTIPOGASTODET = C.CODTIPOGASTODET LEFT JOIN CIUDAD CU ON CU.CODCIUDAD = P.CODCIUDAD " &
            "WHERE C.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, C.FECHACOMPRA, C.NUMCOMPRA",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Each movement of a product's stock (purchases, sales, adjustments, transfers out and in) of the company
    ''' (@EMPRESA): its branch, product, date, kind, number and the quantity that came in or went out.
    ''' </summary>
    Private Const MovimientosProducto As String = "SELECT C.CODSUCURSAL, D.CODPRODUCTO, C.FECHACOMPRA AS FECHA, 'COMPRA' AS MOVIMIENTO, C.NUMCOMPRA AS NUMERO, D.CANTIDADCOMPRA AS ENTRADA, 0 AS SALIDA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA WHERE C.CODEMPRESA = @EMPRESA UNION ALL " &
            "SELECT V.CODSUCURSAL, D.CODPRODUCTO, V.FECHAVENTA, 'VENTA', V.NUMVENTA, 0, D.CANTIDADVENTA " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA WHERE V.CODEMPRESA = @EMPRESA UNION ALL " &
            "SELECT A.CODSUCURSAL, D.CODPRODUCTO, A.FECHAAJUSTE, 'AJUSTE', A.NUMAJUSTE, CASE WHEN A.TIPOAJUSTE = 1 THEN D.CANTIDADAJUSTE ELSE 0 END, " &
            "CASE WHEN A.TIPOAJUSTE = 1 THEN 0 ELSE D.CANTIDADAJUSTE END FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE WHERE A.CODEMPRESA = @EMPRESA UNION ALL " &
            "SELECT T.CODSUCURSAL, D.CODPRODUCTO, T.FECHATRANSFERENCIA, 'TRANSFERENCIA ENVIADA', T.NUMTRANSFERENCIA, 0, D.CANTIDADTRANFERENCIA " &
            "FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA WHERE T.CODEMPRESA = @EMPRESA UNION ALL " &
            "SELECT T.SUCURSALDESTINO, D.CODPRODUCTO, T.FECHATRANSFERENCIA, 'TRANSFERENCIA RECIBIDA', T.NUMTRANSFERENCIA, D.CANTIDADTRANFERENCIA, 0 " &
            "FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA WHERE T.CODEMPRESA = @EMPRESA"

    ''' <summary>
    ''' Ficha del Artículo: every movement of the products of the ranges (condiciones on S, P, F, L,
    ''' R) between the dates, purchases, sales, adjustments and transfers out and in, with what came
    ''' in and what went out, by branch, product and date.
    ''' </summary>
    Public Function InfFichaArticulo(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                     ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("FichaArticulo", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "MV.FECHA AS ORDENFECHA, CONVERT(VARCHAR(10), MV.FECHA, 103) AS FECHA, MV.MOVIMIENTO, RTRIM(MV.NUMERO) AS NUMERO, MV.ENTRADA, MV.SALIDA " &
            "FROM (" & MovimientosProducto & ") MV INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MV.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MV.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE 1 = 1 " & If(fechaDesde = "", "", "AND MV.FECHA >= CAST(@DESDE AS DATETIME) ") & If(fechaHasta = "", "", "AND MV.FECHA <= CAST(@HASTA AS DATETIME) ") & condiciones &
            Ordenado("S.NUMSUCURSAL, CODIGO, ORDENFECHA", orden),
            "@DESDE", fechaDesde, "@HASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Control de Carga de Ajustes: the adjustments of the ranges (condiciones on S, T, A, F, C the
    ''' reason), one row a line, with the quantity, the cost (average with costoPromedio 1, else the
    ''' last) and the total in the report currency.
    ''' </summary>
    Public Function InfControlCargaAjustes(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                           ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String,
                                           ByVal costoPromedio As Byte) As DataSet
        Dim costo As String = EnMoneda(If(costoPromedio = 1, "ISNULL(D.COSTOPROMEDIO, 0)", "ISNULL(D.COSTOULTIMO, 0)"), "A")
        Return LlenarInforme("ControlCargaAjustes", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, " &
            "RTRIM(A.NUMAJUSTE) AS NROAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, ISNULL(RTRIM(C.DESCONCEPTO), '') AS CONCEPTO, " &
            "CASE WHEN A.TIPOAJUSTE = 1 THEN 'MAS' ELSE 'MENOS' END AS TIPO, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "D.CANTIDADAJUSTE AS CANTIDAD, " & costo & " AS COSTO, D.CANTIDADAJUSTE * " & costo & " AS TOTAL " &
            "FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN CONCEPTO C ON C.CODCONCEPTO = A.CODCONCEPTO " &
            "WHERE A.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, A.FECHAAJUSTE, A.NUMAJUSTE, D.LINEANUMERO",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                   "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta))
    End Function

    ''' <summary>
    ''' Control de Carga de Inventario: the inventory counts of the ranges (condiciones on S, T, I),
    ''' one row a line, with the quantity counted, its average cost and total in the report currency.
    ''' </summary>
    Public Function InfControlCargaInventario(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                              ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTOPP, 0)", "I")
        Return LlenarInforme("ControlCargaInventario", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, " &
            "RTRIM(I.NUMINVENTARIO) AS NROINVENTARIO, CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103) AS FECHAINVENTARIO, RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, D.CANTIDAD, " & costo & " AS COSTO, D.CANTIDAD * " & costo & " AS TOTAL " &
            "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = I.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = I.CODCOMPROBANTE " &
            "WHERE I.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, I.FECHAINVENTARIO, I.NUMINVENTARIO, P.CODIGOBARRA",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                   "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta))
    End Function

    ''' <summary>
    ''' Control de Carga de Transferencias: the transfers of the ranges (condiciones on SO the branch
    ''' that sends, SD the one that receives, T and TRA), one row a line, valued at the average cost
    ''' with costoPromedio 1, else at the last; with resumen 1 one row a transfer with its totals.
    ''' </summary>
    Public Function InfControlCargaTransferencias(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                                  ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String,
                                                  ByVal costoPromedio As Byte, ByVal resumen As Byte) As DataSet
        Dim costo As String = EnMoneda(If(costoPromedio = 1, "ISNULL(D.COSTOPROMEDIO, 0)", "ISNULL(D.COSTOULTIMO, 0)"), "TRA")
        Dim transferencia As String = "SO.NUMSUCURSAL, RTRIM(SO.DESSUCURSAL) AS DESSUCURSAL, SD.NUMSUCURSAL AS NUMSUCURSALDESTINO, RTRIM(SD.DESSUCURSAL) AS DESSUCURSALDESTINO, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, RTRIM(TRA.NUMTRANSFERENCIA) AS NROTRANSFERENCIA, CONVERT(VARCHAR(10), TRA.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA"
        Dim consulta As String = If(resumen = 1, "SELECT " & transferencia & ", SUM(D.CANTIDADTRANFERENCIA) AS CANTIDAD, SUM(D.CANTIDADTRANFERENCIA * " & costo & ") AS TOTAL ",
            "SELECT " & transferencia & ", RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, D.CANTIDADTRANFERENCIA AS CANTIDAD, " &
            costo & " AS COSTO, D.CANTIDADTRANFERENCIA * " & costo & " AS TOTAL ") &
            "FROM TRANFERENCIA TRA INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = TRA.CODTRANSFERENCIA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL SO ON SO.CODSUCURSAL = TRA.CODSUCURSAL LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = TRA.SUCURSALDESTINO " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = TRA.CODCOMPROBANTE WHERE TRA.CODEMPRESA = @EMPRESA " & condiciones &
            If(resumen = 1, " GROUP BY SO.NUMSUCURSAL, SO.DESSUCURSAL, SD.NUMSUCURSAL, SD.DESSUCURSAL, T.DESCOMPROBANTE, TRA.NUMTRANSFERENCIA, TRA.FECHATRANSFERENCIA", "") &
            " ORDER BY SO.NUMSUCURSAL, TRA.FECHATRANSFERENCIA, TRA.NUMTRANSFERENCIA"
        Return LlenarInforme("ControlCargaTransferencias", consulta, ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde,
                             "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta))
    End Function

    ''' <summary>
    ''' Movimiento de Productos en Compras: the purchase lines of the ranges (condiciones on S, P the
    ''' product, C and the supplier's number) in the report currency, sorted by the screen's order
    ''' (NROCOMPROBANTE, TIPOCOMPROBANTE, FECHACOMPRA, PROVEEDOR, CANTIDAD, COSTOUNITARIO, TOTALCOMPRA).
    ''' </summary>
    Public Function InfMovimientoCompras(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                         ByVal fechaHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTOUNITARIO, 0)", "C")
        Return LlenarInforme("MovimientoCompras", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, RTRIM(C.NUMCOMPRA) AS NROCOMPROBANTE, C.FECHACOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, " &
            "PR.NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) + ' ' + RTRIM(ISNULL(PR.APELLIDO, '')) AS PROVEEDOR, D.CANTIDADCOMPRA AS CANTIDAD, " &
            costo & " AS COSTOUNITARIO, D.CANTIDADCOMPRA * " & costo & " AS TOTALCOMPRA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE WHERE C.CODEMPRESA = @EMPRESA " & condiciones & Ordenado("CODIGO, C.FECHACOMPRA", orden),
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Movimiento de Productos en Ajustes: the adjustment lines of the ranges (condiciones on S, P
    ''' and A, the kind MAS or MENOS included), the quantity signed by the kind, in the report
    ''' currency; sorted by the screen's order (NROAJUSTE, TIPOCOMPROBANTE, FECHAAJUSTE, CANTIDAD,
    ''' COSTOULTIMO, TOTALAJUSTE).
    ''' </summary>
    Public Function InfMovimientoAjustes(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                         ByVal fechaHasta As String, ByVal tipoDesde As String, ByVal tipoHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTOULTIMO, 0)", "A")
        Dim cantidad As String = "CASE WHEN A.TIPOAJUSTE = 1 THEN D.CANTIDADAJUSTE ELSE -D.CANTIDADAJUSTE END"
        Return LlenarInforme("MovimientoAjustes", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, RTRIM(A.NUMAJUSTE) AS NROAJUSTE, A.FECHAAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHA, " &
            "CASE WHEN A.TIPOAJUSTE = 1 THEN 'MAS' ELSE 'MENOS' END AS TIPO, " & cantidad & " AS CANTIDAD, " & costo & " AS COSTOULTIMO, " &
            cantidad & " * " & costo & " AS TOTALAJUSTE " &
            "FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = A.CODCOMPROBANTE " &
            "WHERE A.CODEMPRESA = @EMPRESA " & condiciones & Ordenado("CODIGO, A.FECHAAJUSTE", orden),
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TIPODESDE", tipoDesde, "TIPOHASTA", tipoHasta))
    End Function

    ''' <summary>
    ''' Movimiento de Productos en Inventario: the count lines of the ranges (condiciones on S, P and
    ''' I) in the report currency; sorted by the screen's order (NROINVENTARIO, TIPOCOMPROBANTE,
    ''' FECHAINVENTARIO, CANTIDAD, COSTOPP, COSTOULTIMO, TOTALINVENTARIO).
    ''' </summary>
    Public Function InfMovimientoInventario(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                            ByVal fechaHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTOPP, 0)", "I")
        Return LlenarInforme("MovimientoInventario", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, RTRIM(I.NUMINVENTARIO) AS NROINVENTARIO, I.FECHAINVENTARIO, " &
            "CONVERT(VARCHAR(10), I.FECHAINVENTARIO, 103) AS FECHA, D.CANTIDAD, " & costo & " AS COSTOPP, " & EnMoneda("ISNULL(D.COSTOULTIMO, 0)", "I") & " AS COSTOULTIMO, " &
            "D.CANTIDAD * " & costo & " AS TOTALINVENTARIO " &
            "FROM INVENTARIO I INNER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = I.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = I.CODCOMPROBANTE " &
            "WHERE I.CODEMPRESA = @EMPRESA " & condiciones & Ordenado("CODIGO, I.FECHAINVENTARIO", orden),
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Movimiento de Transferencias: the transfer lines of the ranges (condiciones on S the branch
    ''' that sends, SD the one that receives, T the transfer, P the product) in the currency
    ''' chosen; sorted by the screen's order (NROTRANSFERENCIA, TIPOCOMPROBANTE, FECHATRANSFERENCIA,
    ''' CANTIDAD, COSTOULTIMO, TOTALTRANSFERENCIA).
    ''' </summary>
    Public Function InfMovimientoTransferencias(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                                ByVal fechaHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTOULTIMO, 0)", "T")
        Return LlenarInforme("MovimientoTransferencias", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "SD.NUMSUCURSAL AS NUMSUCURSALDESTINO, RTRIM(SD.DESSUCURSAL) AS DESSUCURSALDESTINO, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, " &
            "RTRIM(T.NUMTRANSFERENCIA) AS NROTRANSFERENCIA, T.FECHATRANSFERENCIA, CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHA, " &
            "D.CANTIDADTRANFERENCIA AS CANTIDAD, " & costo & " AS COSTOULTIMO, D.CANTIDADTRANFERENCIA * " & costo & " AS TOTALTRANSFERENCIA, " &
            "CASE WHEN D.CODUSUARIOCHECK IS NULL THEN '' ELSE 'SI' END AS CHECKEADO " &
            "FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE WHERE T.CODEMPRESA = @EMPRESA " & condiciones &
            Ordenado("CODIGO, T.FECHATRANSFERENCIA", orden),
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Control de Ordenes de Compra: the purchase orders of the ranges (condiciones on S, P the
    ''' supplier, TC, M the order's currency and OC, its state included), one row a line, with the
    ''' quantity ordered, the cost and total in the report currency; sorted by order and then by
    ''' the screen's column (CODIGOBARRAORDEN, COSTO, CANTIDAD, DESPRODUCTO).
    ''' </summary>
    Public Function InfControlCargaOrdenesCompra(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                                 ByVal fechaHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTO, 0)", "OC")
        Return LlenarInforme("ControlCargaOrdenesCompra", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(OC.NUMORDENCOMPRA) AS NUMORDENCOMPRA, " &
            "CONVERT(VARCHAR(10), OC.FECHAORDEN, 103) AS FECHAORDEN, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, P.NUMPROVEEDOR, " &
            "RTRIM(ISNULL(P.NOMBRE, '')) + ' ' + RTRIM(ISNULL(P.APELLIDO, '')) AS PROVEEDOR, " & Estado("OC") & " AS ESTADO, " &
            "RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RIGHT(REPLICATE('0', 20) + RTRIM(PR.CODIGOBARRA), 20) AS CODIGOBARRAORDEN, RTRIM(PR.DESPRODUCTO) AS DESPRODUCTO, " &
            "D.CANTIDAD, " & costo & " AS COSTO, D.CANTIDAD * " & costo & " AS TOTAL " &
            "FROM ORDENCOMPRA OC INNER JOIN ORDENCOMPRADETALLE D ON D.CODORDENCOMPRA = OC.CODORDENCOMPRA INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = OC.CODSUCURSAL INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = OC.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = OC.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = OC.CODMONEDA " &
            "WHERE OC.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, OC.FECHAORDEN, OC.NUMORDENCOMPRA " & orden,
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Movimiento de Ordenes de Compra por Producto: the order lines of the ranges (condiciones on
    ''' S, P the product, PRO the supplier and OC, its state included) by product, in the report
    ''' currency; sorted by product and then by the screen's column (NUMORDENCOMPRAORDEN,
    ''' NUMPROVEEDORORDEN, OC.FECHAORDEN, CANTIDAD, COSTO).
    ''' </summary>
    Public Function InfMovimientoOrdenCompra(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                             ByVal fechaHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTO, 0)", "OC")
        Return LlenarInforme("MovimientoOrdenCompra", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(OC.NUMORDENCOMPRA) AS NUMORDENCOMPRA, RIGHT(REPLICATE('0', 20) + RTRIM(OC.NUMORDENCOMPRA), 20) AS NUMORDENCOMPRAORDEN, " &
            "CONVERT(VARCHAR(10), OC.FECHAORDEN, 103) AS FECHAORDEN, PRO.NUMPROVEEDOR, RIGHT(REPLICATE('0', 20) + RTRIM(PRO.NUMPROVEEDOR), 20) AS NUMPROVEEDORORDEN, " &
            "RTRIM(ISNULL(PRO.NOMBRE, '')) + ' ' + RTRIM(ISNULL(PRO.APELLIDO, '')) AS PROVEEDOR, " & Estado("OC") & " AS ESTADO, " &
            "D.CANTIDAD, " & costo & " AS COSTO, D.CANTIDAD * " & costo & " AS TOTAL " &
            "FROM ORDENCOMPRA OC INNER JOIN ORDENCOMPRADETALLE D ON D.CODORDENCOMPRA = OC.CODORDENCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = OC.CODSUCURSAL INNER JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = OC.CODPROVEEDOR " &
            "WHERE OC.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY CODIGO " & orden,
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Stock Valorizado: the stock of each product of the ranges (condicion on P, F, L, R, CP, SC, MC,
    ''' UM and PL the product's cost account) in the branches of condicionSucursal (S), valued at
    ''' the last cost or, with costoPromedio, at the average cost, divided by the report's rate when
    ''' the product's currency is another; with
    ''' stockCero False the products with no stock are left out, with resumen one row a branch.
    ''' </summary>
    Public Function InfStockValorizado(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fecha As String,
                                       ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condicion As String, ByVal condicionSucursal As String,
                                       ByVal orden As String, ByVal costoPromedio As Boolean, ByVal stockCero As Boolean, ByVal resumen As Boolean, ByVal titulo As Byte) As DataSet
        Dim costo As String = "ROUND(ISNULL(P." & If(costoPromedio, "COSTOPP", "ULTIMOCOSTO") & ", 0) / CASE WHEN ISNULL(P.CODMONEDA, @MONEDA) = @MONEDA THEN 1 ELSE @COTIZACION END, @DECIMALES)"
        Dim desde As String = "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "LEFT JOIN CATEGORIAPRODUCTO CP ON CP.CODCATEGORIA = P.CODCATEGORIA LEFT JOIN SUBCATEGORIAPRODUCTO SC ON SC.CODSUBCATEGORIA = P.CODSUBCATEGORIA " &
            "LEFT JOIN MARCA MC ON MC.CODMARCA = P.CODMARCA LEFT JOIN UNIDADMEDIDA UM ON UM.CODMEDIDA = P.CODMEDIDA " &
            "LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = P.CUENTAMERCADERIA " &
            "WHERE P.CODEMPRESA = @EMPRESA " & If(stockCero, "", "AND ISNULL(PS.CANTIDAD, 0) <> 0 ") & condicion & condicionSucursal
        Dim consulta As String
        If resumen Then
            consulta = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, SUM(ISNULL(PS.CANTIDAD, 0)) AS EXISTENCIA, SUM(ISNULL(PS.CANTIDAD, 0) * " & costo & ") AS TOTAL " &
                desde & " GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL ORDER BY S.NUMSUCURSAL"
        Else
            consulta = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RIGHT(REPLICATE('0', 20) + RTRIM(P.CODIGOBARRA), 20) AS CODIGOBARRAORDEN, " &
                "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(RTRIM(F.DESFAMILIA), '') AS DESFAMILIA, ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, " & costo & " AS COSTO, " &
                "ISNULL(PS.CANTIDAD, 0) * " & costo & " AS TOTAL " & desde & Ordenado("S.NUMSUCURSAL", orden)
        End If
        Return LlenarInforme("StockValorizado", consulta, ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHA", fecha,
                             "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "TITULO", titulo))
    End Function

    ''' <summary>
    ''' Control de Productos sin Movimientos: the products of the ranges (condiciones on P, F, L, R and
    ''' S the branch of their stock) that had no purchase, sale, adjustment or transfer since the
    ''' date desde, with their stock and the dates of their last purchase and sale, if any.
    ''' </summary>
    Public Function InfProductoSinMovimiento(ByVal desde As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal condiciones As String) As DataSet
        Dim compras As String = "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA WHERE D.CODPRODUCTO = P.CODPRODUCTO AND C.CODSUCURSAL = S.CODSUCURSAL"
        Dim ventas As String = "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA WHERE D.CODPRODUCTO = P.CODPRODUCTO AND V.CODSUCURSAL = S.CODSUCURSAL"
        Return LlenarInforme("ProductoSinMovimiento", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, " &
            "RTRIM(P.DESPRODUCTO) AS DESCRIPCION, ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, " &
            "(SELECT CONVERT(VARCHAR(10), MAX(C.FECHACOMPRA), 103) " & compras & ") AS ULTIMACOMPRA, (SELECT CONVERT(VARCHAR(10), MAX(V.FECHAVENTA), 103) " & ventas & ") AS ULTIMAVENTA " &
            "FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condiciones &
            "AND NOT EXISTS (SELECT 1 " & compras & " AND C.FECHACOMPRA >= CAST(@DESDE AS DATETIME)) " &
            "AND NOT EXISTS (SELECT 1 " & ventas & " AND V.FECHAVENTA >= CAST(@DESDE AS DATETIME)) " &
            "AND NOT EXISTS (SELECT 1 FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE WHERE D.CODPRODUCTO = P.CODPRODUCTO " &
            "AND A.CODSUCURSAL = S.CODSUCURSAL AND A.FECHAAJUSTE >= CAST(@DESDE AS DATETIME)) " &
            "AND NOT EXISTS (SELECT 1 FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA " &
            "WHERE D.CODPRODUCTO = P.CODPRODUCTO AND (T.CODSUCURSAL = S.CODSUCURSAL OR T.SUCURSALDESTINO = S.CODSUCURSAL) " &
            "AND T.FECHATRANSFERENCIA >= CAST(@DESDE AS DATETIME)) ORDER BY S.NUMSUCURSAL, CODIGO",
            "@DESDE", desde, "DESDE", desde, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>
    ''' Resumen por Cuenta Contable of adjustments (movimiento "AJUSTE"), transfers ("TRANSFERENCIA")
    ''' or purchases ("COMPRA"): the value of the lines of the branches and dates (condiciones on S
    ''' and the document's FECHA) summed by the product's stock account (PL, the account range of
    ''' the screen), in the report currency. An adjustment's shortage counts negative.
    ''' </summary>
    Public Function InfResumenCuenta(ByVal movimiento As String, ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                     ByVal condiciones As String) As DataSet
        Dim lineas As String
        Select Case movimiento
            Case "AJUSTE"
                lineas = "SELECT A.CODSUCURSAL, A.FECHAAJUSTE AS FECHA, D.CODPRODUCTO, " &
                    EnMoneda("CASE WHEN A.TIPOAJUSTE = 1 THEN 1 ELSE -1 END * D.CANTIDADAJUSTE * ISNULL(D.COSTOULTIMO, 0)", "A") & " AS IMPORTE " &
                    "FROM AJUSTE A INNER JOIN AJUSTEDETALLE D ON D.CODAJUSTE = A.CODAJUSTE WHERE A.CODEMPRESA = @EMPRESA"
            Case "TRANSFERENCIA"
                lineas = "SELECT T.CODSUCURSAL, T.FECHATRANSFERENCIA AS FECHA, D.CODPRODUCTO, " & EnMoneda("D.CANTIDADTRANFERENCIA * ISNULL(D.COSTOULTIMO, 0)", "T") & " AS IMPORTE " &
                    "FROM TRANFERENCIA T INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA WHERE T.CODEMPRESA = @EMPRESA"
            Case Else
                lineas = "SELECT C.CODSUCURSAL, C.FECHACOMPRA AS FECHA, D.CODPRODUCTO, " & EnMoneda("D.CANTIDADCOMPRA * ISNULL(D.COSTOUNITARIO, 0)", "C") & " AS IMPORTE " &
                    "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA WHERE C.CODEMPRESA = @EMPRESA"
        End Select
        Return LlenarInforme("ResumenCuenta", "SELECT ISNULL(PL.NUMPLANCUENTA, '') AS NUMPLANCUENTA, ISNULL(RTRIM(PL.DESPLANCUENTA), 'SIN CUENTA') AS DESPLANCUENTA, " &
            "SUM(MV.IMPORTE) AS IMPORTE FROM (" & lineas & ") MV INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MV.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MV.CODSUCURSAL LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = P.CUENTAMERCADERIA " &
            "WHERE 1 = 1 " & condiciones & " GROUP BY PL.NUMPLANCUENTA, PL.DESPLANCUENTA ORDER BY NUMPLANCUENTA",
            ConMoneda(moneda, cotizacion, decimales, "MOVIMIENTO", movimiento, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                   "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta))
    End Function

    ''' <summary>
    ''' The data set of a report: the query run with the company of the session (@EMPRESA) and the
    ''' pairs of name and value given. A name that begins with @ is a parameter of the query; any
    ''' other is a text of the screen, added to each row as a column of that name (the report's
    ''' header) unless the query has one, as is the company's name (EMPRESA).
    ''' </summary>
    Private Function LlenarInforme(ByVal tabla As String, ByVal consulta As String, ByVal ParamArray valores() As Object) As DataSet
        Dim ds As New DataSet
        Dim cn As SqlConnection = ser.Abrir
        Try
            Dim cmd As New SqlCommand(consulta, cn)
            cmd.Parameters.AddWithValue("@EMPRESA", empCodigo)
            For i As Integer = 0 To valores.Length - 2 Step 2
                If CStr(valores(i)).StartsWith("@") Then cmd.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), ""))
            Next
            Call New SqlDataAdapter(cmd).Fill(ds, tabla)
        Finally
            ser.Cerrar(cn)
        End Try
        Dim filas As DataTable = ds.Tables(tabla)
        Dim encabezado As New List(Of Object) From {"EMPRESA", empDescripcion & ""}
        encabezado.AddRange(valores)
        For i As Integer = 0 To encabezado.Count - 2 Step 2
            Dim nombre As String = CStr(encabezado(i))
            Dim valor As Object = If(encabezado(i + 1), "")
            If nombre.StartsWith("@") OrElse filas.Columns.Contains(nombre) Then Continue For
            filas.Columns.Add(nombre, valor.GetType)
            For Each fila As DataRow In filas.Rows
                fila(nombre) = valor
            Next
        Next
        Return ds
    End Function

    ''' <summary>
    ''' The report currency's parameters (@MONEDA, its code; @COTIZACION, the rate typed on the
    ''' screen, 1 when it is empty or 0; @DECIMALES), ahead of the other name and value pairs.
    ''' </summary>
    Private Shared Function ConMoneda(ByVal codigo As Object, ByVal cotizacion As String, ByVal decimales As Integer, ByVal ParamArray otros() As Object) As Object()
        Dim tasa As Double = 1
        If IsNumeric(cotizacion) AndAlso CDbl(cotizacion) <> 0 Then tasa = CDbl(cotizacion)
        Dim valores As New List(Of Object) From {"@MONEDA", CLng(Val(CStr(If(codigo, "")))), "@COTIZACION", tasa, "@DECIMALES", decimales}
        valores.AddRange(otros)
        Return valores.ToArray
    End Function

    ''' <summary>
    ''' An amount of a document in the report currency: as it is when the document (its alias) is in
    ''' that currency, else through the document's own rate (COTIZACION1) and the report's rate;
    ''' rounded to the report's decimals.
    ''' </summary>
    Private Shared Function EnMoneda(ByVal importe As String, ByVal documento As String) As String
        Return "ROUND(CASE WHEN " & documento & ".CODMONEDA = @MONEDA THEN " & importe & " ELSE " & importe & " * ISNULL(" & documento &
            ".COTIZACION1, 1) / @COTIZACION END, @DECIMALES)"
    End Function

    ''' <summary>The state of a purchase order as its screens name it: 0 PENDIENTE, 2 AUTORIZADO, 3 RECHAZADO.</summary>
    Private Shared Function Estado(ByVal orden As String) As String
        Return "CASE " & orden & ".ESTADO WHEN 2 THEN 'AUTORIZADO' WHEN 3 THEN 'RECHAZADO' ELSE 'PENDIENTE' END"
    End Function

    ''' <summary>
    ''' The ORDER BY of a report: the screen's order after the first columns when it begins with a
    ''' comma, in their place when it names its own columns, the first columns alone when it is empty.
    ''' </summary>
    Private Shared Function Ordenado(ByVal primero As String, ByVal orden As String) As String
        orden = If(orden, "").Trim
        If orden = "" Then Return " ORDER BY " & primero
        If orden.StartsWith(",") Then Return " ORDER BY " & primero & " " & orden
        Return " ORDER BY " & orden
    End Function

End Class
End Namespace
