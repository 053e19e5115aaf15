Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the A-U screens: listings and printed documents, for the company of the
''' session, on the helpers of the other parts (LlenarInforme, ListadoTabla).
''' </summary>
Partial Public Class Informes

    ''' <summary>The collectors (COBRADOR), by number (tipo 1) or by name, in the list layout.</summary>
    Public Function infCobrador(ByVal tipo As Byte) As DataSet
        Return ListadoTabla("COBRADOR", "COBRADOR", Orden(tipo, "COBRADOR"), "Cobradores")
    End Function

    ''' <summary>An Apoyo Social document: its header and the suppliers' amounts, to the currency's decimals.</summary>
    Public Function ImpApoyo(ByVal codApoyo As Long, ByVal decimales As Integer) As DataSet
        Return LlenarInforme("Apoyo", "SELECT A.CODAPOYO, A.NUMAPOYO, CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHA, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
            "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE) AS DESCLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
            "ROUND(A.TOTALAPOYO, @DECIMALES) AS TOTALAPOYO, ISNULL(A.OBSERVACION, '') AS OBSERVACION, D.LINEANUMERO, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, " &
            "RTRIM(PR.NOMBRE) AS PROVEEDOR, ROUND(ISNULL(D.MONTO, 0), @DECIMALES) AS MONTO " &
            "FROM APOYOSOCIAL A INNER JOIN CLIENTES C ON C.CODCLIENTE = A.CODCLIENTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = A.CODPRODUCTO " &
            "INNER JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA LEFT JOIN APOYOSOCIALDETALLE D ON D.CODAPOYO = A.CODAPOYO " &
            "LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = D.CODPROVEEDOR WHERE A.CODAPOYO = @CODIGO AND A.CODEMPRESA = @EMPRESA ORDER BY D.LINEANUMERO",
            "@CODIGO", codApoyo, "@DECIMALES", decimales)
    End Function

    ''' <summary>A service's cost formula: its header and the products that make its cost, to the currency's decimals.</summary>
    Public Function ImpFormulaCosto(ByVal codFormula As Long, ByVal decimales As Integer) As DataSet
        Return LlenarInforme("FormulaCosto", "SELECT F.CODFORMULA, F.NUMFORMULA, CONVERT(VARCHAR(10), F.FECHAFORMULA, 103) AS FECHA, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(P.CODIGOBARRA) AS CODIGOSERVICIO, RTRIM(P.DESPRODUCTO) AS DESSERVICIO, ROUND(F.TOTALCOSTO, @DECIMALES) AS TOTALCOSTO, " &
            "D.LINEANUMERO, RTRIM(PD.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PD.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, ROUND(D.COSTO, @DECIMALES) AS COSTO, " &
            "ROUND(D.CANTIDAD * D.COSTO, @DECIMALES) AS TOTAL FROM FORMULACOSTO F INNER JOIN FORMULACOSTODETALLE D ON D.CODFORMULA = F.CODFORMULA " &
            "INNER JOIN PRODUCTOS PD ON PD.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = F.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = F.CODSUCURSAL LEFT JOIN MONEDA M ON M.CODMONEDA = F.CODMONEDA " &
            "WHERE F.CODFORMULA = @CODIGO AND F.CODEMPRESA = @EMPRESA ORDER BY D.LINEANUMERO", "@CODIGO", codFormula, "@DECIMALES", decimales)
    End Function

    ''' <summary>A formula of the derived products (tipo 1) or of production, with its lines at the products' average cost.</summary>
    Public Function ImpFormula(ByVal codFormula As Long, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas(If(tipo = 1, "PRODUCCIONDERIVADOFORMULA", "PRODUCCIONFORMULA"), codFormula, decimales, tipo)
    End Function

    ''' <summary>All the formulas of the derived products (tipo 1) or of production, with their lines.</summary>
    Public Function InfFormula(ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas(If(tipo = 1, "PRODUCCIONDERIVADOFORMULA", "PRODUCCIONFORMULA"), 0, decimales, tipo)
    End Function

    Public Function ImpFormulaPasta(ByVal codFormula As Long, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas("PRODUCCIONPASTAFORMULA", codFormula, decimales, tipo)
    End Function

    Public Function InfFormulaPasta(ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas("PRODUCCIONPASTAFORMULA", 0, decimales, tipo)
    End Function

    Public Function ImpFormulaPreMezcla(ByVal codFormula As Long, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas("PRODUCCIONPREMEZCLAFORMULA", codFormula, decimales, tipo)
    End Function

    Public Function InfFormulaPreMezcla(ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas("PRODUCCIONPREMEZCLAFORMULA", 0, decimales, tipo)
    End Function

    Public Function ImpFormulaFabrica(ByVal codFormula As Long, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas("PRODUCCIONFORMULAFABRICA", codFormula, decimales, tipo)
    End Function

    Public Function InfFormulaFabrica(ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return Formulas("PRODUCCIONFORMULAFABRICA", 0, decimales, tipo)
    End Function

    ''' <summary>
    ''' The formulas of a kind (the header table; its lines in the same name with DETALLE, the
    ''' factory's in PRODUCCIONFORMULADETALLEFABRICA), one (codFormula) or all (0): the product made
    ''' (a factory formula names itself), its yield and state (1 the active one), and each line's
    ''' product and quantity at the product's average cost.
    ''' </summary>
    Private Function Formulas(ByVal tabla As String, ByVal codFormula As Long, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Dim fabrica As Boolean = tabla = "PRODUCCIONFORMULAFABRICA"
        Dim lineas As String = If(fabrica, "PRODUCCIONFORMULADETALLEFABRICA", tabla.Replace("FORMULA", "FORMULADETALLE"))
        Dim producto As String = If(fabrica, "'' AS CODIGOPRODUCTO, RTRIM(F.DESFORMULA) AS PRODUCTO", "RTRIM(P.CODIGOBARRA) AS CODIGOPRODUCTO, RTRIM(P.DESPRODUCTO) AS PRODUCTO")
        Return LlenarInforme("Formula", "SELECT F.CODFORMULA, " & producto & ", CONVERT(VARCHAR(10), F.FECHAFORMULA, 103) AS FECHA, F.RENDIMIENTO, " &
            "CASE F.ESTADO WHEN 1 THEN 'ACTIVA' ELSE 'INACTIVA' END AS ESTADO, D.CODLINEA, RTRIM(DP.CODIGOBARRA) AS CODIGOBARRA, RTRIM(DP.DESPRODUCTO) AS DESPRODUCTO, " &
            "D.CANTIDAD, ROUND(ISNULL(DP.COSTOPP, 0), @DECIMALES) AS COSTO, ROUND(D.CANTIDAD * ISNULL(DP.COSTOPP, 0), @DECIMALES) AS TOTAL, @TIPO AS TIPO " &
            "FROM " & tabla & " F INNER JOIN " & lineas & " D ON D.CODFORMULA = F.CODFORMULA INNER JOIN PRODUCTOS DP ON DP.CODPRODUCTO = D.CODPRODUCTO " &
            If(fabrica, "", "LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = F.CODPRODUCTO ") &
            "WHERE F.CODEMPRESA = @EMPRESA AND (@CODIGO = 0 OR F.CODFORMULA = @CODIGO) ORDER BY F.CODFORMULA, D.CODLINEA",
            "@CODIGO", codFormula, "@DECIMALES", decimales, "@TIPO", tipo)
    End Function

    ''' <summary>The adjustment printed on the printer as a ticket (Reportes.impAjuste, the data of ImpAjuste).</summary>
    Public Sub ImprimirTiketTmuAjustes(ByVal impresora As String, ByVal codAjuste As Long, ByVal codSucursal As Long, ByVal canDecimales As Integer, ByVal codEmpresa As Long, ByVal codUsuario As Long)
        Dim reporte As New Reportes.impAjuste
        reporte.SetDataSource(ImpAjuste(Esquema(), codEmpresa, Empresa(codEmpresa), codSucursal, Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal), codAjuste))
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>Ficha del Artículo (FichaArticuloN): InfFichaArticulo's movements of the ranges; the other texts only describe them.</summary>
    Public Function InfFichaArticuloN(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal monedaInforme As Object,
                                      ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                      ByVal productoDesde As String, ByVal desProductoDesde As String, ByVal productoHasta As String, ByVal desProductoHasta As String,
                                      ByVal familiaDesde As String, ByVal desFamiliaDesde As String, ByVal familiaHasta As String, ByVal desFamiliaHasta As String,
                                      ByVal lineaDesde As String, ByVal desLineaDesde As String, ByVal lineaHasta As String, ByVal desLineaHasta As String,
                                      ByVal rubroDesde As String, ByVal desRubroDesde As String, ByVal rubroHasta As String, ByVal desRubroHasta As String,
                                      ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String,
                                      ByVal tipo As Object, ByVal titulo As String, ByVal opcion1 As Object, ByVal opcion2 As Object, ByVal codMoneda As Object, ByVal decimales As Object,
                                      ByVal condiciones As String, ByVal orden As String) As DataSet
        Return InfFichaArticulo(desSucursalDesde, desSucursalHasta, fechaDesde, fechaHasta, condiciones, orden)
    End Function

    ''' <summary>
    ''' Resumen de IVA recalculado: the VAT of the sales of the ranges (condiciones on V, S, CL, TC, M
    ''' and the dates), as infResumenIVA lists it.
    ''' </summary>
    Public Function infResumenVentasIVARECALCULADOVITAL(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal sucursalDesde As String,
                                                        ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal fechaDesde As String,
                                                        ByVal fechaHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String, ByVal codMoneda As Object,
                                                        ByVal numMoneda As String, ByVal moneda As String, ByVal cotizacion As Decimal, ByVal decimales As Integer,
                                                        ByVal condiciones As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal modalidad As Integer) As DataSet
        Return ResumenVentasIVA("ResumenIVARecalculado", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta, moneda, condiciones)
    End Function

    ''' <summary>
    ''' The same sales for the accounting import (Exportar): Detalle a row a sale in its columns
    ''' (Campo4 the customer, Campo8 the kind of sale, Campo9 the number, Campo10 the date as
    ''' yyyy/mm/dd, Campo11 the RUC, Campo12 the tax kind, Campo14 the branch, Campo15 the
    ''' payment, Campo16 the due date, Campo17 the origin, Campo22 the voucher's account; Numero1
    ''' exempt, Numero2 taxed, Numero4 VAT, Numero6 total, Numero13 1 when void).
    ''' </summary>
    Public Function ExportarVentasIVARECALCULADO(ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal sucursalDesde As String, ByVal sucursalHasta As String,
                                                 ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                 ByVal comprobanteDesde As String, ByVal comprobanteHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String,
                                                 ByVal moneda As String, ByVal cotizacion As Decimal, ByVal decimales As Integer, ByVal condiciones As String,
                                                 ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal modalidad As Integer) As DataSet
        Dim numeros As String = String.Join(", ", {3, 5, 9, 11, 12, 14, 15}.Select(Function(n) "0 AS Numero" & n))
        Dim textos As String = String.Join(", ", {13, 18, 19, 21}.Select(Function(n) "'' AS Campo" & n))
        Return LlenarInforme("Detalle", "SELECT LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS Campo4, " &
            "CASE WHEN ISNULL(V.MODALIDADPAGO, 0) = 1 THEN 'CREDITO' ELSE 'CONTADO' END AS Campo8, RTRIM(V.NUMVENTA) AS Campo9, CONVERT(VARCHAR(10), V.FECHAVENTA, 111) AS Campo10, " &
            "RTRIM(ISNULL(CL.RUC, '')) AS Campo11, 'I' AS Campo12, RTRIM(S.NUMSUCURSAL) AS Campo14, CAST(ISNULL(V.MODALIDADPAGO, 0) AS VARCHAR(2)) AS Campo15, " &
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS Campo16, 'V' AS Campo17, RTRIM(ISNULL(PL.NUMPLANCUENTA, '')) AS Campo22, " & textos & ", " &
            "ISNULL(V.TOTALEXENTA, 0) AS Numero1, ISNULL(V.TOTALGRAVADA, 0) AS Numero2, ISNULL(V.TOTALIVA, 0) AS Numero4, ISNULL(V.TOTALVENTA, 0) AS Numero6, " &
            "CASE WHEN ISNULL(V.ESTADO, 0) = 0 THEN 0 ELSE 1 END AS Numero13, " & numeros & " " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = TC.CODPLANCUENTA " &
            "WHERE V.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY V.FECHAVENTA, V.NUMVENTA")
    End Function

    ''' <summary>
    ''' The SENACSA form of a page (ten lines a page, the first page 1) of the screen's lines (Codigo,
    ''' Descripcion, LOTE, Cantidad, Envase, CantidadEnvase, Numero): Cabecera holds the texts
    ''' (Campo1-10) and the page, Detalle those lines.
    ''' </summary>
    Public Function ImpFormularioSENACSA2023(ByVal lineas As DataTable, ByVal numero As String, ByVal fecha As String, ByVal destino As String, ByVal texto1 As String,
                                             ByVal texto2 As String, ByVal texto3 As String, ByVal texto4 As String, ByVal texto5 As String, ByVal comprobantes As String,
                                             ByVal pagina As Integer) As DataSet
        Dim ds As New DataSet("DsBalance")
        Dim cabecera As DataTable = ds.Tables.Add("Cabecera")
        Dim textos() As String = {empDescripcion, numero, fecha, destino, texto1, texto2, texto3, texto4, texto5, comprobantes}
        For i As Integer = 0 To textos.Length - 1
            cabecera.Columns.Add("Campo" & (i + 1), GetType(String))
        Next
        cabecera.Columns.Add("Pagina", GetType(Integer))
        cabecera.Rows.Add(textos.Select(Function(t) CObj(If(t, ""))).Concat({CObj(pagina)}).ToArray)
        Dim detalle As DataTable = lineas.Clone
        detalle.TableName = "Detalle"
        For Each fila As DataRow In lineas.Rows.Cast(Of DataRow).Skip((pagina - 1) * 10).Take(10)
            detalle.ImportRow(fila)
        Next
        ds.Tables.Add(detalle)
        Return ds
    End Function

    ''' <summary>The sellers (VENDEDOR), by number (tipo 1) or by name, in the list layout under the title.</summary>
    Public Function infVendedor(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("VENDEDOR", "VENDEDOR", Orden(tipo, "VENDEDOR"), titulo)
    End Function

    ''' <summary>Productos en Falta: the products marked missing (FALTA_PROD.FALTA 1) of the branch, with its stock and when and by whom.</summary>
    Public Function InfStockEnFalta(ByVal codSucursal As Long, ByVal desde As String, ByVal hasta As String) As DataSet
        Return LlenarInforme("StockEnFalta", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(PS.CANTIDAD, 0) AS EXISTENCIA, " &
            "CONVERT(VARCHAR(10), F.FECHAFALTA, 103) AS FECHAFALTA, RTRIM(ISNULL(U.DESUSUARIO, '')) AS USUARIO, RTRIM(S.DESSUCURSAL) AS SUCURSAL " &
            "FROM FALTA_PROD F INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = F.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = F.CODSUCURSAL " &
            "LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = F.CODPRODUCTO AND PS.CODSUCURSAL = F.CODSUCURSAL LEFT JOIN USUARIO U ON U.CODUSUARIO = F.CODUSUARIO " &
            "WHERE F.FALTA = 1 AND F.CODSUCURSAL = @SUCURSAL AND F.CODEMPRESA = @EMPRESA ORDER BY P.CODIGOBARRA", "@SUCURSAL", codSucursal)
    End Function

    ''' <summary>
    ''' Saldo de Órdenes de Producción: each line of the production orders of the ranges (condiciones on
    ''' P, F, L, R, OP, OPD) with what it ordered and what is left to make, in the screen's order.
    ''' </summary>
    Public Function InfSaldoOrdenesProduccion(ByVal condiciones As String, ByVal orden As String) As DataSet
        Return LlenarInforme("SaldoOrdenesProduccion", "SELECT OP.NUMEROOP, CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, " &
            "LTRIM(RTRIM(ISNULL(PR.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PR.NOMBRE, ''))) AS PROVEEDOR, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "OPD.CANTIDAD, ISNULL(OPD.SALDO, 0) AS SALDO FROM ORDENPRODUCCION OP INNER JOIN ORDENPRODUCCIONDETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = OPD.CODPRODUCTO LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = OP.CODPROVEEDOR WHERE OP.CODEMPRESA = @EMPRESA " & condiciones &
            Ordenado("OP.NUMEROOP", orden))
    End Function

    ''' <summary>
    ''' Facturas Pendientes sin Cheque: the purchases with a payment order (condicion on C, OP, P) that
    ''' has no cheque yet (tipo 1), or whose cheque is drawn while the purchase still owes (tipo 2).
    ''' </summary>
    Public Function InfFacturasSinCheque(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ordenDesde As String, ByVal ordenHasta As String,
                                         ByVal proveedorDesde As String, ByVal proveedorHasta As String, ByVal condicion As String, ByVal titulo As String, ByVal tipo As Byte) As DataSet
        Dim cheque As String = "EXISTS (SELECT 1 FROM ORDENPAGOCHEQUE OC WHERE OC.NROORDEN = OP.NROORDEN)"
        Return LlenarInforme("FacturasSinCheque", "SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, LTRIM(RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS PROVEEDOR, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, OP.NROORDEN, CONVERT(VARCHAR(10), OP.FECORDEN, 103) AS FECORDEN, " &
            "ISNULL(C.TOTALCOMPRA, 0) AS TOTALCOMPRA, ISNULL((SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR FP WHERE FP.CODCOMPRA = C.CODCOMPRA), 0) AS SALDO " &
            "FROM COMPRAS C INNER JOIN ORDENPAGO OP ON OP.CODCOMPRA = C.CODCOMPRA INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR " &
            "WHERE C.CODEMPRESA = @EMPRESA AND " & If(tipo = 1, "NOT " & cheque, cheque & " AND ISNULL((SELECT SUM(SALDOCUOTA) FROM FACTURAPAGAR FP WHERE FP.CODCOMPRA = C.CODCOMPRA), 0) > 0") &
            " " & condicion & " ORDER BY P.NUMPROVEEDOR, C.FECHACOMPRA", "TITULO", titulo, "DESDEPROVEEDOR", proveedorDesde, "HASTAPROVEEDOR", proveedorHasta)
    End Function

    ''' <summary>Ubicación de Productos: where each product (one, codProducto, or all when 0) stands in each branch.</summary>
    Public Function InfUbicacionProducto(ByVal codProducto As Long) As DataSet
        Return LlenarInforme("UbicacionProducto", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
            "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(ISNULL(PS.UBICACION, '')) AS UBICACION FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL WHERE P.CODEMPRESA = @EMPRESA AND ISNULL(PS.UBICACION, '') <> '' AND (@PRODUCTO = 0 OR P.CODPRODUCTO = @PRODUCTO) " &
            "ORDER BY P.CODIGOBARRA, S.NUMSUCURSAL", "@PRODUCTO", codProducto)
    End Function

    ''' <summary>The sellers' commission percentages (VENDEDOR.PORCOMISION), by number (tipo 1) or by name, under the title.</summary>
    Public Function infComisionVendedor(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return LlenarInforme("PorcenComiVendedor", "SELECT RTRIM(V.NUMVENDEDOR) AS CODIGO, RTRIM(V.DESVENDEDOR) AS DESCRIPCION, ISNULL(V.PORCOMISION, 0) AS PORCENTAJE " &
            "FROM VENDEDOR V WHERE V.CODEMPRESA = @EMPRESA " & Orden(tipo, "VENDEDOR"), "TITULO", titulo)
    End Function

    ''' <summary>Generación de Promociones: the promotions that the run would renew (filtro on P).</summary>
    Public Function infRangoPromocionesRenovar(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal filtro As String) As DataSet
        Return Promociones(fechaDesde, fechaHasta, filtro)
    End Function

    ''' <summary>Generación de Promociones: the promotions that the run would deactivate (filtro on P).</summary>
    Public Function infRangoPromocionesInactivar(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal filtro As String) As DataSet
        Return Promociones(fechaDesde, fechaHasta, filtro)
    End Function

    Private Function Promociones(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal filtro As String) As DataSet
        Return LlenarInforme("Promociones", "SELECT P.CODPROMOCION, P.NUMPROMOCION, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESPRODUCTO, P.PORCEN_DESC, " &
            "CONVERT(VARCHAR(10), P.FECHA_INICIO, 103) AS FECHAINICIO, CONVERT(VARCHAR(10), P.FECHA_FIN, 103) AS FECHAFIN FROM PROMOCION P " &
            "LEFT JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO WHERE P.CODEMPRESA = @EMPRESA " & filtro & " ORDER BY P.FECHA_INICIO, P.NUMPROMOCION",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Existencia de Productos (FichaProductos): the stock of each product in each branch of the
    ''' ranges (condiciones on P, F, R, S and the stock, CANTIDAD), valued at the average cost when
    ''' conCosto is 1.
    ''' </summary>
    Public Function InfExistenciaProductosGeneral(ByVal condiciones As String, ByVal orden As String, ByVal conCosto As Integer) As DataSet
        Return LlenarInforme("ExistenciaProductos", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(RTRIM(F.DESFAMILIA), '') AS DESFAMILIA, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, CANTIDAD AS EXISTENCIA, " &
            "CASE WHEN @COSTO = 1 THEN ISNULL(P.COSTOPP, 0) ELSE 0 END AS COSTO, CASE WHEN @COSTO = 1 THEN CANTIDAD * ISNULL(P.COSTOPP, 0) ELSE 0 END AS TOTAL " &
            "FROM PRODUCTOSUCURSAL PS INNER JOIN (SELECT CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODFAMILIA, CODRUBRO, CODESTADOPRODUCTO, FECHAINGRESO, COSTOPP FROM PRODUCTOS) P " &
            "ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO WHERE P.CODEMPRESA = @EMPRESA " & condiciones & Ordenado("S.NUMSUCURSAL, CODIGOBARRA", orden), "@COSTO", conCosto)
    End Function

    ''' <summary>The transfers confirmed by an opening of inventory (donde on TRA, the transfers chosen), one row a line.</summary>
    Public Function infControlCargaTransferencias_Obligado(ByVal donde As String, ByVal codEmpresa As Long) As DataSet
        Return LlenarInforme("ControlCargaTransferencias", "SELECT TRA.CODTRANSFERENCIA, RTRIM(TRA.NUMTRANSFERENCIA) AS NUMTRANSFERENCIA, CONVERT(VARCHAR(10), TRA.FECHATRANSFERENCIA, 103) AS FECHA, " &
            "RTRIM(SO.DESSUCURSAL) AS ORIGEN, RTRIM(SD.DESSUCURSAL) AS DESTINO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, TD.CANTIDADTRANFERENCIA AS CANTIDAD " &
            "FROM TRANFERENCIA TRA INNER JOIN TRANSFERENCIASDETALLE TD ON TD.CODTRANSFERENCIA = TRA.CODTRANSFERENCIA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = TD.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL SO ON SO.CODSUCURSAL = TRA.CODSUCURSAL LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = TRA.SUCURSALDESTINO WHERE TRA.CODEMPRESA = @EMPRESA " & donde &
            " ORDER BY TRA.CODTRANSFERENCIA, TD.LINEANUMERO")
    End Function

    ''' <summary>
    ''' The transfers of the automatic replenishment from the branch (origen): the last ones to the
    ''' warehouse (deposito 1) or to the branches (0), one row a line.
    ''' </summary>
    Public Function infTransferenciasReposicionDistri(ByVal deposito As Long, ByVal nombre As String, ByVal origen As String, ByVal codEmpresa As String) As DataSet
        Return LlenarInforme("TransferenciasReposicion", "SELECT TRA.CODTRANSFERENCIA, RTRIM(TRA.NUMTRANSFERENCIA) AS NUMTRANSFERENCIA, CONVERT(VARCHAR(10), TRA.FECHATRANSFERENCIA, 103) AS FECHA, " &
            "RTRIM(SD.DESSUCURSAL) AS DESTINO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, TD.CANTIDADTRANFERENCIA AS CANTIDAD " &
            "FROM TRANFERENCIA TRA INNER JOIN TRANSFERENCIASDETALLE TD ON TD.CODTRANSFERENCIA = TRA.CODTRANSFERENCIA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = TD.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL SD ON SD.CODSUCURSAL = TRA.SUCURSALDESTINO WHERE TRA.CODEMPRESA = @EMPRESA AND TRA.CODSUCURSAL = @ORIGEN " &
            "AND TRA.OBSERVACION = 'TRANSFERENCIA GENERADA POR REPOSICION AUTOMATICA' AND CAST(CONVERT(VARCHAR(10), TRA.FECGRA, 112) AS DATETIME) = CAST(CONVERT(VARCHAR(10), GETDATE(), 112) AS DATETIME) " &
            "ORDER BY TRA.CODTRANSFERENCIA, TD.LINEANUMERO", "@ORIGEN", CLng(Val(origen)), "DEPOSITO", deposito)
    End Function

    ''' <summary>
    ''' Stock Valorizado (the Copia and Para Exportar screens): InfStockValorizado's stock of the
    ''' ranges, from the screen's arguments after the date, in their order: 0-1 the branch range's
    ''' texts, 14 the currency's name, 16 its code, 17 the decimals, 18 with no stock, 19 the rate,
    ''' 23-25 the conditions and order, 26 the cost (1 the average), 30 the grouping (the title),
    ''' 31 the stock kind (TODOS, POSITIVO, NEGATIVO, CERO).
    ''' </summary>
    Public Function InfStockValorizadoConOpciones(ByVal fecha As String, ByVal ParamArray valores() As Object) As DataSet
        Dim existencia As String = CStr(If(valores(31), "")).Trim.ToUpper
        Dim condicion As String = CStr(valores(23)) & If(existencia = "POSITIVO", " AND PS.CANTIDAD > 0 ", If(existencia = "NEGATIVO", " AND PS.CANTIDAD < 0 ", If(existencia = "CERO", " AND ISNULL(PS.CANTIDAD, 0) = 0 ", "")))
        Return InfStockValorizado(valores(16), CStr(valores(14)), CStr(valores(19)), CInt(valores(17)), fecha, CStr(valores(0)), CStr(valores(1)), condicion, CStr(valores(24)),
                                  CStr(valores(25)), Val(CStr(valores(26))) = 1, CBool(valores(18)) OrElse existencia = "CERO", False, CByte(Val(CStr(valores(30)))))
    End Function

    Public Function InfStockValorizadoConOpciones2(ByVal fecha As String, ByVal ParamArray valores() As Object) As DataSet
        Return InfStockValorizadoConOpciones(fecha, valores)
    End Function

    Public Function InfStockValorizadoConOpciones2Copia(ByVal fecha As String, ByVal ParamArray valores() As Object) As DataSet
        Return InfStockValorizadoConOpciones(fecha, valores)
    End Function

    Public Function InfStockValorizadoConOpcionesCopia(ByVal fecha As String, ByVal ParamArray valores() As Object) As DataSet
        Return InfStockValorizadoConOpciones(fecha, valores)
    End Function

    ''' <summary>The same stock as a table, for the spreadsheet of Stock Valorizado para Exportar.</summary>
    Public Function StockValorizadoParaExportar(ByVal fecha As String, ByVal ParamArray valores() As Object) As DataTable
        Return InfStockValorizadoConOpciones(fecha, valores).Tables(0)
    End Function

    ''' <summary>The label of a package (bulto, its number) of a sale's delivery, printed on the printer (impBulto).</summary>
    Public Sub ImprimirBultoBelberix(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal bulto As Integer, ByVal codEmpresa As Long, ByVal rotar As Boolean)
        ImprimirBulto(impresora, "SELECT RTRIM(V.NUMVENTA) AS NUMERO, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS DESTINATARIO, RTRIM(ISNULL(C.DIRECCION, '')) AS DIRECCION, " &
              "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE V.CODVENTA = @CODIGO", codVenta, bulto)
    End Sub

    ''' <summary>The label of a package (bulto, its number) of a transfer, printed on the printer (impBulto).</summary>
    Public Sub ImprimirBultoEntregaZebra(ByVal impresora As String, ByVal codTransferencia As Long, ByVal codSucursal As Long, ByVal bulto As Integer, ByVal codEmpresa As Long)
        ImprimirBulto(impresora, "SELECT RTRIM(T.NUMTRANSFERENCIA) AS NUMERO, RTRIM(S.DESSUCURSAL) AS DESTINATARIO, '' AS DIRECCION, CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHA " &
              "FROM TRANFERENCIA T LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = T.SUCURSALDESTINO WHERE T.CODTRANSFERENCIA = @CODIGO", codTransferencia, bulto)
    End Sub

    Private Sub ImprimirBulto(ByVal impresora As String, ByVal consulta As String, ByVal codigo As Long, ByVal bulto As Integer)
        Dim reporte As New Stock.impBulto
        reporte.SetDataSource(LlenarInforme("Bulto", consulta, "@CODIGO", codigo, "BULTO", bulto))
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>The printed adjustment of the session's company (ImpAjuste), as the screens that print by its code call it.</summary>
    Public Function ImpAjuste(ByVal codAjuste As Long, ByVal decimales As Integer) As DataSet
        Return ImpAjuste(Esquema(), empCodigo, Empresa(empCodigo), 0, "", codAjuste)
    End Function

    ''' <summary>
    ''' Actualización de Precios de Productos: the price updates of the dates (ACTUALIZACIONPRECIO),
    ''' a row a product of the ranges (condiciones on S, P, L, R, C) with its price before and after.
    ''' </summary>
    Public Function InfActualizaPrecioProducto(ByVal codMoneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                               ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                               ByVal productoDesde As String, ByVal desProductoDesde As String, ByVal productoHasta As String, ByVal desProductoHasta As String,
                                               ByVal lineaDesde As String, ByVal desLineaDesde As String, ByVal lineaHasta As String, ByVal desLineaHasta As String,
                                               ByVal rubroDesde As String, ByVal desRubroDesde As String, ByVal rubroHasta As String, ByVal desRubroHasta As String,
                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByVal tipo As Byte) As DataSet
        Return LlenarInforme("ActualizaPrecioProducto", "SELECT A.CODACTUALIZACION, CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHA, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ROUND(D.PRECIOANTERIOR, @DECIMALES) AS PRECIOANTERIOR, ROUND(D.PRECIONUEVO, @DECIMALES) AS PRECIONUEVO, " &
            "A.PORCENTAJE, CASE A.TIPO WHEN 1 THEN 'DISMINUCION' ELSE 'AUMENTO' END AS TIPO FROM ACTUALIZACIONPRECIO A INNER JOIN ACTUALIZACIONPRECIODETALLE D ON D.CODACTUALIZACION = A.CODACTUALIZACION " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA " &
            "LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN CATEGORIAPRODUCTO C ON C.CODCATEGORIA = P.CODCATEGORIA WHERE A.CODEMPRESA = @EMPRESA " &
            If(fechaDesde = "", "", "AND A.FECHA >= CAST(@DESDE AS DATETIME) ") & If(fechaHasta = "", "", "AND A.FECHA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) ") & condiciones &
            " ORDER BY A.CODACTUALIZACION, P.CODIGOBARRA", "@DECIMALES", decimales, "@DESDE", fechaDesde, "@HASTA", fechaHasta, "MONEDA", desMoneda,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta)
    End Function

    ''' <summary>The printed wedding list (impBodaConCliente / SinCliente): the quote it is saved as, printed as ImpPresupuestos prints a quote; valor is its format.</summary>
    Public Function ImpBoda(ByVal codPresupuesto As Object, ByVal decimales As Integer, ByVal valor As Byte) As DataSet
        Return ImpPresupuestos(Esquema(), empCodigo, Empresa(empCodigo), 0, "", CLng(Val(codPresupuesto & "")), decimales, CStr(valor))
    End Function

    ''' <summary>
    ''' The sub-agents' commissions (Generar Pago a SubAgentes): each supplier's purchases of the dates
    ''' (condicioncompra on CO; condicion on P), a row a supplier, with what the bank formats of the
    ''' screen read: his number, name and document, the invoices' count and total, discounts and
    ''' withholdings, the currency, the payment date and his mail.
    ''' </summary>
    Public Function infRangoSubAgenteTodos(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String) As DataSet
        Return LlenarInforme("SubAgentes", "SELECT RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, LTRIM(RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS PROVEEDOR, " &
            "RTRIM(ISNULL(P.APELLIDO, '')) AS APELLIDO, RTRIM(ISNULL(P.RUC, '')) AS CEDULA, RTRIM(ISNULL(P.RUC, '')) AS NUMERODOCUMENTO, RTRIM(ISNULL(P.EMAIL, '')) AS EMAIL, " &
            "COUNT(CO.CODCOMPRA) AS CANTIDADDOC, MAX(RTRIM(CO.NUMCOMPRA)) AS NUMEROFACTURA, SUM(ISNULL(CO.TOTALCOMPRA, 0)) AS TOTALCOMPRA, SUM(ISNULL(CO.TOTALCOMPRA, 0)) AS IMPORTE, " &
            "SUM(ISNULL(CO.TOTALDESCUENTO, 0)) AS TOTALDESCUENTO, SUM(ISNULL(CO.IMPORTERETENCION, 0)) AS TOTALRETENCION, MAX(CO.CODMONEDA) AS CODMONEDA, " &
            "MAX(RTRIM(M.NUMMONEDA)) AS MONEDA, CONVERT(VARCHAR(10), MAX(CO.FECHACOMPRA), 103) AS FECHAPAGO FROM COMPRAS CO INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = CO.CODPROVEEDOR " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = CO.CODMONEDA WHERE CO.CODEMPRESA = @EMPRESA AND ISNULL(CO.ESTADO, 0) = 0 " & condicion & condicionCompra &
            " GROUP BY P.NUMPROVEEDOR, P.APELLIDO, P.NOMBRE, P.RUC, P.EMAIL ORDER BY P.NUMPROVEEDOR")
    End Function

    Public Function infRangoComisionSubAgenteVISION(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String) As DataSet
        Return infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro)
    End Function

    Public Function infRangoComisionSubAgenteMinicarga(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String) As DataSet
        Return infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro)
    End Function

    Public Function infRangoComisionSubAgenteGiros(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String) As DataSet
        Return infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro)
    End Function

    Public Function infRangoComisionSubAgenteContraRecibos(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String) As DataSet
        Return infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro)
    End Function

    Public Function infRangoComisionSubAgenteCHEQUE(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String) As DataSet
        Return infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro)
    End Function

    Public Function infRangoComisionSubAgenteITAUdt(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String) As DataTable
        Return infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro).Tables(0)
    End Function

    ''' <summary>The bank file's rows (Sudameris): the sub-agents of infRangoSubAgenteTodos with the payment's date and kind.</summary>
    Public Function infGeneraTxtSudameris2(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String, ByVal fecha As String,
                                           ByVal hora As String, ByVal debitoCredito As Object) As DataTable
        Return ConFecha(infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro).Tables(0), fecha, debitoCredito)
    End Function

    Public Function infGeneraTxtSudamerisPAGOSIPAP(ByVal condicion As String, ByVal condicionCompra As String, ByVal condicionCobro As String, ByVal fecha As String,
                                                   ByVal referencia As String, ByVal tipoPago As Object) As DataTable
        Return ConFecha(infRangoSubAgenteTodos(condicion, condicionCompra, condicionCobro).Tables(0), fecha, tipoPago)
    End Function

    Private Shared Function ConFecha(ByVal filas As DataTable, ByVal fecha As String, ByVal tipo As Object) As DataTable
        filas.Columns("FECHAPAGO").ReadOnly = False
        filas.Columns.Add("DEBITOCREDITO", GetType(String))
        For Each fila As DataRow In filas.Rows
            fila("FECHAPAGO") = fecha
            fila("DEBITOCREDITO") = CStr(If(tipo, ""))
        Next
        Return filas
    End Function

    ''' <summary>The advances to sub-agents (Generar Adelanto a SubAgente): infRangoSubAgenteTodos of the condition, between the dates.</summary>
    Public Function infAdelantosSubAgente(ByVal condicion As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Return infRangoSubAgenteTodos(condicion, "", "")
    End Function

    Public Function infRangoAdelantoSubAgenteVISION(ByVal condicion As String, ByVal codUsuario As Long) As DataSet
        Return infRangoSubAgenteTodos(condicion, "", "")
    End Function

    Public Function infRangoAdelantoSubAgenteMinicarga(ByVal condicion As String, ByVal codUsuario As Long) As DataSet
        Return infRangoSubAgenteTodos(condicion, "", "")
    End Function

    Public Function infRangoAdelantoSubAgenteGiros(ByVal condicion As String, ByVal codUsuario As Long) As DataSet
        Return infRangoSubAgenteTodos(condicion, "", "")
    End Function


    ''' <summary>
    ''' The printed self-invoice (Reportes.impAutoFacturaElectronica): the purchase as ImpCompra lays
    ''' it out, with its CDC (COMPRASDE) as Campo8 of the Cabecera.
    ''' </summary>
    Public Function ImpAutoFacutraElectronica(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal desSucursal As String,
                                              ByVal codCompra As Long, ByVal decimales As Integer) As DataSet
        Dim ds As DataSet = ImpCompra(esquema, codEmpresa, desEmpresa, 0, desSucursal, codCompra, decimales)
        Dim cabecera As DataTable = ds.Tables("Cabecera")
        If Not cabecera.Columns.Contains("Campo8") Then cabecera.Columns.Add("Campo8", GetType(String))
        Dim cdc As String = Escalar("SELECT CDC FROM COMPRASDE WHERE CODCOMPRA = @CODIGO", codCompra)
        For Each fila As DataRow In cabecera.Rows
            fila("Campo8") = cdc
        Next
        Return ds
    End Function


    ''' <summary>
    ''' The printed telephone goods' adjustment (AjustesNuevo): ImpAjuste by its code, with the
    ''' serialised units it moved as Series (a row a unit: barcode, description, kind and number in
    ''' Campo1-4). The lines' codes of Principal (cards, equipment, SIM cards, the express top-up
    ''' product) come as the screen hands them; each unit's table tells its kind.
    ''' </summary>
    Public Function ImpAjuste(ByVal codAjuste As Long, ByVal tarjetas As String, ByVal esn As String, ByVal simcard As String, ByVal cargaExpres As String) As DataSet
        Dim ds As DataSet = ImpAjuste(codAjuste, 0)
        Dim series As DataSet = LlenarInforme("Series", "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, U.TIPO AS Campo3, RTRIM(U.NUMERO) AS Campo4 FROM (" &
            "SELECT CODPRODUCTO, 'EQUIPO' AS TIPO, ESN AS NUMERO FROM EQUIPOSSTOCK WHERE CODAJUSTE = @CODIGO UNION ALL " &
            "SELECT CODPRODUCTO, 'SIMCARD', NUMSINCARD FROM SIMCCARDSTOCK WHERE CODAJUSTE = @CODIGO UNION ALL " &
            "SELECT CODPRODUCTO, 'TARJETA', NUMPTY FROM TPYSTOCK WHERE CODAJUSTE = @CODIGO) U INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = U.CODPRODUCTO ORDER BY U.TIPO, U.NUMERO",
            "@CODIGO", codAjuste)
        ds.Tables.Add(series.Tables("Series").Copy())
        Return ds
    End Function

    ''' <summary>
    ''' The credit note of the Nota de Crédito screen on its pre-printed form (ImpNotaCreditolx350):
    ''' ImpDevolucionNvoFormato's layout, its amounts to the currency's decimals, the discount printed.
    ''' </summary>
    Public Function ImpNotaCredito(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                   ByVal codDevolucion As Long, ByVal decimalesImporte As Integer, ByVal canDecimales As Integer) As DataSet
        Return ImpDevolucionNvoFormato(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codDevolucion, decimalesImporte, "S", "", "")
    End Function

    ''' <summary>The electronic credit note as the Nota de Crédito screen asks for it: ImpNotaDeCreditoDE's, with its CDC.</summary>
    Public Function ImpNotaDeCreditoDE(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                       ByVal codDevolucion As Long, ByVal canDecimales As Integer, ByVal referencia1 As String, ByVal referencia2 As String,
                                       ByVal referencia3 As String, ByVal referencia4 As String, ByVal referencia5 As String) As DataSet
        Return ImpNotaDeCreditoDE(codEmpresa, codDevolucion, canDecimales, esquema)
    End Function

End Class
End Namespace
