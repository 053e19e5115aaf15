Imports System.Data.SqlClient

''' <summary>
''' The sale as the counter screens (VentasMinoristas, VentasMinoristas2, VentasMinoristas2015,
''' VentasMinoristasCaja, VentasMayoristas) hand it in: the branch it belongs to first, the
''' containers (envases) and estimates of the sale, the scale's ticket; and what they read back
''' through the order sales' data class, which holds the same readers.
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' Saves the sale through the full insertar (its number from the point of issue, lines, stock,
    ''' instalments and collection), then its containers (VENTASENVASE), its marked estimates
    ''' (VENTASPRESUPUESTO) and the scale's ticket it came from (VENTAS.CODTICKET, the ticket's
    ''' lines no longer pending). Gives the sale's code, 0 when nothing was saved (mensaje says why).
    ''' </summary>
    Public Function Insertar(ByVal codSucursalPertenece As String, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                             ByVal numSucursal As String, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal numVentaTimbrado As String,
                             ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String,
                             ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer,
                             ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal direnvio As String,
                             ByVal codigo_ip As String, ByVal dtPresupuestoVenta As DataTable, ByVal dtEnvase As DataTable, ByVal tipoprecio As Integer, ByVal puntoExpedicion As String,
                             ByVal codSucursalTimbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String,
                             ByVal imprimeCI As Object, ByRef mensaje As String, Optional ByVal dtFormaCobro As DataTable = Nothing, Optional ByVal dtTarjeta As DataTable = Nothing,
                             Optional ByVal dtCheque As DataTable = Nothing, Optional ByVal dtNotaCredito As DataTable = Nothing, Optional ByVal dtRetencion As DataTable = Nothing,
                             Optional ByVal vuelto As String = "0", Optional ByVal numCaja As String = "0", Optional ByVal numSucursalCaja As String = "0",
                             Optional ByVal codTicket As String = "0", Optional ByVal codTransferencia As String = "0", Optional ByVal dtTDJRegalo As DataTable = Nothing) As Long
        Dim formaCobro As DataTable = If(dtFormaCobro, New DataTable)
        Dim cheques As DataTable = If(dtCheque, New DataTable)
        Dim codVenta As Long = insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVentaTimbrado, fechaVenta, cotizacion1, cotizacion2,
                                        total_exenta, total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, LineasVenta(detalles), detcobranza,
                                        modalidad, codigo_ip, tipoprecio, direnvio, codigo_ip, codComprobante, "0", "0", 0, 0, 0, 0, numSucursal, "0", codSucursalTimbrado,
                                        puntoExpedicion, CLng(Val(numCaja)), If(vuelto, "0"), formaCobro, cheques, If(dtTarjeta, New DataTable), If(dtNotaCredito, New DataTable),
                                        "0", "1", "", IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS)
        If codVenta = 0 Then
            mensaje = "El registro no se ha grabado"
            Return 0
        End If
        If dtEnvase IsNot Nothing Then
            For Each envase As DataRow In dtEnvase.Rows
                Escribir("INSERT INTO VENTASENVASE (CODVENTA, CODPRODUCTO, LINEANUMERO, CODENVASE, CANTIDAD, PESO, CONTROLARPESO, CONTROLARSTOCK) " &
                         "VALUES (@VENTA, @PRODUCTO, @LINEA, @ENVASE, @CANTIDAD, @PESO, @CPESO, @CSTOCK)", "@VENTA", codVenta, "@PRODUCTO", Val(envase("CodProducto") & ""),
                         "@LINEA", Val(envase("Lin") & ""), "@ENVASE", Val(envase("CodEnvase") & ""), "@CANTIDAD", Numero(envase("Cantidad")), "@PESO", Numero(envase("Peso")),
                         "@CPESO", Val(envase("ControlarPeso") & ""), "@CSTOCK", Val(envase("ControlarStock") & ""))
            Next
        End If
        If dtPresupuestoVenta IsNot Nothing AndAlso dtPresupuestoVenta.Columns.Contains("CodPresupuestoVenta") Then
            For Each presupuesto As DataRow In dtPresupuestoVenta.Rows
                Escribir("INSERT INTO VENTASPRESUPUESTO (CODVENTA, CODPRESUPUESTO) VALUES (@VENTA, @PRESUPUESTO) " &
                         "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = @VENTA WHERE CODPRESUPUESTO = @PRESUPUESTO", "@VENTA", codVenta, "@PRESUPUESTO", Val(presupuesto("CodPresupuestoVenta") & ""))
            Next
        End If
        If dtTDJRegalo IsNot Nothing Then GuardarTarjetasRegalo(codVenta, dtTDJRegalo)
        If Val(codTicket) > 0 Then
            Escribir("UPDATE VENTAS SET CODTICKET = @TICKET WHERE CODVENTA = @VENTA UPDATE VENTASBALANZA SET ESTADO = 1 WHERE CODTICKET = @TICKET",
                     "@TICKET", Val(codTicket), "@VENTA", codVenta)
        End If
        Return codVenta
    End Function

    ''' <summary>
    ''' Deletes the sale as the full eliminar does (its stock back, its instalments and collection
    ''' gone), with its containers.
    ''' </summary>
    Public Function Eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codEmpresa As Long,
                             ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal numero As String, ByVal codComprobante As Long,
                             ByVal codUsuario As Long, ByVal fecha As String, ByVal importe As String, ByVal codCliente As Long, ByVal estado As Long, ByVal dtEnvase As DataTable) As Boolean
        If Not eliminar(cod_venta, codigo_sucursal, LineasVenta(detalles), detcobranza, codUsuario, codEmpresa, numero, codComprobante, codMoneda, codCliente, importe,
                        cotizacion1, cotizacion2, estado, fecha) Then Return False
        Escribir("DELETE FROM VENTASENVASE WHERE CODVENTA = @VENTA", "@VENTA", cod_venta)
        Return True
    End Function

    ''' <summary>
    ''' The counter screens' lines under the names the full insertar and eliminar read: the
    ''' product's barcode as Codigo, its currency as codmoneda, no order line nor promotion, the
    ''' line's amount as importe.
    ''' </summary>
    Private Shared Function LineasVenta(ByVal detalles As DataTable) As DataTable
        Dim lineas As DataTable = detalles.Copy()
        For Each columna As String() In {New String() {"Codigo", "CodigoBarra"}, New String() {"codmoneda", "CodMonedaProducto"}}
            If Not lineas.Columns.Contains(columna(0)) AndAlso lineas.Columns.Contains(columna(1)) Then lineas.Columns.Add(columna(0), GetType(String), columna(1))
        Next
        For Each columna As String In {"LINEAPEDIDO", "CODPROMOCION", "importe"}
            If Not lineas.Columns.Contains(columna) Then lineas.Columns.Add(New DataColumn(columna, GetType(Long)) With {.DefaultValue = 0L})
        Next
        Return lineas
    End Function

    ''' <summary>A screen's amount ("1.234,5") as SQL's number.</summary>
    Private Shared Function Numero(ByVal valor As Object) As Decimal
        Return CDec(Val((valor & "").Replace(".", "").Replace(",", ".")))
    End Function

    ''' <summary>The sale with its collection (the order sales' reader), and its user's name (DESUSUARIO), which the sale-change screen shows.</summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        Dim venta As DataTable = New SenVentasOrdenes.VentasOrdenes().DsRecorrerDescripcion(codigo_de_busqueda)
        venta.Columns.Add("DESUSUARIO", GetType(String))
        For Each fila As DataRow In venta.Rows
            fila("DESUSUARIO") = Leer("SELECT RTRIM(U.DESUSUARIO) FROM USUARIO U INNER JOIN VENTAS V ON V.CODUSUARIO = U.CODUSUARIO WHERE V.CODVENTA = @VENTA",
                                      "@VENTA", codigo_de_busqueda).Tables(0).Rows(0)(0)
        Next
        Return venta
    End Function

    ''' <summary>The containers of the sale.</summary>
    Public Function DsRecorrerEnvase(ByVal codigo As Long) As DataTable
        Return New SenVentasOrdenes.VentasOrdenes().DsRecorrerEnvase(codigo)
    End Function

    ''' <summary>The estimates the sale took in.</summary>
    Public Function DsRecorrerPresupuestoVenta(ByVal codigo As Long) As DataTable
        Return New SenVentasOrdenes.VentasOrdenes().DsRecorrerPresupuestoVenta(codigo)
    End Function

    ''' <summary>The product's stock in the branch.</summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        Return New SenVentasOrdenes.VentasOrdenes().ProductoSucursal(codigoProducto, codigoSucursal)
    End Function

    ''' <summary>VentasMinoristas2015's list of the sales to move through: the codes of DsRecorrerCodigo.</summary>
    Public Function DsRecorrerCodigoVentas2015(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer) As DataTable
        Return DsRecorrerCodigo(codigo_empresa, tipoprecio).Tables(0)
    End Function

    ''' <summary>VentasMinoristas2015's sale with its collection.</summary>
    Public Function DsRecorrerDescripcionVentas2015(ByVal codigo_de_busqueda As Long) As DataTable
        Return DsRecorrerDescripcion(codigo_de_busqueda)
    End Function

    ''' <summary>
    ''' The scale's tickets read from its files (Ticket, CodigoOriginal, Fecha, Hora, Vendedor,
    ''' Cantidad, Precio, Importe; the branch as SucPertenece) into VENTASBALANZA, pending (ESTADO 0):
    ''' the lines of one ticket number, date and time share a CODTICKET. Gives the lines written.
    ''' </summary>
    Public Function InsertarDeBalanza(ByVal dtTicket As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Integer
        Dim escritas As Integer = 0
        For Each linea As DataRow In dtTicket.Rows
            Escribir("DECLARE @CODTICKET NUMERIC(18) = (SELECT MAX(CODTICKET) FROM VENTASBALANZA WHERE NUMTICKET = @NUMTICKET AND FECHA = @FECHA AND HORA = @HORA " &
                     "AND CODSUCURSALPERTENECE = @SUCURSAL AND CODEMPRESA = @EMPRESA) " &
                     "IF @CODTICKET IS NULL SET @CODTICKET = (SELECT ISNULL(MAX(CODTICKET), 0) + 1 FROM VENTASBALANZA) " &
                     "INSERT INTO VENTASBALANZA (CODTICKET, NUMTICKET, CODIGOPRODUCTO, FECHA, HORA, CODVENDEDOR, CANTIDAD, PRECIO, IMPORTE, CODSUCURSALPERTENECE, CODEMPRESA, CODUSUARIO, ESTADO, FECGRA) " &
                     "VALUES (@CODTICKET, @NUMTICKET, @PRODUCTO, @FECHA, @HORA, @VENDEDOR, @CANTIDAD, @PRECIO, @IMPORTE, @SUCURSAL, @EMPRESA, @USUARIO, 0, GETDATE())",
                     "@NUMTICKET", linea("Ticket") & "", "@PRODUCTO", linea("CodigoOriginal") & "", "@FECHA", CDate(linea("Fecha")), "@HORA", CDate(linea("Hora")).ToString("HH:mm:ss"),
                     "@VENDEDOR", Val(linea("Vendedor") & ""), "@CANTIDAD", Val(linea("Cantidad") & ""), "@PRECIO", Val(linea("Precio") & ""), "@IMPORTE", Val(linea("Importe") & ""),
                     "@SUCURSAL", If(dtTicket.Columns.Contains("SucPertenece"), Val(linea("SucPertenece") & ""), 0), "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
            escritas += 1
        Next
        Return escritas
    End Function

    ''' <summary>
    ''' The lines of the scale's ticket (its number, date and time) in the branch: the product's
    ''' barcode and description, and the weighed amount the screen takes as the line's price.
    ''' </summary>
    Public Function DsRecorrerBalanza(ByVal nroTicket As String, ByVal fecha As String, ByVal hora As String, ByVal codEmpresa As Long, ByVal codSucursalPertenece As Object) As DataTable
        Return Leer("SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, VB.IMPORTE AS PESOTOTAL, VB.CANTIDAD, VB.PRECIO " &
                    "FROM VENTASBALANZA VB INNER JOIN PRODUCTOS P ON P.CODIGOORIGINAL = VB.CODIGOPRODUCTO " &
                    "WHERE VB.NUMTICKET = @NUMTICKET AND CONVERT(VARCHAR(10), VB.FECHA, 103) = @FECHA AND CONVERT(VARCHAR(5), VB.HORA, 108) = @HORA " &
                    "AND VB.CODEMPRESA = @EMPRESA AND VB.CODSUCURSALPERTENECE = @SUCURSAL",
                    "@NUMTICKET", nroTicket, "@FECHA", fecha, "@HORA", hora, "@EMPRESA", codEmpresa, "@SUCURSAL", Val(codSucursalPertenece & "")).Tables(0)
    End Function

    ''' <summary>Deletes the sale as the full eliminar does, recorded under the user given.</summary>
    Public Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codUsuario As Long) As Boolean
        Dim v As DataRow = Cabecera(cod_venta)
        Return eliminar(cod_venta, codigo_sucursal, detalles, detcobranza, codUsuario, CLng(v("CODEMPRESA")), CStr(v("NUMVENTA")), CLng(v("CODCOMPROBANTE")),
                        CLng(v("CODMONEDA")), CLng(v("CODCLIENTE")), CStr(v("TOTAL")), CStr(v("COTIZACION1")), CStr(v("COTIZACION2")), CLng(v("ESTADO")), CStr(v("FECHA")))
    End Function

    ''' <summary>
    ''' The sale as the unified and Tigre sales screens (VentaUnif2022, VentasTigre) hand it in: the
    ''' timbrado and the payment condition first, the architect's work and commission, the voucher's
    ''' series and start of validity. Saved through the electronic form of the full insertar (with its
    ''' series and validity); the delivery note's lines, the transaction, version, presence and
    ''' advance payment the screens also hand in have no place in the sale and are not stored.
    ''' </summary>
    Public Function insertar(ByVal timbrado As String, ByVal codcondicion As Object, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                             ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date,
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                             ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String,
                             ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer,
                             ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal codObra As Object, ByVal comisionprofesional As String,
                             ByVal codClienteprofesional As Object, ByVal condicionPago As String, ByVal tipoventaneta As Object, ByVal sucursalTimbrado As String,
                             ByVal puntoExpedicion As String, ByVal impDescuento As Object, ByVal presupuestoRemision As Object, ByVal dtRemision As DataTable, ByVal serie As Object,
                             ByVal inicioVigencia As Object, ByVal codTransaccion As Object, ByVal nroVersion As Object, ByVal codIndicadorPresencia As Object,
                             ByVal codpresupuesto As Object, ByVal codCondicionPago As Object, ByVal dtPresupuestos As DataTable, ByVal porcenAnticipo As Object,
                             ByVal totalAnticipo As Object, ByVal ventaConAnticipo As Object) As Long
        Return insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2, total_exenta,
                        total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, LineasVenta(detalles), detcobranza, modalidad, codigo_ip,
                        tipoprecio, direnvio, codigo_ip2, codCompro, If(Val(comisionprofesional) = 0, "0", comisionprofesional), CStr(Val(codClienteprofesional & "")), 0,
                        CLng(Val(codcondicion & "")), 0, 0, sucursalTimbrado, "0", sucursalTimbrado, puntoExpedicion, 0, "0", New DataTable, New DataTable, New DataTable,
                        New DataTable, "0", "1", timbrado, "0", "0", "0", "0", serie & "", inicioVigencia & "", "", "0", CLng(Val(codpresupuesto & "")))
    End Function

    ''' <summary>
    ''' The sale as the wholesale screen (VentasMayorista) hands it in: the architect's commission and
    ''' customer and the route after the voucher, then the branch's number and the average commission;
    ''' no payment condition, price list or driver. Saved through the full insertar, its branch as the
    ''' branch it belongs to.
    ''' </summary>
    Public Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long,
                             ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                             ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
                             ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String,
                             ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As Object, ByVal codruta As Object,
                             ByVal numSucursal As String, ByVal promedioComision As String) As Long
        Return insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2, total_exenta,
                        total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, LineasVenta(detalles), detcobranza, modalidad, codigo_ip,
                        tipoprecio, direnvio, codigo_ip2, codCompro, If(Val(comisionprofesional) = 0, "0", comisionprofesional), CStr(Val(codClienteprofesional & "")),
                        CLng(Val(codruta & "")), 0, 0, 0, numSucursal, promedioComision, numSucursal, "", 0, "0", New DataTable, New DataTable, New DataTable,
                        New DataTable, "0", "1", "", "0", "0", "0", "0")
    End Function

    ''' <summary>The wholesale screen's change of a sale: as its insertar, through the full Modificar.</summary>
    Public Function Modificar(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                              ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String,
                              ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable,
                              ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String,
                              ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As Object,
                              ByVal codruta As Object) As Boolean
        Return Modificar(cod_venta, codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2,
                         total_exenta, total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, LineasVenta(detalles), detcobranza,
                         modalidad, codigo_ip, tipoprecio, direnvio, codigo_ip2, codCompro, If(Val(comisionprofesional) = 0, "0", comisionprofesional),
                         CStr(Val(codClienteprofesional & "")), CLng(Val(codruta & "")), 0, 0, 0, 0, "0", "", "")
    End Function

    ''' <summary>The company's first and last sale (0 when it has none): the ends the unified sales screen moves between.</summary>
    Public Function Extremos(ByVal codigo_empresa As Long) As DataTable
        Return Leer("SELECT ISNULL(MIN(CODVENTA), 0) AS CODVENTA FROM VENTAS WHERE CODEMPRESA = @EMPRESA AND ESTADO <> 5 " &
                    "UNION ALL SELECT ISNULL(MAX(CODVENTA), 0) FROM VENTAS WHERE CODEMPRESA = @EMPRESA AND ESTADO <> 5", "@EMPRESA", codigo_empresa).Tables(0)
    End Function

    ''' <summary>
    ''' The company's sales around a sale (up to cantidad before it, and it with up to cantidad after
    ''' it), in code order, as the unified sales screen walks them; annulled ones (ESTADO 5) left
    ''' out. The price type, net sale, estimate and advance the screen hands in narrow nothing: the
    ''' sale keeps none of them (as its search by number, which narrows by company only).
    ''' </summary>
    Public Function DTRecorrerCodigoOptimizado(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer, ByVal cantidad As Short, ByVal pos As Long,
                                               ByVal tipoventaneta As Integer, ByVal con_presupuesto As String, ByVal anticipo As Integer) As DataTable
        Return Leer("SELECT codventa FROM (SELECT TOP (@CANTIDAD) CODVENTA FROM VENTAS WHERE CODEMPRESA = @EMPRESA AND ESTADO <> 5 AND CODVENTA < @POS ORDER BY CODVENTA DESC) A " &
                    "UNION ALL SELECT codventa FROM (SELECT TOP (@CANTIDAD + 1) CODVENTA FROM VENTAS WHERE CODEMPRESA = @EMPRESA AND ESTADO <> 5 AND CODVENTA >= @POS ORDER BY CODVENTA) B " &
                    "ORDER BY codventa", "@CANTIDAD", cantidad, "@EMPRESA", codigo_empresa, "@POS", pos).Tables(0)
    End Function

    ''' <summary>
    ''' The sale's header as the unified sales screens show it: its customer, voucher, currency,
    ''' seller, branch, condition, user and time of entry, the estimate it took in, and the
    ''' transaction. What the sale does not keep (work, payment form, advance, net discount, the
    ''' seller's consultation) comes back empty or 0.
    ''' </summary>
    Public Function DTRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataTable
        Return Leer("SELECT V.CODVENTA, V.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, RTRIM(C.APELLIDO) + ', ' + RTRIM(C.NOMBRE) AS NOMBRECLIENTE, " &
                    "V.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(V.NUMVENTA) AS NUMVENTA, " &
                    "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, CONVERT(VARCHAR(19), V.FECGRA, 120) AS HORAFECGRA, " &
                    "V.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
                    "V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, '' AS DESCUENTONETO, 0 AS CONSULTA, " &
                    "V.ESTADO, V.COTIZACION1, V.COTIZACION2, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.TIPOVENTA, V.MODALIDADPAGO, " &
                    "ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, ISNULL(V.DIRENVIO, '') AS DIRENVIO, 0 AS PORCENTAJE_ANTICIPO, " &
                    "ISNULL(V.CODCONDICION, 0) AS CODCONDICION, ISNULL(RTRIM(CP.NUMCONDICION), '') AS NUMCONDICION, ISNULL(RTRIM(CP.DESCONDICION), '') AS DESCONDICION, " &
                    "V.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                    "ISNULL(RTRIM(TP.NUMTIPOCOMPRO), '') AS NUMCOMPROPRESU, ISNULL(RTRIM(P.NUMPRESUPUESTO), '') AS NUMPRESUPUESTO, " &
                    "'' AS NUMOBRA, '' AS CODOBRA, '' AS DESOBRA, ISNULL(RTRIM(U.DESUSUARIO), '') AS USUARIO, 0 AS CONDICIONVENTA, '' AS NUMFORCOBRO, '' AS DESFORCOBRO, " &
                    "ISNULL(V.CODTIPOTRANSACCION, 0) AS CODTIPOTRANSACCION, ISNULL(RTRIM(TT.NUMTIPOTRANSACCION), '') AS NUMTIPOTRANSACCION, " &
                    "ISNULL(RTRIM(TT.DESTIPOTRANSACCION), '') AS DESTIPOTRANSACCION " &
                    "FROM VENTAS V INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
                    "INNER JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA INNER JOIN VENDEDOR VD ON VD.CODVENDEDOR = V.CODVENDEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
                    "LEFT JOIN CONDICIONPAGO CP ON CP.CODCONDICION = V.CODCONDICION LEFT JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO " &
                    "LEFT JOIN PRESUPUESTOVENTAS P ON P.CODVENTAS = V.CODVENTA LEFT JOIN TIPOCOMPROBANTE TP ON TP.CODCOMPROBANTE = P.CODCOMPROBANTE " &
                    "LEFT JOIN TIPOTRANSACCION TT ON TT.CODTIPOTRANSACCION = V.CODTIPOTRANSACCION " &
                    "WHERE V.CODVENTA = @VENTA AND V.CODEMPRESA = @EMPRESA", "@VENTA", codigo_de_busqueda, "@EMPRESA", codigo_empresa).Tables(0)
    End Function

    ''' <summary>
    ''' The estimate's lines with the product's present prices in the branch, wholesale (customer
    ''' type 1) and retail (2), and their currencies: the unified sales screens check that the
    ''' estimate's list price still holds before invoicing it.
    ''' </summary>
    Public Function drDetallePresupuestoAnticipo(ByVal codigo_presupuesto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        Return Leer(DetallePresupuestoConPrecios, "@PRESUPUESTO", codigo_presupuesto, "@EMPRESA", codigo_empresa, "@SUCURSAL", codigo_sucursal).Tables(0)
    End Function

    ''' <summary>The same lines as drDetallePresupuestoAnticipo, read one by one (the caller closes the reader and its connection).</summary>
    Public Function drDetallePresupuesto(ByVal codigo_presupuesto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As SqlDataReader
        Dim comando As New SqlCommand(DetallePresupuestoConPrecios, New BD.ABD().Abrir())
        comando.Parameters.AddWithValue("@PRESUPUESTO", codigo_presupuesto)
        comando.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
        comando.Parameters.AddWithValue("@SUCURSAL", codigo_sucursal)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Private Const DetallePresupuestoConPrecios As String =
        "SELECT D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, D.CANTIDAD AS CANTIDADVENTA, " &
        "D.PRECIOVENTABRUTO, ISNULL(D.PRECIOVENTALISTA, 0) AS PRECIOVENTALISTA, ISNULL(D.COSTOULTIMO, 0) AS COSTOULTIMO, ISNULL(D.IVA, 0) AS IVA, " &
        "ISNULL(D.DESCUENTO, 0) AS [DESC], P.CODMONEDA, ISNULL(P.COSTOPP, 0) AS COSTOPP, " &
        "ISNULL(PM.PRECIOVENTA, 0) AS PRECIOMAYORISTA, ISNULL(PM.CODMONEDA, P.CODMONEDA) AS MONEDAPRECIOMAYORISTA, " &
        "ISNULL(PN.PRECIOVENTA, 0) AS PRECIOMINORISTA, ISNULL(PN.CODMONEDA, P.CODMONEDA) AS MONEDAPRECIOMINORISTA " &
        "FROM PRESUPUESTOVENTASDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
        "LEFT JOIN PRECIO PM ON PM.CODPRODUCTO = D.CODPRODUCTO AND PM.CODTIPOCLIENTE = 1 AND PM.CODSUCURSAL = @SUCURSAL AND PM.CODEMPRESA = @EMPRESA " &
        "LEFT JOIN PRECIO PN ON PN.CODPRODUCTO = D.CODPRODUCTO AND PN.CODTIPOCLIENTE = 2 AND PN.CODSUCURSAL = @SUCURSAL AND PN.CODEMPRESA = @EMPRESA " &
        "WHERE D.CODPRESUPUESTO = @PRESUPUESTO ORDER BY D.LINEANUMERO"

    ''' <summary>The remission's lines, as the delivery screens read them, for the sale that invoices it.</summary>
    Public Function dtDetalleRemision2(ByVal codempresa As Long, ByVal codremision As Long) As DataTable
        Return New sentEntregaMercaderia.EntregaMercaderia().dtDetalleRemision2(codempresa, codremision)
    End Function

    ''' <summary>The product's data and price (Productos_Datos) as the table itself.</summary>
    Public Function Productos_Datos_DT(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipolista As Long, ByVal codigo_moneda As Long) As DataTable
        Return Productos_Datos(codigo_de_producto, codigo_empresa, codigo_sucursal, codigo_tipolista, codigo_moneda).Tables(0)
    End Function

End Class
