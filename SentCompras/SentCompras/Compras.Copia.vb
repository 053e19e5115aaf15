Imports System.Data.SqlClient
Namespace SentCompras
''' <summary>
''' What the purchase screens CompraCOPIA, CompraCOPIAFennobex and CompraCOPIAVerificacion call
''' beside InsertarCopia, Modificar and Eliminarcopia: the purchase read with its payment order,
''' its PDA and giro phone and whether it was checked; its lines (each with its deposit, batch,
''' expiry and discount), instalments, orders, expenses and percentages as readers; the TPY cards,
''' equipment (ESN) and SIM cards that came in with it; its accounting lines by expense type
''' (COMPRASTIPOGASTO). Their save is InsertarCopia's, and their change Modificar's, followed by
''' what those leave out (Adicionales).
''' </summary>
Partial Public Class Compras

    ''' <summary>The purchase with the names of its codes, its payment order (NROORDEN, IMPORTEORDENPAGO) and the user who saved it.</summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataTable
        Return Leer("SELECT C.CODCOMPRA, C.CODPROVEEDOR, C.CODMONEDA, C.CODCOMPROBANTE, C.CODSUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " &
                    "C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALDESCUENTO, C.TOTALCOMPRA, C.COTIZACION1, C.COTIZACION2, ISNULL(C.BASEIMPONIBLE, 0) AS BASEIMPONIBLE, " &
                    "RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, C.CODCENTRO, C.CODTIPOGASTODET, RTRIM(ISNULL(CC.NUMCENTRO, '')) AS NUMCENTRO, RTRIM(ISNULL(CC.DESCENTRO, '')) AS DESCENTRO, " &
                    "RTRIM(ISNULL(TG.NUMTIPOGASTODET, '')) AS TIPOGASTODET, RTRIM(ISNULL(TG.DESTIPOGASTODET, '')) AS DESTIPOGASTO, RTRIM(ISNULL(C.NUMRESPONSABLE, '')) AS NUMRESPONSABLE, " &
                    "RTRIM(ISNULL(R.DESRESPONSABLE, '')) AS DESRESPONSABLE, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS NOMBREPROVEEDOR, " &
                    "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                    "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(C.IMPORTERETENCION, 0) AS IMPORTERETENCION, " &
                    "ISNULL(RTRIM(C.NROTIMBRADO), '') AS NROTIMBRADO, ISNULL(C.MODALIDADPAGO, 0) AS MODALIDADPAGO, ISNULL(CONVERT(VARCHAR(10), C.FECHAPROCESO, 103), '') AS FECHAPROCESO, " &
                    "ISNULL(CONVERT(VARCHAR(18), OP.NROORDEN), '') AS NROORDEN, ISNULL(OP.IMPORTE, 0) AS IMPORTEORDENPAGO, ISNULL(RTRIM(C.NUMEROTOL), '') AS NUMEROTOL, " &
                    "ISNULL(RTRIM(C.CELGIRO), '') AS CELGIRO, ISNULL((SELECT MAX(RTRIM(PD.APELLIDO) + ' ' + RTRIM(ISNULL(PD.NOMBRE, ''))) FROM PROVEEDOR PD WHERE PD.NUMEROTOL = C.NUMEROTOL), '') AS NOMBREPDA, " &
                    "ISNULL(RTRIM(U.DESUSUARIO), '') AS USUARIO, CONVERT(VARCHAR(1), ISNULL(C.VERIFICADO, 0)) AS VERIFICADO " &
                    "FROM COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " &
                    "INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                    "LEFT JOIN RESPONSABLE R ON C.NUMRESPONSABLE = R.NUMRESPONSABLE AND C.RES_CODEMPRESA = R.CODEMPRESA LEFT JOIN CENTROCOSTO CC ON C.CODCENTRO = CC.CODCENTRO " &
                    "LEFT JOIN TIPOGASTODET TG ON C.CODTIPOGASTODET = TG.CODTIPOGASTODET LEFT JOIN ORDENPAGO OP ON C.CODCOMPRA = OP.CODCOMPRA " &
                    "LEFT JOIN USUARIO U ON C.CODUSUARIO = U.CODUSUARIO WHERE C.CODCOMPRA = @CODIGO", codigo_de_busqueda)
    End Function

    ''' <summary>
    ''' The lines of a purchase (tipo 0), each with its deposit, batch, expiry and discount, or of
    ''' the purchase order codigo (any other tipo), with the order's currency and rate, in the
    ''' purchase's deposit. The reader closes its connection.
    ''' </summary>
    Public Function drDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As SqlDataReader
        If tipo = 0 Then
            Return Lector("SELECT C.CODPRODUCTO, C.CANTIDADCOMPRA, ISNULL(C.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, ISNULL(C.COSTOPROMEDIOMAESTRO, 0) AS COSTOPROMEDIOMAESTRO, " &
                          "C.IVA, C.COSTOBRUTO, I.COHEFICIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, P.CODMONEDA, " &
                          "ISNULL(P.CODLINEA, 0) AS CODLINEA, ISNULL(C.PORCENDES, 0) AS PORCENDES, ISNULL(S.CODSUCURSAL, CO.CODSUCURSAL) AS CODSUCURSAL, " &
                          "RTRIM(ISNULL(S.NUMSUCURSAL, SC.NUMSUCURSAL)) AS NUMSUCURSAL, ISNULL(CONVERT(VARCHAR(10), C.FECHAVCTO, 103), '') AS FECHAVCTO, ISNULL(RTRIM(C.LOTE), '') AS LOTE " &
                          "FROM COMPRASDETALLE C INNER JOIN COMPRAS CO ON CO.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON C.CODPRODUCTO = P.CODPRODUCTO " &
                          "INNER JOIN IVA I ON P.CODIVA = I.CODIVA LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL LEFT JOIN SUCURSAL SC ON SC.CODSUCURSAL = CO.CODSUCURSAL " &
                          "WHERE C.CODCOMPRA = @CODIGO ORDER BY C.LINEANUMERO", codigo)
        End If
        Return Lector("SELECT D.CODPRODUCTO, D.CANTIDAD AS CANTIDADCOMPRA, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIOMAESTRO, " &
                      "D.PORCENTAJEIVA AS IVA, D.COSTO AS COSTOBRUTO, I.COHEFICIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, " &
                      "P.CODMONEDA, ISNULL(P.CODLINEA, 0) AS CODLINEA, O.COTIZACION1 AS COTIZACION, O.CODMONEDA AS MONEDAORDEN, 0 AS PORCENDES, ISNULL(O.CODSUCURSAL, 0) AS CODSUCURSAL, " &
                      "RTRIM(ISNULL(S.NUMSUCURSAL, '')) AS NUMSUCURSAL, '' AS FECHAVCTO, '' AS LOTE FROM ORDENCOMPRA O INNER JOIN ORDENCOMPRADETALLE D ON O.CODORDENCOMPRA = D.CODORDENCOMPRA " &
                      "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = O.CODSUCURSAL " &
                      "WHERE O.CODORDENCOMPRA = @CODIGO ORDER BY D.LINEANUMERO", codigo)
    End Function

    ''' <summary>The instalments of the purchase (cuota, importe, vencimiento dd/mm/yyyy).</summary>
    Public Function drfacpag(ByVal codigo_compra As Long) As SqlDataReader
        Return Lector("SELECT NUMEROCUOTA AS cuota, IMPORTECUOTA AS importe, CONVERT(VARCHAR(10), FECHAVCTO, 103) AS vencimiento FROM FACTURAPAGAR " &
                      "WHERE CODCOMPRA = @CODIGO ORDER BY NUMEROCUOTA", codigo_compra)
    End Function

    ''' <summary>The purchase orders that the purchase takes in.</summary>
    Public Function drOrdenCompra(ByVal codigoCompra As Long) As SqlDataReader
        Return Lector("SELECT C.CODORDENCOMPRA, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, O.NUMORDENCOMPRA FROM COMPRASORDENCOMPRA C " &
                      "INNER JOIN ORDENCOMPRA O ON C.CODORDENCOMPRA = O.CODORDENCOMPRA INNER JOIN TIPOCOMPROBANTE T ON O.CODCOMPROBANTE = T.CODCOMPROBANTE " &
                      "WHERE C.CODCOMPRA = @CODIGO", codigoCompra)
    End Function

    ''' <summary>The purchase's expenses with their currency and rates.</summary>
    Public Function drGastoCompra(ByVal codigoCompra As Long) As SqlDataReader
        Return Lector("SELECT G.CODGASTO, RTRIM(G.NUMGASTO) AS NUMGASTO, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, C.COTIZACION1, C.COTIZACION2, C.IMPORTE " &
                      "FROM COMPRASGASTOS C INNER JOIN GASTOCOMPRA G ON C.CODGASTO = G.CODGASTO INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " &
                      "WHERE C.CODCOMPRA = @CODIGO", codigoCompra)
    End Function

    ''' <summary>The purchase's surcharges over cost by customer type.</summary>
    Public Function drPorcentajePrecio(ByVal codigoCompra As Long) As SqlDataReader
        Return Lector("SELECT T.CODTIPOCLIENTE, RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, C.PORCENTAJERECARGO AS PORCENTAJE " &
                      "FROM COMPRASPORCENPRECIO C INNER JOIN TIPOCLIENTE T ON C.CODTIPOCLIENTE = T.CODTIPOCLIENTE WHERE C.CODCOMPRA = @CODIGO", codigoCompra)
    End Function

    ''' <summary>The product bought: its description, currency, line, last and average cost, VAT rate and coefficient, whether it is active and its stock in all branches.</summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataTable
        Return Leer("SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODMONEDA, ISNULL(P.CODLINEA, 0) AS CODLINEA, ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, " &
                    "ISNULL(P.COSTOPP, 0) AS COSTOPP, ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTEIVA, ISNULL(P.PRODUCTOACTIVO, 1) AS PRODUCTOACTIVO, " &
                    "ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO), 0) AS STOCKACTUAL " &
                    "FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA WHERE P.CODPRODUCTO = @CODIGO", codigo_de_producto)
    End Function

    ''' <summary>The TPY cards that came in with the purchase, a range a product (Tarjeta).</summary>
    Public Function CargarTarjetas(ByVal codCompra As Long) As DataTable
        Return Unidades("Tarjeta", "S.CODPRODUCTO AS CodProducto, MIN(RTRIM(S.NUMPTY)) AS NumTpy, COUNT(*) AS Cantidad, COUNT(*) AS CantidadTotal, " &
                        "MIN(RTRIM(S.NUMPTY)) AS DesdeCodigo, MAX(RTRIM(S.NUMPTY)) AS HastaCodigo FROM TPYSTOCK S", codCompra, " GROUP BY S.CODPRODUCTO")
    End Function

    ''' <summary>The equipment (ESN) that came in with the purchase (detEsn).</summary>
    Public Function CargarDsn(ByVal codCompra As Long) As DataTable
        Return Unidades("detEsn", "S.CODPRODUCTO AS CodProducto, MAX(RTRIM(P.DESPRODUCTO)) AS Descripcion, RTRIM(S.ESN) AS ESN, 1 AS Cantidad FROM EQUIPOSSTOCK S",
                        codCompra, " GROUP BY S.CODEQUIPO, S.CODPRODUCTO, S.ESN")
    End Function

    ''' <summary>The SIM cards that came in with the purchase (SimCard).</summary>
    Public Function CargarSimCard(ByVal codCompra As Long) As DataTable
        Return Unidades("SimCard", "S.CODPRODUCTO AS CodProducto, MAX(RTRIM(P.DESPRODUCTO)) AS Descripcion, RTRIM(S.NUMSINCARD) AS NUMSIMCARD, 1 AS Cantidad FROM SIMCCARDSTOCK S",
                        codCompra, " GROUP BY S.CODSIMCARD, S.CODPRODUCTO, S.NUMSINCARD")
    End Function

    ''' <summary>The ranges of TPY cards the purchase brought in (Rangos): its number, the product's barcode, the first and last number and their count.</summary>
    Public Function CargarRangosGenerados(ByVal codCompra As Long) As DataTable
        Dim rangos As DataTable = Leer("SELECT RTRIM(C.NUMCOMPRA) AS NumCompra, RTRIM(P.CODIGOBARRA) AS CodigoBarra, MIN(RTRIM(S.NUMPTY)) AS Rango1, MAX(RTRIM(S.NUMPTY)) AS Rango2, " &
                                       "COUNT(*) AS Rangos FROM TPYSTOCK S INNER JOIN COMPRAS C ON C.CODCOMPRA = S.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO " &
                                       "WHERE S.CODCOMPRA = @CODIGO GROUP BY C.NUMCOMPRA, P.CODIGOBARRA", codCompra)
        rangos.TableName = "Rangos"
        Return rangos
    End Function

    ''' <summary>The purchase's accounting lines by account and expense type (the dialog ComprasTipoGasto's lines).</summary>
    Public Function DsRecorrerDetalleTipoGasto(ByVal codCompra As Long) As DataTable
        Dim lineas As DataTable = Leer("SELECT G.LINEA AS LIN, G.CODCOMPRA, G.CODPLANCUENTA, RTRIM(ISNULL(PC.NUMPLANCUENTA, '')) AS NUMPLANCUENTA, RTRIM(ISNULL(PC.DESPLANCUENTA, '')) AS DESPLANCUENTA, " &
                                       "CONVERT(VARCHAR(30), G.IMPORTEEXENTA) AS IMPORTEEXENTA, CONVERT(VARCHAR(30), G.IMPORTEGRAVADA) AS IMPORTEGRAVADA, G.TIPOMOVIMIENTO AS MOVIMIENTO, " &
                                       "RTRIM(ISNULL(G.DESMOVIMIENTO, '')) AS DESMOVIMIENTO, G.CODTIPOGASTO, RTRIM(ISNULL(T.NUMTIPOGASTODET, '')) AS NUMTIPOGASTO, RTRIM(ISNULL(T.DESTIPOGASTODET, '')) AS DESTIPOGASTO " &
                                       "FROM COMPRASTIPOGASTO G LEFT JOIN PLANCUENTAS PC ON PC.CODPLANCUENTA = G.CODPLANCUENTA LEFT JOIN TIPOGASTODET T ON T.CODTIPOGASTODET = G.CODTIPOGASTO " &
                                       "WHERE G.CODCOMPRA = @CODIGO ORDER BY G.LINEA", codCompra)
        lineas.TableName = "dtDetalle"
        Return lineas
    End Function

    ''' <summary>
    ''' A purchase of CompraCOPIA saved: InsertarCopia's purchase (its lines as stock of the
    ''' branch, instalments, payment order, payments, orders, expenses, percentages and
    ''' retention), then what it leaves out (Adicionales). Its code, or 0.
    ''' </summary>
    Public Function InsertarCopia(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long,
                                  ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal timbradoRetencion As String, ByVal fecha_compra As String, ByVal cotizacion1 As String,
                                  ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String,
                                  ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable,
                                  ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable,
                                  ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal canDecimales As Integer, ByVal detTpy As DataTable, ByVal detDsn As DataTable,
                                  ByVal detSimcard As DataTable, ByVal detFormaPago As DataTable, ByVal detTarjeta As DataTable, ByVal dtTipoGasto As DataTable, ByVal detNotaCredito As DataTable,
                                  ByVal detCheque As DataTable, ByVal detRetencion As DataTable, ByVal desResponsable As String, ByVal desUsuario As String, ByVal porcentajeRet As String,
                                  ByVal importeRetencion As String, ByVal nroTimbrado As String, ByVal numeroTol As String, ByVal fechaproceso As String, ByVal codSucursalLogin As Long,
                                  ByVal ipMaquina As String, ByVal numComprobante As String, ByVal celGiro As String, ByVal verificado As String, ByVal IVA_COMPRAS As String,
                                  ByVal IRE_COMPRAS As String, ByVal IRP_RSP_COMPRAS As String, ByVal NOIMPUTA_COMPRAS As String, ByVal nroordenpago As String) As Long
        Dim codigo As Long = InsertarCopia(codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, fecha_compra,
                                           cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_compra, total_descuento, baseImponible, numresponsable,
                                           Lineas(detalles, cotizacion1), detpaganza, codigo_ip, codigo_tipogastodet, codigo_centrocosto, modalidadPago, fechaproceso, detOrdenCompra,
                                           detGastoCompra, detPorcentajePrecio, detFormaPago, detCheque, detTarjeta, detNotaCredito, canDecimales, CStr(Val(nroTimbrado)), detRetencion,
                                           desResponsable, desUsuario, timbradoRetencion, ImporteSql(porcentajeRet), ImporteSql(importeRetencion), codSucursalLogin, IVA_COMPRAS, IRE_COMPRAS,
                                           IRP_RSP_COMPRAS, NOIMPUTA_COMPRAS, nroordenpago)
        If codigo = 0 Then Return 0
        Adicionales(codigo, codigo_sucursal, codigo_empresa, detalles, detTpy, detDsn, detSimcard, dtTipoGasto, numeroTol, celGiro, verificado, False)
        Return codigo
    End Function

    ''' <summary>The same save from CompraCOPIAFennobex, which books the purchase in VAT as the other copy does by default.</summary>
    Public Function InsertarCopia(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long,
                                  ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal timbradoRetencion As String, ByVal fecha_compra As String, ByVal cotizacion1 As String,
                                  ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String,
                                  ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable,
                                  ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable,
                                  ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal canDecimales As Integer, ByVal detTpy As DataTable, ByVal detDsn As DataTable,
                                  ByVal detSimcard As DataTable, ByVal detFormaPago As DataTable, ByVal detTarjeta As DataTable, ByVal dtTipoGasto As DataTable, ByVal detNotaCredito As DataTable,
                                  ByVal detCheque As DataTable, ByVal detRetencion As DataTable, ByVal desResponsable As String, ByVal desUsuario As String, ByVal porcentajeRet As String,
                                  ByVal importeRetencion As String, ByVal nroTimbrado As String, ByVal numeroTol As String, ByVal fechaproceso As String, ByVal codSucursalLogin As Long,
                                  ByVal ipMaquina As String, ByVal numComprobante As String, ByVal celGiro As String, ByVal verificado As String, ByVal nroordenpago As String) As Long
        Return InsertarCopia(codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, timbradoRetencion, fecha_compra,
                             cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_compra, total_descuento, baseImponible, numresponsable, detalles, detpaganza,
                             codigo_ip, codigo_tipogastodet, codigo_centrocosto, modalidadPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, canDecimales, detTpy, detDsn,
                             detSimcard, detFormaPago, detTarjeta, dtTipoGasto, detNotaCredito, detCheque, detRetencion, desResponsable, desUsuario, porcentajeRet, importeRetencion,
                             nroTimbrado, numeroTol, fechaproceso, codSucursalLogin, ipMaquina, numComprobante, celGiro, verificado, "1", "0", "0", "0", nroordenpago)
    End Function

    ''' <summary>
    ''' A purchase of CompraCOPIA changed: Modificar's header, lines, instalments, orders, expenses
    ''' and percentages, then what it leaves out (Adicionales). Its payments stay as they were saved.
    ''' </summary>
    Public Function ModificarFormaPagoCOPIA(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                                            ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As String,
                                            ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                                            ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable,
                                            ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer,
                                            ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable,
                                            ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal detRetencion As DataTable,
                                            ByVal desResponsable As String, ByVal desUsuario As String, ByVal porcentajeRet As String, ByVal importeRetencion As String, ByVal canDecimales As Integer,
                                            ByVal nroTimbrado As String, ByVal fechaproceso As String, ByVal desProveedor As String, ByVal codSucursalLogin As Long, ByVal ipMaquina As String,
                                            ByVal numeroTol As String, ByVal cambio As Boolean, ByVal detTpy As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable,
                                            ByVal dtTipoGasto As DataTable, ByVal verificado As String, ByVal celGiro As String, ByVal nroordenpago As String) As Boolean
        If Not Modificar(cod_compra, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, CDate(fecha_compra),
                         ImporteSql(cotizacion1), ImporteSql(cotizacion2), ImporteSql(total_exenta), ImporteSql(total_gravada), ImporteSql(total_iva), ImporteSql(total_compra), ImporteSql(total_descuento),
                         ImporteSql(baseImponible), numresponsable, detalles, detpaganza, False, codigo_tipogastodet, codigo_centrocosto, modalidadPago, detOrdenCompra, detGastoCompra,
                         detPorcentajePrecio, canDecimales, Rangos(detTpy)) Then Return False
        Adicionales(cod_compra, codigo_sucursal, codigo_empresa, detalles, detTpy, detDsn, detSimcard, dtTipoGasto, numeroTol, celGiro, verificado, True)
        Return True
    End Function

    ''' <summary>The same change from CompraCOPIAFennobex, whose purchase keeps its giro phone.</summary>
    Public Function ModificarFormaPago(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                                       ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As String,
                                       ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                                       ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable,
                                       ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer,
                                       ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable,
                                       ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal detRetencion As DataTable,
                                       ByVal desResponsable As String, ByVal desUsuario As String, ByVal porcentajeRet As String, ByVal importeRetencion As String, ByVal canDecimales As Integer,
                                       ByVal nroTimbrado As String, ByVal fechaproceso As String, ByVal desProveedor As String, ByVal codSucursalLogin As Long, ByVal ipMaquina As String,
                                       ByVal numeroTol As String, ByVal cambio As Boolean, ByVal detTpy As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable,
                                       ByVal dtTipoGasto As DataTable, ByVal verificado As String, ByVal nroordenpago As String) As Boolean
        Return ModificarFormaPagoCOPIA(cod_compra, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, fecha_compra,
                                       cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_compra, total_descuento, baseImponible, numresponsable, detalles,
                                       detpaganza, codigo_ip, codigo_tipogastodet, codigo_centrocosto, modalidadPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago,
                                       detCheque, detTarjeta, detNotaCredito, detRetencion, desResponsable, desUsuario, porcentajeRet, importeRetencion, canDecimales, nroTimbrado,
                                       fechaproceso, desProveedor, codSucursalLogin, ipMaquina, numeroTol, cambio, detTpy, detDsn, detSimcard, dtTipoGasto, verificado, Nothing, nroordenpago)
    End Function

    ''' <summary>The same change from CompraCOPIAVerificacion, which keeps the accounting lines and the giro phone.</summary>
    Public Function ModificarFormaPagoCOPIAVerificacion(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                                                        ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As String,
                                                        ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                                                        ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable,
                                                        ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer,
                                                        ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable,
                                                        ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal detRetencion As DataTable,
                                                        ByVal desResponsable As String, ByVal desUsuario As String, ByVal porcentajeRet As String, ByVal importeRetencion As String, ByVal canDecimales As Integer,
                                                        ByVal nroTimbrado As String, ByVal fechaproceso As String, ByVal desProveedor As String, ByVal codSucursalLogin As Long, ByVal ipMaquina As String,
                                                        ByVal numeroTol As String, ByVal cambio As Boolean, ByVal detTpy As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable,
                                                        ByVal verificado As String, ByVal nroordenpago As String) As Boolean
        Return ModificarFormaPagoCOPIA(cod_compra, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, fecha_compra,
                                       cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_compra, total_descuento, baseImponible, numresponsable, detalles,
                                       detpaganza, codigo_ip, codigo_tipogastodet, codigo_centrocosto, modalidadPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago,
                                       detCheque, detTarjeta, detNotaCredito, detRetencion, desResponsable, desUsuario, porcentajeRet, importeRetencion, canDecimales, nroTimbrado,
                                       fechaproceso, desProveedor, codSucursalLogin, ipMaquina, numeroTol, cambio, detTpy, detDsn, detSimcard, Nothing, verificado, Nothing, nroordenpago)
    End Function

    ''' <summary>
    ''' A purchase deleted as Eliminarcopia deletes it (its lines leave the branch's stock), with the
    ''' cards, equipment, SIM cards and accounting lines that came in with it; a line kept in another
    ''' deposit leaves that deposit instead.
    ''' </summary>
    Public Function Eliminar(ByVal cod_compra As Long, ByVal detdetalle As DataTable, ByVal codsucursal As Long, ByVal codempresa As Long, ByVal codigo_comprobante As Long,
                             ByVal codigo_usuario As Long, ByVal codigo_moneda As Long, ByVal totalcompra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal fecha_compra As String, ByVal numero As String, ByVal motivo As String) As Boolean
        If Not Eliminarcopia(cod_compra, Lineas(detdetalle, cotizacion1), codsucursal, codempresa, codigo_comprobante, codigo_usuario, codigo_moneda, totalcompra, cotizacion1,
                             cotizacion2, fecha_compra, numero) Then Return False
        Dim sentencias As New List(Of SqlCommand)
        For Each fila As DataRow In detdetalle.Rows
            Dim deposito As Long = CLng(Val(Texto(fila, "CodSucursal")))
            If deposito <> 0 AndAlso deposito <> codsucursal Then Traslado(sentencias, CLng(fila("CodProducto")), deposito, codsucursal, Val(ImporteSql(Texto(fila, "Cantidad"))))
        Next
        sentencias.Add(Sentencia("DELETE FROM TPYSTOCK WHERE CODCOMPRA = @CODIGO DELETE FROM EQUIPOSSTOCK WHERE CODCOMPRA = @CODIGO " &
                                 "DELETE FROM SIMCCARDSTOCK WHERE CODCOMPRA = @CODIGO DELETE FROM COMPRASTIPOGASTO WHERE CODCOMPRA = @CODIGO", "@CODIGO", cod_compra))
        Ejecutar(sentencias)
        Return True
    End Function

    ''' <summary>
    ''' What InsertarCopia and Modificar leave out, in one transaction: each line's deposit, batch,
    ''' expiry and discount (its quantity moved from the branch to its deposit on a new purchase),
    ''' the TPY cards of each range, the equipment and SIM cards in stock of the branch, the
    ''' accounting lines, and the purchase's PDA, giro phone and check. A change first removes the
    ''' units still in stock and the accounting lines it replaces; a table not handed in stays.
    ''' </summary>
    Private Sub Adicionales(ByVal codCompra As Long, ByVal sucursal As Long, ByVal empresa As Long, ByVal detalles As DataTable, ByVal detTpy As DataTable, ByVal detDsn As DataTable,
                            ByVal detSimcard As DataTable, ByVal dtTipoGasto As DataTable, ByVal numeroTol As String, ByVal celGiro As String, ByVal verificado As String, ByVal cambio As Boolean)
        Dim sentencias As New List(Of SqlCommand)
        sentencias.Add(Sentencia("UPDATE COMPRAS SET NUMEROTOL = @TOL, CELGIRO = ISNULL(@GIRO, CELGIRO), VERIFICADO = @VERIFICADO WHERE CODCOMPRA = @CODIGO",
                                 "@TOL", If(numeroTol, "").Trim, "@GIRO", If(celGiro Is Nothing, DBNull.Value, CObj(celGiro)), "@VERIFICADO", CInt(Val(verificado)), "@CODIGO", codCompra))
        For i As Integer = 0 To detalles.Rows.Count - 1
            Dim fila As DataRow = detalles.Rows(i)
            Dim deposito As Long = CLng(Val(Texto(fila, "CodSucursal")))
            If deposito = 0 Then deposito = sucursal
            Dim vence As Object = If(IsDate(Texto(fila, "vencimiento")), CObj(CDate(Texto(fila, "vencimiento"))), DBNull.Value)
            sentencias.Add(Sentencia("UPDATE COMPRASDETALLE SET CODSUCURSAL = @DEPOSITO, LOTE = @LOTE, FECHAVCTO = @VENCE, PORCENDES = @DESCUENTO WHERE CODCOMPRA = @CODIGO AND LINEANUMERO = @LINEA",
                                     "@DEPOSITO", deposito, "@LOTE", Texto(fila, "Lote"), "@VENCE", vence, "@DESCUENTO", Val(ImporteSql(Texto(fila, "PorcenDes"))), "@CODIGO", codCompra, "@LINEA", i))
            If Not cambio AndAlso deposito <> sucursal Then Traslado(sentencias, CLng(fila("CodProducto")), sucursal, deposito, Val(ImporteSql(Texto(fila, "Cantidad"))))
        Next
        If cambio Then
            sentencias.Add(Sentencia("DELETE FROM TPYSTOCK WHERE CODCOMPRA = @CODIGO AND ISNULL(ESTADO, 0) = 0 DELETE FROM EQUIPOSSTOCK WHERE CODCOMPRA = @CODIGO AND ISNULL(ESTADO, 0) = 0 " &
                                     "DELETE FROM SIMCCARDSTOCK WHERE CODCOMPRA = @CODIGO AND ISNULL(ESTADO, 0) = 0", "@CODIGO", codCompra))
            If dtTipoGasto IsNot Nothing Then sentencias.Add(Sentencia("DELETE FROM COMPRASTIPOGASTO WHERE CODCOMPRA = @CODIGO", "@CODIGO", codCompra))
        End If
        For Each rango As DataRow In If(detTpy, New DataTable).Rows
            Dim desde As String = Texto(rango, "DesdeCodigo").Trim, hasta As String = Texto(rango, "HastaCodigo").Trim
            If desde = "" Then desde = Texto(rango, "NumTpy").Trim
            If hasta = "" Then hasta = desde
            For numero As Decimal = CDec(Val(desde)) To CDec(Val(hasta))
                sentencias.Add(Unidad("TPYSTOCK", "CODTPY", "NUMPTY", numero.ToString.PadLeft(desde.Length, "0"c), rango("CodProducto"), sucursal, empresa, codCompra))
            Next
        Next
        For Each equipo As DataRow In If(detDsn, New DataTable).Rows
            sentencias.Add(Unidad("EQUIPOSSTOCK", "CODEQUIPO", "ESN", Texto(equipo, "ESN").Trim, equipo("CodProducto"), sucursal, empresa, codCompra))
        Next
        For Each sim As DataRow In If(detSimcard, New DataTable).Rows
            sentencias.Add(Unidad("SIMCCARDSTOCK", "CODSIMCARD", "NUMSINCARD", Texto(sim, "NUMSIMCARD").Trim, sim("CodProducto"), sucursal, empresa, codCompra))
        Next
        For Each gasto As DataRow In If(dtTipoGasto, New DataTable).Rows
            sentencias.Add(Sentencia("INSERT INTO COMPRASTIPOGASTO (CODCOMPRA, LINEA, CODPLANCUENTA, IMPORTEEXENTA, IMPORTEGRAVADA, TIPOMOVIMIENTO, DESMOVIMIENTO, CODTIPOGASTO) " &
                                     "VALUES (@CODIGO, @LINEA, @CUENTA, @EXENTA, @GRAVADA, @MOVIMIENTO, @DESMOVIMIENTO, @TIPOGASTO)", "@CODIGO", codCompra, "@LINEA", gasto("LIN"),
                                     "@CUENTA", gasto("CODPLANCUENTA"), "@EXENTA", Val(ImporteSql(Texto(gasto, "IMPORTEEXENTA"))), "@GRAVADA", Val(ImporteSql(Texto(gasto, "IMPORTEGRAVADA"))),
                                     "@MOVIMIENTO", gasto("MOVIMIENTO"), "@DESMOVIMIENTO", Texto(gasto, "DESMOVIMIENTO"), "@TIPOGASTO", gasto("CODTIPOGASTO")))
        Next
        Ejecutar(sentencias)
    End Sub

    ''' <summary>The quantity of a product moved from one branch's stock to another's (made there when it has none).</summary>
    Private Shared Sub Traslado(ByVal sentencias As List(Of SqlCommand), ByVal producto As Long, ByVal desde As Long, ByVal hacia As Long, ByVal cantidad As Double)
        sentencias.Add(Sentencia("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @DESDE",
                                 "@CANTIDAD", cantidad, "@PRODUCTO", producto, "@DESDE", desde))
        sentencias.Add(Sentencia("IF EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @HACIA) " &
                                 "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @HACIA " &
                                 "ELSE INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, FECGRA) VALUES (@PRODUCTO, @HACIA, @CANTIDAD, 0, GETDATE())",
                                 "@CANTIDAD", cantidad, "@PRODUCTO", producto, "@HACIA", hacia))
    End Sub

    ''' <summary>One unit bought into the branch's stock (ESTADO 0) under the next code of its table.</summary>
    Private Shared Function Unidad(ByVal tabla As String, ByVal campoCodigo As String, ByVal campoNumero As String, ByVal numero As String, ByVal producto As Object,
                                   ByVal sucursal As Long, ByVal empresa As Long, ByVal codCompra As Long) As SqlCommand
        Return Sentencia("INSERT INTO " & tabla & " (" & campoCodigo & ", " & campoNumero & ", CODPRODUCTO, CODSUCURSAL, ESTADO, CODCOMPRA, CODEMPRESA) " &
                         "SELECT ISNULL(MAX(" & campoCodigo & "), 0) + 1, @NUMERO, @PRODUCTO, @SUCURSAL, 0, @CODIGO, @EMPRESA FROM " & tabla,
                         "@NUMERO", numero, "@PRODUCTO", producto, "@SUCURSAL", sucursal, "@CODIGO", codCompra, "@EMPRESA", empresa)
    End Function

    ''' <summary>The lines as InsertarCopia reads them: each updates the stock, with its VAT coefficient and the purchase's rate.</summary>
    Private Shared Function Lineas(ByVal detalles As DataTable, ByVal cotizacion1 As String) As DataTable
        Dim copia As DataTable = detalles.Copy()
        For Each columna As String In {"ActualizarStock", "COHEFICIENTE", "COTIZACION"}
            If Not copia.Columns.Contains(columna) Then copia.Columns.Add(columna, GetType(String))
        Next
        For Each fila As DataRow In copia.Rows
            If IsDBNull(fila("ActualizarStock")) Then fila("ActualizarStock") = "1"
            If IsDBNull(fila("COHEFICIENTE")) Then fila("COHEFICIENTE") = CStr(1 + Val(ImporteSql(Texto(fila, "PorIva"))) / 100).Replace(".", ",")
            If IsDBNull(fila("COTIZACION")) Then fila("COTIZACION") = cotizacion1
        Next
        Return copia
    End Function

    ''' <summary>The cards' ranges as Modificar writes them in TPY: the first number and the count of each.</summary>
    Private Shared Function Rangos(ByVal detTpy As DataTable) As DataTable
        Dim tabla As New DataTable("Tarjeta")
        For Each columna As String In {"CodProducto", "NumTpy", "Cantidad"}
            tabla.Columns.Add(columna)
        Next
        For Each rango As DataRow In If(detTpy, New DataTable).Rows
            tabla.Rows.Add(rango("CodProducto"), Texto(rango, "NumTpy"), Texto(rango, "Cantidad"))
        Next
        Return tabla
    End Function

    Private Shared Function Texto(ByVal fila As DataRow, ByVal columna As String) As String
        If Not fila.Table.Columns.Contains(columna) OrElse IsDBNull(fila(columna)) Then Return ""
        Return CStr(fila(columna))
    End Function

    ''' <summary>An amount as the screens give it (1.234,5) as SQL reads it (1234.5), as InsertarCopia turns its amounts.</summary>
    Private Shared Function ImporteSql(ByVal importe As String) As String
        If String.IsNullOrEmpty(importe) Then Return "0"
        Return importe.Replace(".", "").Replace(",", ".")
    End Function

    Private Shared Function Sentencia(ByVal texto As String, ByVal ParamArray parametros() As Object) As SqlCommand
        Dim comando As New SqlCommand(texto)
        For i As Integer = 0 To parametros.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
        Next
        Return comando
    End Function

    Private Shared Sub Ejecutar(ByVal sentencias As List(Of SqlCommand), Optional ByVal conexion As String = Nothing)
        Dim cn As SqlConnection = If(conexion Is Nothing, New BD.ABD(), New BD.ABD() With {.Conect = conexion}).Abrir()
        Dim transaccion As SqlTransaction = cn.BeginTransaction()
        Try
            For Each comando As SqlCommand In sentencias
                comando.Connection = cn
                comando.Transaction = transaccion
                comando.ExecuteNonQuery()
            Next
            transaccion.Commit()
        Catch
            transaccion.Rollback()
            Throw
        Finally
            cn.Close()
        End Try
    End Sub

    ''' <summary>An open reader over the query with @CODIGO; closing it closes its connection.</summary>
    Private Shared Function Lector(ByVal consulta As String, ByVal codigo As Long) As SqlDataReader
        Dim comando As New SqlCommand(consulta, New BD.ABD().Abrir())
        comando.Parameters.AddWithValue("@CODIGO", codigo)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>The units of a purchase, numbered (Lin) as the screen numbers its lines.</summary>
    Private Shared Function Unidades(ByVal nombre As String, ByVal columnas As String, ByVal codCompra As Long, ByVal agrupar As String) As DataTable
        Dim tabla As DataTable = Leer("SELECT " & columnas & " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODCOMPRA = @CODIGO" & agrupar, codCompra)
        tabla.TableName = nombre
        tabla.Columns.Add("Lin", GetType(Long)).SetOrdinal(0)
        For i As Integer = 0 To tabla.Rows.Count - 1
            tabla.Rows(i)("Lin") = i + 1
        Next
        Return tabla
    End Function

End Class
End Namespace
