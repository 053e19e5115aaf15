Namespace SentInformes
''' <summary>
''' The reports of the screens M and O: the lists of models, works and active brands, the movements
''' of social supports, order transfers, sales for the tax book and products, and the recipes.
''' </summary>
Partial Public Class Informes

    ''' <summary>The models (MODELOS) of the company, for the Modelos screen's list.</summary>
    Public Function infModelos(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("MODELOS", "MODELOS", Orden(tipo, "MODELOS"), titulo)
    End Function

    ''' <summary>The works (OBRA) of the company, for the Obra screen's list.</summary>
    Public Function infObra(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("OBRA", "OBRA", Orden(tipo, "OBRA"), titulo)
    End Function

    ''' <summary>
    ''' Listado de Marcas Activas: the lines (L) whose active products have stock in a branch
    ''' (condicion on PS.CODSUCURSAL and L.NUMLINEA), as the table lists print.
    ''' </summary>
    Public Function infMarcasActivas(ByVal condicion As String, ByVal titulo As String) As DataSet
        Return Listado("Listado", "SELECT DISTINCT RTRIM(L.NUMLINEA) AS CODIGO, RTRIM(L.DESLINEA) AS DESCRIPCION, @EMPRESADES AS EMPRESA, @P0 AS TITULO " &
            "FROM LINEA L INNER JOIN PRODUCTOS P ON P.CODLINEA = L.CODLINEA INNER JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO " &
            "WHERE L.CODEMPRESA = @EMPRESA AND P.PRODUCTOACTIVO = 1 AND PS.CANTIDAD > 0", condicion, "CODIGO", titulo)
    End Function

    ''' <summary>
    ''' Movimiento de Apoyos: the social supports (A) of the ranges (condiciones on S, P, A, PR the
    ''' supplier that pays a share, VE the seller of the sale that used it, D the supplier's donation
    ''' in force), one row a share, in the report currency.
    ''' </summary>
    Public Function InfMovimientoApoyo(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                       ByVal desdeSucursal As String, ByVal sucursalDesde As String, ByVal hastaSucursal As String, ByVal sucursalHasta As String,
                                       ByVal desdeProducto As String, ByVal productoDesde As String, ByVal hastaProducto As String, ByVal productoHasta As String,
                                       ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String, ByVal todasPaginas As Byte, ByVal orden As Byte,
                                       ByVal desdeVendedor As String, ByVal vendedorDesde As String, ByVal hastaVendedor As String, ByVal vendedorHasta As String) As DataSet
        Return LlenarInforme("MovimientoApoyo", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(A.NUMAPOYO) AS NUMAPOYO, CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHA, " &
            "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(RTRIM(PR.NOMBRE), '') AS PROVEEDOR, ISNULL(RTRIM(V.NUMVENTA), '') AS NUMVENTA, ISNULL(RTRIM(VE.DESVENDEDOR), '') AS VENDEDOR, ISNULL(RTRIM(D.NUMDONACION), '') AS NUMDONACION, " &
            EnMoneda("A.TOTALAPOYO", "A") & " AS TOTALAPOYO, " & EnMoneda("ISNULL(AD.MONTO, 0)", "A") & " AS MONTO, @TODAS AS TODASPAGINAS " &
            "FROM APOYOSOCIAL A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = A.CODPRODUCTO " &
            "INNER JOIN CLIENTES C ON C.CODCLIENTE = A.CODCLIENTE LEFT JOIN APOYOSOCIALDETALLE AD ON AD.CODAPOYO = A.CODAPOYO " &
            "LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = AD.CODPROVEEDOR LEFT JOIN VENTAS V ON V.CODVENTA = A.CODVENTA LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "LEFT JOIN DONACION D ON D.CODPROVEEDOR = AD.CODPROVEEDOR AND D.CODEMPRESA = A.CODEMPRESA AND A.FECHA BETWEEN D.FECHAEMISION AND D.FECHAVCTO " &
            "WHERE A.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, A.FECHA, A.NUMAPOYO, AD.LINEANUMERO",
            ConMoneda(moneda, cotizacion, decimales, "@TODAS", todasPaginas, "MONEDA", desMoneda, "SUCURSALDESDE", (desdeSucursal & " " & sucursalDesde).Trim,
                      "SUCURSALHASTA", (hastaSucursal & " " & sucursalHasta).Trim, "PRODUCTODESDE", (desdeProducto & " " & productoDesde).Trim,
                      "PRODUCTOHASTA", (hastaProducto & " " & productoHasta).Trim, "VENDEDORDESDE", (desdeVendedor & " " & vendedorDesde).Trim,
                      "VENDEDORHASTA", (hastaVendedor & " " & vendedorHasta).Trim, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Movimiento de Orden Transferencias: the lines of the order transfers (T) of the ranges
    ''' (condiciones on S the ordering branch, SR the branch it is asked of, P and T.FECHA), with their
    ''' cost and total in the report currency, in the screen's order (NROTRANSFERENCIA, FECHA ...).
    ''' </summary>
    Public Function InfMovimientoOrdenTransferencias(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal fechaDesde As String,
                                                     ByVal fechaHasta As String, ByVal condiciones As String, ByVal orden As String) As DataSet
        Dim costo As String = EnMoneda("ISNULL(D.COSTO, 0)", "T")
        Return LlenarInforme("MovimientoTransferencias", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "SR.NUMSUCURSAL AS NUMSUCURSALDESTINO, RTRIM(SR.DESSUCURSAL) AS DESSUCURSALDESTINO, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS TIPOCOMPROBANTE, " &
            "RTRIM(T.NUMORDEN) AS NROTRANSFERENCIA, T.FECHA AS FECHATRANSFERENCIA, CONVERT(VARCHAR(10), T.FECHA, 103) AS FECHA, D.CANTIDAD, " &
            costo & " AS COSTOULTIMO, D.CANTIDAD * " & costo & " AS TOTALTRANSFERENCIA " &
            "FROM ORDENTRANSFERENCIA T INNER JOIN ORDENTRANSFERDETALLE D ON D.CODORDENTRANSFER = T.CODORDENTRANSFER INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL LEFT JOIN SUCURSAL SR ON SR.CODSUCURSAL = T.SUCURSALDESTINATARIO " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE WHERE T.CODEMPRESA = @EMPRESA " & condiciones &
            Ordenado("NROTRANSFERENCIA, CODIGO", orden),
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Movimiento Ventas Hechauka: the sales (condiciones on V and S, condicionesHechauka the vouchers
    ''' that go to the tax book) and the returns (condicionesDevoluciones on D and S) of the dates, one
    ''' row a document with the customer's RUC and its exempt, taxed and VAT amounts in the report
    ''' currency; a return's amounts are negative.
    ''' </summary>
    Public Function InfMovimientoVentasHechauka(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                                ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condiciones As String,
                                                ByVal condicionesHechauka As String, ByVal condicionesDevoluciones As String) As DataSet
        Dim documento As String = "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, {0} AS TIPO, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS COMPROBANTE, " &
            "RTRIM({1}.{2}) AS NUMERO, {1}.{3} AS FECHAORDEN, CONVERT(VARCHAR(10), {1}.{3}, 103) AS FECHA, ISNULL(RTRIM(CL.RUC), '') AS RUC, " &
            "RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS CLIENTE, " &
            "{4} * " & EnMoneda("ISNULL({1}.TOTALEXENTA, 0)", "{1}") & " AS EXENTA, {4} * " & EnMoneda("ISNULL({1}.TOTALGRAVADA, 0)", "{1}") & " AS GRAVADA, " &
            "{4} * " & EnMoneda("ISNULL({1}.TOTALIVA, 0)", "{1}") & " AS IVA "
        Return LlenarInforme("MovimientoVentasHechauka",
            String.Format(documento, "'VENTA'", "V", "NUMVENTA", "FECHAVENTA", "1") &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones & condicionesHechauka &
            " UNION ALL " & String.Format(documento, "'DEVOLUCION'", "D", "NUMDEVOLUCION", "FECHADEVOLUCION", "-1") &
            "FROM DEVOLUCION D INNER JOIN SUCURSAL S ON S.CODSUCURSAL = D.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = D.CODCLIENTE " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE D.CODEMPRESA = @EMPRESA AND ISNULL(D.ESTADO, 0) <> 5 " & condicionesDevoluciones &
            " ORDER BY NUMSUCURSAL, FECHAORDEN, TIPO DESC, NUMERO",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta))
    End Function

    ''' <summary>
    ''' Movimientos por Referencia: every stock movement of the products between the dates, with the
    ''' product's family, line and group, filtered by condiciones on the columns NUMSUCURSAL, CODIGO,
    ''' NUMFAMILIA, NUMLINEA and NUMRUBRO, by branch, product and date.
    ''' </summary>
    Public Function InfMovimientosReferencia(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                             ByVal condiciones As String) As DataSet
        Return LlenarInforme("FichaArticulo", "SELECT * FROM (SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, " &
            "F.NUMFAMILIA, L.NUMLINEA, R.NUMRUBRO, MV.FECHA AS ORDENFECHA, CONVERT(VARCHAR(10), MV.FECHA, 103) AS FECHA, MV.MOVIMIENTO, RTRIM(MV.NUMERO) AS NUMERO, MV.ENTRADA, MV.SALIDA " &
            "FROM (" & MovimientosProducto & ") MV INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MV.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MV.CODSUCURSAL " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO) X " &
            "WHERE 1 = 1 " & If(fechaDesde = "", "", "AND ORDENFECHA >= CAST(@DESDE AS DATETIME) ") & If(fechaHasta = "", "", "AND ORDENFECHA <= CAST(@HASTA AS DATETIME) ") & condiciones &
            " ORDER BY NUMSUCURSAL, CODIGO, ORDENFECHA",
            "@DESDE", fechaDesde, "@HASTA", fechaHasta, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' A cooked products' recipe (PRODUCCIONRECETA): its header and its ingredients with their
    ''' quantity, last cost and total to the decimals given; tipo 1 prints the costs.
    ''' </summary>
    Public Function ImpReceta(ByVal codReceta As Long, ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return LlenarInforme("Receta", Receta & "WHERE R.CODRECETA = @CODIGO AND R.CODEMPRESA = @EMPRESA ORDER BY D.CODLINEA",
            "@CODIGO", codReceta, "@DECIMALES", decimales, "TIPO", tipo)
    End Function

    ''' <summary>Every recipe of the company with its ingredients, as ImpReceta prints one.</summary>
    Public Function InfRecetas(ByVal decimales As Integer, ByVal tipo As Integer) As DataSet
        Return LlenarInforme("Receta", Receta & "WHERE R.CODEMPRESA = @EMPRESA ORDER BY R.NUMRECETA, D.CODLINEA", "@DECIMALES", decimales, "TIPO", tipo)
    End Function

    Private Const Receta As String = "SELECT R.CODRECETA, RTRIM(R.NUMRECETA) AS NUMRECETA, CONVERT(VARCHAR(10), R.FECHARECETA, 103) AS FECHA, R.RENDIMIENTO, R.ESTADO, " &
        "RTRIM(P.CODIGOBARRA) AS CODIGOPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CODLINEA, RTRIM(PD.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PD.DESPRODUCTO) AS DESCRIPCION, " &
        "D.CANTIDAD, ROUND(ISNULL(PD.ULTIMOCOSTO, 0), @DECIMALES) AS COSTO, ROUND(D.CANTIDAD * ISNULL(PD.ULTIMOCOSTO, 0), @DECIMALES) AS TOTAL " &
        "FROM PRODUCCIONRECETA R INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = R.CODPRODUCTO INNER JOIN PRODUCCIONRECETADET D ON D.CODRECETA = R.CODRECETA " &
        "INNER JOIN PRODUCTOS PD ON PD.CODPRODUCTO = D.CODPRODUCTO "

    ''' <summary>
    ''' An order transfer (ORDENTRANSFERENCIA) to print: its number, date, the branch that orders and
    ''' the one it is asked of, and its lines with their quantity, under the session's company; xsd
    ''' (the layout's schema) and desEmpresa are not needed for that.
    ''' </summary>
    Public Function ImpOrdenTransferencia(ByVal xsd As String, ByVal desEmpresa As String, ByVal codOrden As String) As DataSet
        Return LlenarInforme("OrdenTransferencia", "SELECT RTRIM(T.NUMORDEN) AS NUMORDEN, CONVERT(VARCHAR(10), T.FECHA, 103) AS FECHA, RTRIM(S.DESSUCURSAL) AS SUCURSAL, " &
            "ISNULL(RTRIM(SR.DESSUCURSAL), '') AS SUCURSALDESTINATARIO, D.LINEANUMERO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD " &
            "FROM ORDENTRANSFERENCIA T INNER JOIN ORDENTRANSFERDETALLE D ON D.CODORDENTRANSFER = T.CODORDENTRANSFER INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL LEFT JOIN SUCURSAL SR ON SR.CODSUCURSAL = T.SUCURSALDESTINATARIO " &
            "WHERE T.CODORDENTRANSFER = @CODIGO ORDER BY D.LINEANUMERO", "@CODIGO", Val(codOrden))
    End Function

    ''' <summary>
    ''' A purchase order to print: its header (supplier, branch, currency, delivery time) and its lines
    ''' with their cost and total in the order's currency, to the decimals given.
    ''' </summary>
    Public Function ImpOrdenCompra(ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return LlenarInforme("OrdenCompra", "SELECT RTRIM(OC.NUMORDENCOMPRA) AS NUMORDENCOMPRA, CONVERT(VARCHAR(10), OC.FECHAORDEN, 103) AS FECHAORDEN, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(PRO.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PRO.NOMBRE, '')) + ' ' + RTRIM(ISNULL(PRO.APELLIDO, '')) AS PROVEEDOR, ISNULL(RTRIM(M.DESMONEDA), '') AS DESMONEDA, " &
            "ISNULL(OC.PLAZOENTREGA, '') AS PLAZOENTREGA, D.LINEANUMERO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, " &
            "ROUND(D.COSTO, @DECIMALES) AS COSTO, ROUND(D.CANTIDAD * D.COSTO, @DECIMALES) AS TOTAL " &
            "FROM ORDENCOMPRA OC INNER JOIN ORDENCOMPRADETALLE D ON D.CODORDENCOMPRA = OC.CODORDENCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = OC.CODSUCURSAL INNER JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = OC.CODPROVEEDOR LEFT JOIN MONEDA M ON M.CODMONEDA = OC.CODMONEDA " &
            "WHERE OC.CODORDENCOMPRA = @CODIGO AND OC.CODEMPRESA = @EMPRESA ORDER BY D.LINEANUMERO", "@CODIGO", codOrden, "@DECIMALES", decimales)
    End Function

    ''' <summary>The lines of the transfers that the replenishment generated (TRA.CODREPOSICION), by transfer; filtro narrows them further.</summary>
    Public Function infTransferenciasReposicion(ByVal filtro As String, ByVal codReposicion As String, ByVal codEmpresa As Long) As DataSet
        Return InfControlCargaTransferencias(0, "", "", 0, "", "", "", "", "AND TRA.CODREPOSICION = " & CLng(Val(codReposicion)) & " " & filtro, 0, 0)
    End Function

    ''' <summary>
    ''' Control de Carga of the transfers that the replenishment (its code and number) generated, one
    ''' row a line with its cost and total in the report currency (moneda, at cotizacion).
    ''' </summary>
    Public Function infControlCargaTransferenciasRep(ByVal moneda As Object, ByVal cotizacion As String, ByVal decimales As Integer, ByVal codReposicion As Object,
                                                     ByVal numReposicion As String, ByVal codEmpresa As Long) As DataSet
        Return InfControlCargaTransferencias(moneda, "", cotizacion, decimales, "", "", "", "", "AND TRA.CODREPOSICION = " & CLng(Val(codReposicion)) & " ", 0, 0)
    End Function

    ''' <summary>
    ''' The kitchen's ticket of a table: the lines of detalles marked to print (Imprimir; their
    ''' Cantidad and Desproducto) with the table and its waiter, printed on the printer named; none
    ''' when no printer is named or no line is marked.
    ''' </summary>
    Public Sub imprimirDetalleMesaParaCocina(ByVal mesa As String, ByVal mozo As String, ByVal detalles As DataTable, ByVal impresora As String)
        If impresora = "" Then Exit Sub
        Dim comanda As New DataTable("Comanda")
        For Each columna As String In {"MESA", "MOZO", "CANTIDAD", "DESCRIPCION"}
            comanda.Columns.Add(columna)
        Next
        For Each linea As DataRow In detalles.Rows
            If Not IsDBNull(linea("Imprimir")) AndAlso CBool(linea("Imprimir")) Then comanda.Rows.Add(mesa, mozo, linea("Cantidad"), linea("Desproducto"))
        Next
        If comanda.Rows.Count = 0 Then Exit Sub
        Dim datos As New DataSet
        datos.Tables.Add(comanda)
        Dim ticket As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ticket.SetDataSource(datos)
        ticket.PrintOptions.PrinterName = impresora
        ticket.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' The preparation order (number numOrden) of the sale (codVenta): the sale's header, customer
    ''' and branch, and each product of the order with its quantity sold, prepared by the order and
    ''' prepared in all, what is still to prepare and the branch that prepares it.
    ''' </summary>
    Public Function InfOrdenPreparacion(ByVal codVenta As String, ByVal numOrden As String, ByVal empresa As String, ByVal path As String) As DataSet
        Return OrdenPreparacion("OrdenPreparacion", codVenta, numOrden, empresa, "")
    End Function

    ''' <summary>The lines of the preparation order that still have something to prepare.</summary>
    Public Function infOrdenPreparacionPendiente(ByVal codVenta As String, ByVal numOrden As String, ByVal empresa As String, ByVal path As String) As DataSet
        Return OrdenPreparacion("OrdenPreparacionPendiente", codVenta, numOrden, empresa, "WHERE PENDIENTEPREPARAR > 0 ")
    End Function

    Private Function OrdenPreparacion(ByVal tabla As String, ByVal codVenta As String, ByVal numOrden As String, ByVal empresa As String, ByVal condicion As String) As DataSet
        Return LlenarInforme(tabla, "SELECT * FROM (SELECT RTRIM(OPR.NUMORPREPARACION) AS NUMORPREPARACION, CONVERT(VARCHAR(10), OPR.FECHAORPREPARACION, 103) AS FECHAORPREPARACION, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
            "RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE, ISNULL(RTRIM(V.DIRENVIO), '') AS DIRECCION, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
            "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, VD.CANTIDADVENTA, OPR.CANTIDAD AS CANTIDADAPREPARAR, " &
            "(SELECT ISNULL(SUM(O.CANTIDAD), 0) FROM ORDENPREPARACION O WHERE O.CODVENTA = OPR.CODVENTA AND O.CODPRODUCTO = OPR.CODPRODUCTO) AS CANTIDADPREPARADA, " &
            "VD.CANTIDADVENTA - (SELECT ISNULL(SUM(O.CANTIDAD), 0) FROM ORDENPREPARACION O WHERE O.CODVENTA = OPR.CODVENTA AND O.CODPRODUCTO = OPR.CODPRODUCTO) AS PENDIENTEPREPARAR, " &
            "ISNULL(RTRIM(SP.DESSUCURSAL), '') AS DEPOSITO, @P0 AS EMPRESADES " &
            "FROM ORDENPREPARACION OPR INNER JOIN VENTAS V ON V.CODVENTA = OPR.CODVENTA INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = OPR.CODVENTA AND VD.CODPRODUCTO = OPR.CODPRODUCTO " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = OPR.CODPRODUCTO INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN SUCURSAL SP ON SP.CODSUCURSAL = OPR.CODSUCORDENPRE " &
            "WHERE OPR.CODEMPRESA = @EMPRESA AND OPR.CODVENTA = @VENTA AND RTRIM(OPR.NUMORPREPARACION) = @ORDEN) ORDEN " & condicion & "ORDER BY CODIGO",
            "@VENTA", CLng(Val(codVenta)), "@ORDEN", numOrden.Trim, "@P0", empresa)
    End Function

    ''' <summary>The pasta production order (codOrden) as its printout reads it.</summary>
    Public Function ImpOrdenProduccionPasta(ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return ImpOrdenProduccion("ORDENPRODUCCIONPASTA", "ORDENPRODUCCIONPASTADETALLE", "ORDENPRODUCCIONPASTAMATERIAPRIMA", "CODORDENPRODUCCION", "CODPRODUCTOMATERIAPRIMA", codOrden, decimales)
    End Function

    ''' <summary>The pre-mix production order (codOrden) as its printout reads it, as the pasta order's (ImpOrdenProduccionPasta).</summary>
    Public Function ImpOrdenProduccionPreMezcla(ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return ImpOrdenProduccion("ORDENPRODUCCIONPREMEZCLA", "ORDENPRODUCCIONPREMEZCLADETALLE", "ORDENPRODUCCIONPREMEZCLAMATERIAPRIMA", "CODORDENPRODUCCION", "CODPRODUCTOMATERIAPRIMA", codOrden, decimales)
    End Function

    ''' <summary>The factory production order (codOrden) as its printout reads it, as the pasta order's (ImpOrdenProduccionPasta).</summary>
    Public Function ImpOrdenProduccionFabrica(ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return ImpOrdenProduccion("ORDENPRODUCCIONFABRICA", "ORDENPRODUCCIONDETALLEFABRICA", "ORDENPRODUCCIONMATERIAPRIMAFABRICA", "CODORDENPRODUCCION", "CODPRODUCTOMATERIAPRIMA", codOrden, decimales)
    End Function

    ''' <summary>The cooked goods' production order (codOrden) as its printout reads it, as the pasta order's (ImpOrdenProduccionPasta).</summary>
    Public Function ImpOrdenProduccionCocinados(ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return ImpOrdenProduccion("ORDENPRODCOCINADO", "ORDENPRODCOCINADODET", "ORDENPRODCOCINADOMP", "CODORDENPROD", "CODPRODUCTOMP", codOrden, decimales)
    End Function

    ''' <summary>The derived products' production order (codOrden) as its printout reads it, as the pasta order's (ImpOrdenProduccionPasta).</summary>
    Public Function ImpOrdenProduccionDerivado(ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return ImpOrdenProduccion("ORDENPRODUCCIONDERIVADO", "ORDENPRODUCCIONDERIVADODETALLE", "ORDENPRODUCCIONDERIVADOMATERIAPRIMA", "CODORDENPRODUCCION", "CODPRODUCTOMATERIAPRIMA", codOrden, decimales)
    End Function

    ''' <summary>The production order (codOrden, ORDENPRODUCCION) as its printout reads it, as the pasta order's (ImpOrdenProduccionPasta).</summary>
    Public Function ImpOrdenProduccion(ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return ImpOrdenProduccion("ORDENPRODUCCION", "ORDENPRODUCCIONDETALLE", "ORDENPRODUCCIONMATERIAPRIMA", "CODORDENPRODUCCION", "CODPRODUCTOMATERIAPRIMA", codOrden, decimales)
    End Function

    ''' <summary>The same, as the screen Orden de Producción asks for it, under the session's company.</summary>
    Public Function ImpOrdenProduccion(ByVal xsd As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Return ImpOrdenProduccion(codOrden, decimales)
    End Function

    ''' <summary>
    ''' The labels of a production order's products, a label a unit made, as the labels of a purchase
    ''' (ImpEtiquetasCompras): each with the product's lowest sale price of the branch.
    ''' </summary>
    Public Function ImpEtiquetas(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                 ByVal decimales As Integer, ByVal desSucursal As String, ByVal codOrden As Long) As DataSet
        Return EtiquetasLineas("ORDENPRODUCCIONDETALLE", "CODLINEA", "CANTIDAD", "CODORDENPRODUCCION", codOrden, codSucursal, decimales, desSucursal)
    End Function

    ''' <summary>
    ''' A production order of the table given (its lines in the table detalle, its raw materials in
    ''' the table materiaPrima, both joined on the order's key column clave, the raw material's product
    ''' in column productoMP): table OrdenProduccion, the order's header with each product to make
    ''' (quantity, cost and total to the decimals given), and table MateriaPrima, the raw materials it
    ''' takes from each branch.
    ''' </summary>
    Private Function ImpOrdenProduccion(ByVal tabla As String, ByVal detalle As String, ByVal materiaPrima As String, ByVal clave As String, ByVal productoMP As String, ByVal codOrden As Long, ByVal decimales As Integer) As DataSet
        Dim orden As DataSet = LlenarInforme("OrdenProduccion", "SELECT OP." & clave & " AS CODORDENPRODUCCION, OP.NUMEROOP, CONVERT(VARCHAR(10), OP.FECHAOP, 103) AS FECHA, " &
            "RTRIM(S.DESSUCURSAL) AS SUCURSAL, RTRIM(T.DESCOMPROBANTE) AS COMPROBANTE, RTRIM(PR.APELLIDO) + ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR, " &
            "RTRIM(ISNULL(OP.OBSERVACION, '')) AS OBSERVACION, RTRIM(M.DESMONEDA) AS MONEDA, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " &
            "OD.CANTIDAD, ROUND(OD.COSTO, @DECIMALES) AS COSTO, ROUND(OD.CANTIDAD * OD.COSTO, @DECIMALES) AS TOTAL " &
            "FROM " & tabla & " OP INNER JOIN " & detalle & " OD ON OD." & clave & " = OP." & clave & " " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = OD.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = OP.CODSUCURSAL " &
            "INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = OP.CODCOMPROBANTE INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = OP.CODPROVEEDOR " &
            "INNER JOIN MONEDA M ON M.CODMONEDA = OP.CODMONEDA WHERE OP.CODEMPRESA = @EMPRESA AND OP." & clave & " = @ORDEN ORDER BY OD.CODLINEA",
            "@ORDEN", codOrden, "@DECIMALES", decimales)
        orden.Merge(LlenarInforme("MateriaPrima", "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS PRODUCTO, " &
            "MT.CANTIDAD, ROUND(MT.COSTO, @DECIMALES) AS COSTO, ROUND(MT.CANTIDAD * MT.COSTO, @DECIMALES) AS TOTAL " &
            "FROM " & materiaPrima & " MT INNER JOIN " & tabla & " OP ON OP." & clave & " = MT." & clave & " " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = MT.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MT." & productoMP & " " &
            "WHERE OP.CODEMPRESA = @EMPRESA AND MT." & clave & " = @ORDEN", "@ORDEN", codOrden, "@DECIMALES", decimales))
        Return orden
    End Function

End Class
End Namespace
