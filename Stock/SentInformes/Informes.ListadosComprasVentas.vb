Namespace SentInformes
''' <summary>
''' The listings of Informes > Compras, Presupuestos and Ventas: each returns the rows that its
''' report prints, with the screen's range descriptions as columns for the header. The condition
''' comes from the screen (" AND column ..." text over the aliases that each listing names).
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The purchases of the ranges by supplier and laboratory, a row for each product bought, its
    ''' amount at the purchase's rate. The condition uses C (COMPRAS), PR (PROVEEDOR), M (MONEDA),
    ''' S (SUCURSAL), TC (TIPOCOMPROBANTE) and L (LABORATORIO).
    ''' </summary>
    Public Function infResumenComprasProvLab(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal sucursalDesde As String, ByVal sucursalHasta As String,
                                             ByVal desdeProveedor As String, ByVal hastaProveedor As String, ByVal proveedorDesde As String,
                                             ByVal proveedorHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal comprobanteDesde As String,
                                             ByVal comprobanteHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal moneda As String,
                                             ByVal simbolo As String, ByVal decimales As Object, ByVal condicion As String, ByVal monedaDesde As String,
                                             ByVal monedaHasta As String, ByVal modalidad As Object, ByVal desdeLaboratorio As String, ByVal hastaLaboratorio As String,
                                             ByVal laboratorioDesde As String, ByVal laboratorioHasta As String) As DataSet
        Return Listado("ResumenComprasProvLab",
            "SELECT RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, RTRIM(ISNULL(L.DESLABORATORIO, '')) AS LABORATORIO, " &
            "RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(D.CANTIDADCOMPRA, 0) AS CANTIDAD, " &
            "ROUND(ISNULL(D.CANTIDADCOMPRA, 0) * ISNULL(D.COSTOUNITARIO, 0) * ISNULL(C.COTIZACION1, 1), 0) AS IMPORTE, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS PROVEEDORDESDE, @P3 AS PROVEEDORHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, " &
            "@P6 AS LABORATORIODESDE, @P7 AS LABORATORIOHASTA, @P8 AS MONEDA, @EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " &
            "LEFT JOIN LABORATORIO L ON L.CODLABORATORIO = P.CODLABORATORIO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 ",
            condicion, "PR.NUMPROVEEDOR, C.FECHACOMPRA", sucursalDesde, sucursalHasta, proveedorDesde, proveedorHasta, fechaDesde, fechaHasta,
            laboratorioDesde, laboratorioHasta, moneda)
    End Function

    ''' <summary>
    ''' The products sold in the ranges, a row for each line of a sale in force. The condition uses
    ''' V (VENTAS), S (SUCURSAL), VE (VENDEDOR), CL (CLIENTES), P (PRODUCTOS), L (LINEA),
    ''' F (FAMILIA) and CH (CHOFERES).
    ''' </summary>
    Public Function InfMovimientoVenta2(ByVal codMoneda As Object, ByVal moneda As String, ByVal simbolo As String, ByVal decimales As Object,
                                        ByVal desdeSucursal As String, ByVal sucursalDesde As String, ByVal hastaSucursal As String, ByVal sucursalHasta As String,
                                        ByVal desdeVendedor As String, ByVal vendedorDesde As String, ByVal hastaVendedor As String, ByVal vendedorHasta As String,
                                        ByVal desdeCliente As String, ByVal clienteDesde As String, ByVal hastaCliente As String, ByVal clienteHasta As String,
                                        ByVal desdeProducto As String, ByVal productoDesde As String, ByVal hastaProducto As String, ByVal productoHasta As String,
                                        ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal excluyente As Object,
                                        ByVal tipoPrecio As Object, ByVal modalidadPago As Object, ByVal lineaDesde As String, ByVal lineaHasta As String,
                                        ByVal familiaDesde As String, ByVal familiaHasta As String, ByVal desdeChofer As String, ByVal choferDesde As String,
                                        ByVal hastaChofer As String, ByVal choferHasta As String) As DataSet
        Return Listado("MovimientoVenta",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, RTRIM(V.NUMVENTA) AS NUMVENTA, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(D.CANTIDADVENTA, 0) AS CANTIDAD, ISNULL(D.PRECIOVENTANETO, 0) AS PRECIO, " &
            "ROUND(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0), 2) AS IMPORTE, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS CLIENTEDESDE, @P5 AS CLIENTEHASTA, " &
            "@P6 AS PRODUCTODESDE, @P7 AS PRODUCTOHASTA, @P8 AS FECHADESDE, @P9 AS FECHAHASTA, @P10 AS MONEDA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN CHOFERES CH ON CH.CODCHOFER = V.CODCHOFER " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 ",
            condicion, "V.FECHAVENTA, V.NUMVENTA", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, clienteDesde, clienteHasta,
            productoDesde, productoHasta, fechaDesde, fechaHasta, moneda)
    End Function

    ''' <summary>
    ''' The sales of the ranges by seller, a row for each product of each customer. The condition
    ''' uses V (VENTAS), S (SUCURSAL), VE (VENDEDOR), CL (CLIENTES), R (RUTAS), P (PRODUCTOS) and
    ''' MO (MONEDA).
    ''' </summary>
    Public Function InfVentasxVendedorResumen(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                              ByVal rutaDesde As String, ByVal rutaHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                              ByVal producto1 As String, ByVal productoDesde As String, ByVal productoHasta As String, ByVal producto2 As String,
                                              ByVal texto1 As String, ByVal texto2 As String, ByVal producto3 As String, ByVal texto3 As String, ByVal texto4 As String,
                                              ByVal texto5 As String, ByVal texto6 As String, ByVal texto7 As String, ByVal texto8 As String, ByVal texto9 As String,
                                              ByVal texto10 As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal monedaDesde As String,
                                              ByVal monedaHasta As String, ByVal decimales As Object, ByVal condicion As String, ByVal resumido As Object,
                                              ByVal tipoInforme As Object, ByVal moneda As Object) As DataSet
        Return Listado("VentasxVendedor",
            "SELECT RTRIM(ISNULL(VE.NUMVENDEDOR, '')) AS NUMVENDEDOR, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, RTRIM(ISNULL(CL.NUMCLIENTE, '')) AS NUMCLIENTE, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "SUM(ISNULL(D.CANTIDADVENTA, 0)) AS CANTIDAD, ROUND(SUM(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0)), 2) AS IMPORTE, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS CLIENTEDESDE, @P5 AS CLIENTEHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "LEFT JOIN RUTAS R ON R.CODRUTA = CL.CODRUTA LEFT JOIN MONEDA MO ON MO.CODMONEDA = V.CODMONEDA " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion &
            " GROUP BY VE.NUMVENDEDOR, VE.DESVENDEDOR, CL.NUMCLIENTE, CL.APELLIDO, CL.NOMBRE, P.CODIGOBARRA, P.DESPRODUCTO",
            "", "VE.NUMVENDEDOR, CL.NUMCLIENTE, P.CODIGOBARRA", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, clienteDesde, clienteHasta,
            fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The VAT of the sales of the ranges, a row for each sale in force, by day.
    ''' </summary>
    Public Function infResumenVentasIVADiario(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                              ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String,
                                              ByVal codMoneda As Object, ByVal numMoneda As String, ByVal moneda As String, ByVal simbolo As String,
                                              ByVal decimales As Object, ByVal condicion As String, ByVal monedaDesde As String, ByVal monedaHasta As String,
                                              ByVal orden As Object, ByVal orden1 As Object, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                              ByVal cuentaDesde As String, ByVal cuentaHasta As String, ByVal agrupar As Object) As DataSet
        Return ResumenVentasIVA("VentasIVADiario", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta, moneda, condicion)
    End Function

    ''' <summary>
    ''' The VAT of the sales of the ranges as infResumenVentasIVADiario, by month (MM/yyyy).
    ''' </summary>
    Public Function infResumenVentasIVAMensual(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String,
                                               ByVal codMoneda As Object, ByVal numMoneda As String, ByVal moneda As String, ByVal simbolo As String,
                                               ByVal decimales As Object, ByVal condicion As String, ByVal monedaDesde As String, ByVal monedaHasta As String,
                                               ByVal orden As Object, ByVal orden1 As Object, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                               ByVal cuentaDesde As String, ByVal cuentaHasta As String, ByVal agrupar As Object) As DataSet
        Return ResumenVentasIVA("VentasIVAMensual", "RIGHT(CONVERT(VARCHAR(10), V.FECHAVENTA, 103), 7)", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta, moneda, condicion)
    End Function

    ''' <summary>
    ''' The VAT of the sales in force (Informes > Ventas > Resumen de Iva): sucursal, comprobante,
    ''' client, exempt, taxed, VAT and total of each sale. The condition uses V (VENTAS),
    ''' S and SP (SUCURSAL), TC (TIPOCOMPROBANTE), CL (CLIENTES) and M (MONEDA).
    ''' </summary>
    Public Function infResumenIVA(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                  ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal moneda As String, ByVal condicion As String) As DataSet
        Return ResumenVentasIVA("ResumenIVA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta, moneda, condicion)
    End Function

    Private Function ResumenVentasIVA(ByVal tabla As String, ByVal periodo As String, ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String,
                                      ByVal clienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal moneda As String, ByVal condicion As String) As DataSet
        Return Listado(tabla,
            "SELECT " & periodo & " AS PERIODO, RTRIM(S.DESSUCURSAL) AS SUCURSAL, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, RTRIM(V.NUMVENTA) AS NUMVENTA, " &
            "RTRIM(ISNULL(CL.RUC, '')) AS RUC, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, " &
            "ISNULL(V.TOTALEXENTA, 0) AS EXENTA, ISNULL(V.TOTALGRAVADA, 0) AS GRAVADA, ISNULL(V.TOTALIVA, 0) AS IVA, ISNULL(V.TOTALVENTA, 0) AS TOTAL, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS CLIENTEDESDE, @P3 AS CLIENTEHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, @P6 AS MONEDA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN SUCURSAL SP ON SP.CODSUCURSAL = S.CODSUCURSALPERTENECE " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA " &
            "LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = TC.CODPLANCUENTA LEFT JOIN RUBROCLIENTE RP ON RP.CODRUBROCLIENTE = CL.CODRUBROCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 ",
            condicion, "V.FECHAVENTA, V.NUMVENTA", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta, moneda)
    End Function

    ''' <summary>
    ''' The commission of each seller on his sales in force of the ranges: the sales, their total and
    ''' the commission at the seller's percentage (VENDEDOR.PORCOMISION). The condition uses V (VENTAS),
    ''' S (SUCURSAL) and VN (VENDEDOR).
    ''' </summary>
    Public Function infComisionVendedor(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                        ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("ComisionVendedor",
            "SELECT RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS VENDEDOR, COUNT(V.CODVENTA) AS VENTAS, SUM(ISNULL(V.TOTALVENTA, 0)) AS TOTALVENTA, " &
            "ISNULL(VN.PORCOMISION, 0) AS PORCENTAJE, ROUND(SUM(ISNULL(V.TOTALVENTA, 0)) * ISNULL(VN.PORCOMISION, 0) / 100, 0) AS COMISION, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion &
            " GROUP BY VN.NUMVENDEDOR, VN.DESVENDEDOR, VN.PORCOMISION",
            "", "VN.NUMVENDEDOR", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The products of the quotes of the ranges, a row for each line. The condition uses
    ''' PV (PRESUPUESTOVENTAS), S (SUCURSAL), VE (VENDEDOR), CL (CLIENTES), P (PRODUCTOS) and
    ''' M (MONEDA).
    ''' </summary>
    Public Function InfMovimientoPresupuesto(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("MovimientoPresupuesto",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, RTRIM(PV.NUMPRESUPUESTO) AS NUMPRESUPUESTO, CONVERT(VARCHAR(10), PV.FECHAPRESUPUESTO, 103) AS FECHA, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(D.CANTIDAD, 0) AS CANTIDAD, ISNULL(D.PRECIOVENTANETO, 0) AS PRECIO, " &
            "ROUND(ISNULL(D.CANTIDAD, 0) * ISNULL(D.PRECIOVENTANETO, 0), 2) AS IMPORTE, @P0 AS FECHADESDE, @P1 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM PRESUPUESTOVENTAS PV INNER JOIN PRESUPUESTOVENTASDETALLE D ON D.CODPRESUPUESTO = PV.CODPRESUPUESTO INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PV.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = PV.CODCLIENTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = PV.CODVENDEDOR LEFT JOIN MONEDA M ON M.CODMONEDA = PV.CODMONEDA " &
            "WHERE PV.CODEMPRESA = @EMPRESA ",
            condicion, "P.CODIGOBARRA, PV.FECHAPRESUPUESTO", fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The sales cancelled in the audit (AUDITORIAMOVIMIENTOS, the rows of the cancellation of a
    ''' sale): when, by whom, the sale, its amount and the reason. The condition uses A
    ''' (AUDITORIAMOVIMIENTOS) and FECHA.
    ''' </summary>
    Public Function InfVentasAnuladasAuditoria(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("VentasAnuladas",
            "SELECT CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHA, RTRIM(A.MOVIMIENTO) AS MOVIMIENTO, RTRIM(ISNULL(A.SUCURSAL, '')) AS SUCURSAL, " &
            "RTRIM(ISNULL(A.COMPROBANTE, '')) AS COMPROBANTE, RTRIM(ISNULL(A.NUMERO, '')) AS NUMERO, RTRIM(ISNULL(A.MONEDA, '')) AS MONEDA, A.IMPORTE, " &
            "RTRIM(ISNULL(A.OBSERVACION, '')) AS OBSERVACION, RTRIM(ISNULL(U.DESUSUARIO, '')) AS USUARIO, @P0 AS FECHADESDE, @P1 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM AUDITORIAMOVIMIENTOS A LEFT JOIN USUARIO U ON U.CODUSUARIO = A.USUARIO " &
            "WHERE A.EMPRESA = @EMPRESA AND A.ELIMINAR = 1 AND A.MOVIMIENTO LIKE '%VENTA%' ",
            condicion, "A.FECHA", fechaDesde, fechaHasta)
    End Function


    ''' <summary>
    ''' The purchases in force of the ranges by their form of payment, MODALIDADPAGO 0 cash and any
    ''' other credit. The condition uses C (COMPRAS), S (SUCURSAL) and PR (PROVEEDOR).
    ''' </summary>
    Public Function InfComprasFormaPago(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal proveedorDesde As String, ByVal proveedorHasta As String,
                                        ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("ComprasFormaPago",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, CASE WHEN ISNULL(C.MODALIDADPAGO, 0) = 0 THEN 'CONTADO' ELSE 'CREDITO' END AS FORMAPAGO, " &
            "ISNULL(C.TOTALCOMPRA, 0) AS TOTAL, @P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS PROVEEDORDESDE, @P3 AS PROVEEDORHASTA, " &
            "@P4 AS FECHADESDE, @P5 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 ",
            condicion, "FORMAPAGO, C.FECHACOMPRA, C.NUMCOMPRA", sucursalDesde, sucursalHasta, proveedorDesde, proveedorHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The purchases in force that carry a kind of expense (TIPOGASTODET), in their currency and at
    ''' their rate. The condition uses C (COMPRAS), S (SUCURSAL) and PR (PROVEEDOR).
    ''' </summary>
    Public Function InfComprasGastosImportacion(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal proveedorDesde As String,
                                                ByVal proveedorHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("ComprasGastosImportacion",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, RTRIM(ISNULL(TG.DESTIPOGASTODET, '')) AS GASTO, " &
            "RTRIM(ISNULL(M.DESMONEDA, '')) AS MONEDA, ISNULL(C.TOTALCOMPRA, 0) AS TOTAL, ROUND(ISNULL(C.TOTALCOMPRA, 0) * ISNULL(C.COTIZACION1, 1), 0) AS TOTALLOCAL, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS PROVEEDORDESDE, @P3 AS PROVEEDORHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, " &
            "@EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " &
            "INNER JOIN TIPOGASTODET TG ON TG.CODTIPOGASTODET = C.CODTIPOGASTODET " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 ",
            condicion, "TG.DESTIPOGASTODET, C.FECHACOMPRA", sucursalDesde, sucursalHasta, proveedorDesde, proveedorHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The lines of the purchases in force with the unit cost in the purchase's currency, at its
    ''' rate (COTIZACION1) and the product's last cost. The condition uses C (COMPRAS), S
    ''' (SUCURSAL), PR (PROVEEDOR) and P (PRODUCTOS).
    ''' </summary>
    Public Function InfCostoComprasImportacion(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal proveedorDesde As String,
                                               ByVal proveedorHasta As String, ByVal productoDesde As String, ByVal productoHasta As String, ByVal fechaDesde As String,
                                               ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("CostoComprasImportacion",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, RTRIM(ISNULL(M.DESMONEDA, '')) AS MONEDA, ISNULL(D.CANTIDADCOMPRA, 0) AS CANTIDAD, ISNULL(D.COSTOUNITARIO, 0) AS COSTO, " &
            "ISNULL(C.COTIZACION1, 1) AS COTIZACION, ROUND(ISNULL(D.COSTOUNITARIO, 0) * ISNULL(C.COTIZACION1, 1), 0) AS COSTOLOCAL, ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS PROVEEDORDESDE, @P3 AS PROVEEDORHASTA, @P4 AS PRODUCTODESDE, @P5 AS PRODUCTOHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " &
            "INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 ",
            condicion, "C.FECHACOMPRA, C.NUMCOMPRA, P.CODIGOBARRA", sucursalDesde, sucursalHasta, proveedorDesde, proveedorHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The lines of the purchases in force, quantities only. The condition uses C (COMPRAS), S
    ''' (SUCURSAL), PR (PROVEEDOR) and P (PRODUCTOS).
    ''' </summary>
    Public Function InfComprasSinCosto(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal proveedorDesde As String, ByVal proveedorHasta As String,
                                       ByVal productoDesde As String, ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                       ByVal condicion As String) As DataSet
        Return Listado("ComprasSinCosto",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(D.CANTIDADCOMPRA, 0) AS CANTIDAD, @P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, " &
            "@P2 AS PROVEEDORDESDE, @P3 AS PROVEEDORHASTA, @P4 AS PRODUCTODESDE, @P5 AS PRODUCTOHASTA, @P6 AS FECHADESDE, @P7 AS FECHAHASTA, " &
            "@EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " &
            "INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 ",
            condicion, "C.FECHACOMPRA, C.NUMCOMPRA, P.CODIGOBARRA", sucursalDesde, sucursalHasta, proveedorDesde, proveedorHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The quotes in force (ESTADO 1) with the total of their lines. The condition uses PV
    ''' (PRESUPUESTOVENTAS), S (SUCURSAL), VE (VENDEDOR) and CL (CLIENTES).
    ''' </summary>
    Public Function InfControlCargaPresupuesto(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                               ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                               ByVal condicion As String) As DataSet
        Return Listado("ControlCargaPresupuesto",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), PV.FECHAPRESUPUESTO, 103) AS FECHA, RTRIM(PV.NUMPRESUPUESTO) AS NUMPRESUPUESTO, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, " &
            "(SELECT ROUND(SUM(ISNULL(D.CANTIDAD, 0) * ISNULL(D.PRECIOVENTANETO, 0)), 2) FROM PRESUPUESTOVENTASDETALLE D WHERE D.CODPRESUPUESTO = PV.CODPRESUPUESTO) AS TOTAL, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS CLIENTEDESDE, @P5 AS CLIENTEHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM PRESUPUESTOVENTAS PV INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PV.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = PV.CODCLIENTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = PV.CODVENDEDOR " &
            "WHERE PV.CODEMPRESA = @EMPRESA AND ISNULL(PV.ESTADO, 0) = 1 ",
            condicion, "PV.FECHAPRESUPUESTO, PV.NUMPRESUPUESTO", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The cancelled quotes (ESTADO 0, as AnularPresupuesto leaves them) with the total of their
    ''' lines. The condition uses PV (PRESUPUESTOVENTAS), S (SUCURSAL), VE (VENDEDOR) and CL
    ''' (CLIENTES).
    ''' </summary>
    Public Function InfPresupuestosAnulados(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                            ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                            ByVal condicion As String) As DataSet
        Return Listado("PresupuestosAnulados",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), PV.FECHAPRESUPUESTO, 103) AS FECHA, RTRIM(PV.NUMPRESUPUESTO) AS NUMPRESUPUESTO, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, " &
            "(SELECT ROUND(SUM(ISNULL(D.CANTIDAD, 0) * ISNULL(D.PRECIOVENTANETO, 0)), 2) FROM PRESUPUESTOVENTASDETALLE D WHERE D.CODPRESUPUESTO = PV.CODPRESUPUESTO) AS TOTAL, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS CLIENTEDESDE, @P5 AS CLIENTEHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM PRESUPUESTOVENTAS PV INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PV.CODSUCURSAL LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = PV.CODCLIENTE " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = PV.CODVENDEDOR " &
            "WHERE PV.CODEMPRESA = @EMPRESA AND ISNULL(PV.ESTADO, 0) = 0 ",
            condicion, "PV.FECHAPRESUPUESTO, PV.NUMPRESUPUESTO", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The sales in force with their amounts, in the order given (ControlCargaVentaOrdenada). The
    ''' condition uses V (VENTAS), S (SUCURSAL), VE (VENDEDOR) and CL (CLIENTES).
    ''' </summary>
    Public Function InfControlCargaVenta(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                         ByVal clienteDesde As String, ByVal clienteHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                         ByVal condicion As String, Optional ByVal orden As String = "V.FECHAVENTA, V.NUMVENTA") As DataSet
        Return Listado("ControlCargaVenta",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, RTRIM(ISNULL(CL.RUC, '')) AS RUC, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, " &
            "RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, CASE WHEN ISNULL(V.MODALIDADPAGO, 0) = 0 THEN 'CONTADO' ELSE 'CREDITO' END AS CONDICION, " &
            "ISNULL(V.TOTALEXENTA, 0) AS EXENTA, ISNULL(V.TOTALGRAVADA, 0) AS GRAVADA, ISNULL(V.TOTALIVA, 0) AS IVA, ISNULL(V.TOTALVENTA, 0) AS TOTAL, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS CLIENTEDESDE, @P5 AS CLIENTEHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 ",
            condicion, orden, sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' The lines of the sales in force whose price differs from the product's price in the sale's
    ''' list and branch (PRECIO). The condition uses V (VENTAS), S (SUCURSAL), VE (VENDEDOR) and P
    ''' (PRODUCTOS).
    ''' </summary>
    Public Function InfVentaDiferenciaPrecio(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                             ByVal productoDesde As String, ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                             ByVal condicion As String) As DataSet
        Return Listado("VentaDiferenciaPrecio",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, RTRIM(ISNULL(CL.RUC, '')) AS RUC, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, " &
            "RTRIM(ISNULL(VE.DESVENDEDOR, '')) AS VENDEDOR, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(D.CANTIDADVENTA, 0) AS CANTIDAD, ISNULL(D.PRECIOVENTABRUTO, 0) AS PRECIOVENTA, ISNULL(PL.PRECIOVENTA, 0) AS PRECIOLISTA, " &
            "ISNULL(D.PRECIOVENTABRUTO, 0) - ISNULL(PL.PRECIOVENTA, 0) AS DIFERENCIA, @P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, " &
            "@P3 AS VENDEDORHASTA, @P4 AS PRODUCTODESDE, @P5 AS PRODUCTOHASTA, @P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN PRECIO PL ON PL.CODPRODUCTO = D.CODPRODUCTO AND PL.CODLISTA = V.CODLISTA AND PL.CODSUCURSAL = V.CODSUCURSAL " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 AND ISNULL(D.PRECIOVENTABRUTO, 0) <> ISNULL(PL.PRECIOVENTA, 0) ",
            condicion, "V.FECHAVENTA, V.NUMVENTA", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' Each invoice in force with the net amount of its lines, their cost (COSTOULTIMO of each
    ''' line) and the difference, its net profit. The condition uses V (VENTAS), S (SUCURSAL) and CL
    ''' (CLIENTES).
    ''' </summary>
    Public Function InfFacturasEmitidasUtilidad(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                                ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("FacturasEmitidas",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, ROUND(SUM(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0)), 0) AS VENTA, " &
            "ROUND(SUM(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.COSTOULTIMO, 0)), 0) AS COSTO, ROUND(SUM(ISNULL(D.CANTIDADVENTA, 0) * (ISNULL(D.PRECIOVENTANETO, 0) - ISNULL(D.COSTOULTIMO, 0))), 0) AS UTILIDAD, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS CLIENTEDESDE, @P3 AS CLIENTEHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, " &
            "@EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion & " GROUP BY S.DESSUCURSAL, V.FECHAVENTA, TC.DESCOMPROBANTE, V.NUMVENTA, CL.APELLIDO, CL.NOMBRE",
            "", "V.FECHAVENTA, V.NUMVENTA", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' Each invoice in force with its VAT and total. The condition uses V (VENTAS), S (SUCURSAL)
    ''' and CL (CLIENTES).
    ''' </summary>
    Public Function InfFacturasEmitidasSimple(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                              ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String) As DataSet
        Return Listado("FacturasEmitidasSimple",
            "SELECT RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, RTRIM(ISNULL(CL.RUC, '')) AS RUC, LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, " &
            "ISNULL(V.TOTALIVA, 0) AS IVA, ISNULL(V.TOTALVENTA, 0) AS TOTAL, @P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS CLIENTEDESDE, " &
            "@P3 AS CLIENTEHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 ",
            condicion, "V.FECHAVENTA, V.NUMVENTA", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' What each seller sold of each product in the sales in force, and the commission at the
    ''' product's percentage (PRODUCTOS.PORCENCOMI). The condition uses V (VENTAS), S (SUCURSAL), VE
    ''' (VENDEDOR) and P (PRODUCTOS).
    ''' </summary>
    Public Function InfComisionPorProducto(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                           ByVal productoDesde As String, ByVal productoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                           ByVal condicion As String) As DataSet
        Return Listado("ComisionPorProducto",
            "SELECT RTRIM(VE.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VE.DESVENDEDOR) AS VENDEDOR, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "SUM(ISNULL(D.CANTIDADVENTA, 0)) AS CANTIDAD, ROUND(SUM(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0)), 0) AS IMPORTE, " &
            "ISNULL(P.PORCENCOMI, 0) AS PORCENTAJE, ROUND(SUM(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0)) * ISNULL(P.PORCENCOMI, 0) / 100, 0) AS COMISION, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS PRODUCTODESDE, @P5 AS PRODUCTOHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion & " GROUP BY VE.NUMVENDEDOR, VE.DESVENDEDOR, P.CODIGOBARRA, P.DESPRODUCTO, P.PORCENCOMI",
            "", "VE.NUMVENDEDOR, P.CODIGOBARRA", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, productoDesde, productoHasta, fechaDesde, fechaHasta)
    End Function

    ''' <summary>
    ''' What each seller sold of each product under each price list (VENTAS.CODLISTA) in the sales
    ''' in force. The condition uses V (VENTAS), S (SUCURSAL), VE (VENDEDOR) and TL (TIPOLISTA).
    ''' </summary>
    Public Function InfVentasPorVendedorLista(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal vendedorDesde As String, ByVal vendedorHasta As String,
                                              ByVal listaDesde As String, ByVal listaHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                              ByVal condicion As String) As DataSet
        Return Listado("VentasPorVendedorLista",
            "SELECT RTRIM(VE.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VE.DESVENDEDOR) AS VENDEDOR, RTRIM(ISNULL(TL.DESLISTA, '')) AS LISTA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, SUM(ISNULL(D.CANTIDADVENTA, 0)) AS CANTIDAD, ROUND(SUM(ISNULL(D.CANTIDADVENTA, 0) * ISNULL(D.PRECIOVENTANETO, 0)), 0) AS IMPORTE, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS VENDEDORDESDE, @P3 AS VENDEDORHASTA, @P4 AS LISTADESDE, @P5 AS LISTAHASTA, " &
            "@P6 AS FECHADESDE, @P7 AS FECHAHASTA, @EMPRESADES AS EMPRESA " &
            "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
            "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN TIPOLISTA TL ON TL.CODLISTA = V.CODLISTA " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 " & condicion & " GROUP BY VE.NUMVENDEDOR, VE.DESVENDEDOR, TL.DESLISTA, P.CODIGOBARRA, P.DESPRODUCTO",
            "", "VE.NUMVENDEDOR, TL.DESLISTA, P.CODIGOBARRA", sucursalDesde, sucursalHasta, vendedorDesde, vendedorHasta, listaDesde, listaHasta, fechaDesde, fechaHasta)
    End Function
End Class
End Namespace
