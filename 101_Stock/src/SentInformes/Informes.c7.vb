Namespace SentInformes
''' <summary>
''' The listings of Informes > Compras, Presupuestos and Ventas: each returns the rows that its
''' report prints, with the screen's range descriptions as columns for the header. The condition
''' comes from the screen (" AND column ..." text over the aliases that each listing names).
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The purchases of the ranges by supplier and laboratory, a row for each product bought. The
    ''' condition uses C (COMPRAS), PR (PROVEEDOR), M (MONEDA), S (SUCURSAL), TC (TIPOCOMPROBANTE)
    ''' and L (LABORATORIO); the amounts go in the currency of codMoneda.
    ''' </summary>
    Public Function infResumenComprasProvLab(ByVal desdeSucursal As String, ByVal hastaSucursal As String, ByVal sucursalDesde As String, ByVal sucursalHasta As String,
                                             ByVal desdeProveedor As String, ByVal hastaProveedor As String, ByVal proveedorDesde As String, ByVal proveedorHasta As String,
                                             ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String,
                                             ByVal codMoneda As Object, ByVal numMoneda As String, ByVal moneda As String, ByVal simbolo As String, ByVal decimales As Object,
                                             ByVal condicion As String, ByVal monedaDesde As String, ByVal monedaHasta As String, ByVal modalidad As Object,
                                             ByVal desdeLaboratorio As String, ByVal hastaLaboratorio As String, ByVal laboratorioDesde As String, ByVal laboratorioHasta As String) As DataSet
        Return Listado("ResumenComprasProvLab",
            "SELECT RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(PR.NOMBRE, '')) AS PROVEEDOR, RTRIM(ISNULL(L.DESLABORATORIO, '')) AS LABORATORIO, " &
            "RTRIM(S.DESSUCURSAL) AS SUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHA, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(D.CANTIDADCOMPRA, 0) AS CANTIDAD, " &
            "ROUND(ISNULL(D.CANTIDADCOMPRA, 0) * ISNULL(D.COSTOUNITARIO, 0) * ISNULL(C.COTIZACION1, 1) / ISNULL(NULLIF(MC.FACTORVENTA, 0), 1), 2) AS IMPORTE, " &
            "@P0 AS SUCURSALDESDE, @P1 AS SUCURSALHASTA, @P2 AS PROVEEDORDESDE, @P3 AS PROVEEDORHASTA, @P4 AS FECHADESDE, @P5 AS FECHAHASTA, " &
            "@P6 AS LABORATORIODESDE, @P7 AS LABORATORIOHASTA, @P8 AS MONEDA, @EMPRESADES AS EMPRESA " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " &
            "LEFT JOIN LABORATORIO L ON L.CODLABORATORIO = P.CODLABORATORIO LEFT JOIN MONEDA MC ON MC.CODMONEDA = @P9 " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 ",
            condicion, "PR.NUMPROVEEDOR, C.FECHACOMPRA", sucursalDesde, sucursalHasta, proveedorDesde, proveedorHasta, fechaDesde, fechaHasta,
            laboratorioDesde, laboratorioHasta, moneda, If(codMoneda, 0))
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
                                              ByVal codMoneda As Object, ByVal numMoneda As String, ByVal moneda As String, ByVal simbolo As String, ByVal decimales As Object,
                                              ByVal condicion As String, ByVal monedaDesde As String, ByVal monedaHasta As String, ByVal orden As Object, ByVal orden1 As Object,
                                              ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal cuentaDesde As String, ByVal cuentaHasta As String,
                                              ByVal agrupar As Object) As DataSet
        Return ResumenVentasIVA("VentasIVADiario", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", sucursalDesde, sucursalHasta, clienteDesde, clienteHasta, fechaDesde, fechaHasta, moneda, condicion)
    End Function

    ''' <summary>
    ''' The VAT of the sales of the ranges as infResumenVentasIVADiario, by month (MM/yyyy).
    ''' </summary>
    Public Function infResumenVentasIVAMensual(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal clienteDesde As String, ByVal clienteHasta As String,
                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal comprobanteDesde As String, ByVal comprobanteHasta As String,
                                               ByVal codMoneda As Object, ByVal numMoneda As String, ByVal moneda As String, ByVal simbolo As String, ByVal decimales As Object,
                                               ByVal condicion As String, ByVal monedaDesde As String, ByVal monedaHasta As String, ByVal orden As Object, ByVal orden1 As Object,
                                               ByVal vendedorDesde As String, ByVal vendedorHasta As String, ByVal cuentaDesde As String, ByVal cuentaHasta As String,
                                               ByVal agrupar As Object) As DataSet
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
            "LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = TC.CODPLANCUENTA " &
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

End Class
End Namespace
