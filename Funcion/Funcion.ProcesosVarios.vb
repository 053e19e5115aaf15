Imports System.Data.SqlClient

Partial Public Class Funcion

    ''' <summary>
    ''' Proceso de Generación de Egresos en Caja: each purchase of voucher type CAJCH that no outflow
    ''' pays yet becomes an outflow of its total, currency, rates and date in the petty cash (the
    ''' register numbered 10 of its company). Returns what was done, as the screen shows it.
    ''' </summary>
    Public Function GenerarEgresos() As String
        Dim compras As DataTable = Tabla_Parametros("SELECT C.CODCOMPRA, RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, ISNULL(C.TOTALCOMPRA, 0) AS TOTALCOMPRA, C.CODMONEDA, " &
            "ISNULL(C.COTIZACION1, 1) AS COTIZACION1, ISNULL(C.COTIZACION2, 1) AS COTIZACION2, C.FECHACOMPRA, C.CODEMPRESA, K.NUMCAJA " &
            "FROM COMPRAS C INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE INNER JOIN CAJA K ON K.CODEMPRESA = C.CODEMPRESA AND RTRIM(K.NUMEROCAJA) = '10' " &
            "WHERE RTRIM(T.NUMTIPOCOMPRO) = 'CAJCH' AND NOT EXISTS (SELECT 1 FROM CAJAEGRESOS E WHERE E.CODCOMPRA = C.CODCOMPRA) ORDER BY C.CODCOMPRA")
        If compras.Rows.Count = 0 Then Return "No hay compras CAJCH sin egreso en la Caja Chica (10)"
        Dim hecho As Boolean = EnTransaccion(Function(comando)
                                                 For Each compra As DataRow In compras.Rows
                                                     comando.CommandText = "INSERT INTO CAJAEGRESOS (CODEGRESO, NUMCAJA, CODCOMPRA, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2, " &
                                                         "FECHAMOVIMIENTO, OBSERVACION, CODEMPRESA, FECGRA) SELECT ISNULL(MAX(CODEGRESO), 0) + 1, @NUMCAJA, @CODCOMPRA, @TOTALCOMPRA, @CODMONEDA, " &
                                                         "@COTIZACION1, @COTIZACION2, @FECHACOMPRA, @OBSERVACION, @CODEMPRESA, GETDATE() FROM CAJAEGRESOS"
                                                     comando.Parameters.Clear()
                                                     For Each campo In {"NUMCAJA", "CODCOMPRA", "TOTALCOMPRA", "CODMONEDA", "COTIZACION1", "COTIZACION2", "FECHACOMPRA", "CODEMPRESA"}
                                                         comando.Parameters.AddWithValue("@" & campo, compra(campo))
                                                     Next
                                                     comando.Parameters.AddWithValue("@OBSERVACION", "COMPRA CAJCH " & compra("NUMCOMPRA").ToString)
                                                     comando.ExecuteNonQuery()
                                                 Next
                                                 Return True
                                             End Function)
        Return If(hecho, "Se generaron " & compras.Rows.Count & " egresos en la Caja Chica (10)", "No se pudieron generar los egresos")
    End Function

    ''' <summary>
    ''' Proceso de Nivelación de Stock: the quantities of the lines of the purchases of voucher type PRO
    ''' (finished products) come off the stock of the raw materials' depot, the branch numbered 11 of
    ''' the purchase's company. Returns what was done, as the screen shows it.
    ''' </summary>
    Public Function NivelarStock() As String
        Dim lineas As DataTable = Tabla_Parametros("SELECT D.CODPRODUCTO, SUM(D.CANTIDADCOMPRA) AS CANTIDAD, S.CODSUCURSAL FROM COMPRAS C " &
            "INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = C.CODCOMPRA INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = C.CODCOMPROBANTE " &
            "INNER JOIN SUCURSAL S ON S.CODEMPRESA = C.CODEMPRESA AND RTRIM(S.NUMSUCURSAL) = '11' WHERE RTRIM(T.NUMTIPOCOMPRO) = 'PRO' " &
            "GROUP BY D.CODPRODUCTO, S.CODSUCURSAL")
        If lineas.Rows.Count = 0 Then Return "No hay compras PRO para descontar del Deposito 11"
        Dim hecho As Boolean = EnTransaccion(Function(comando)
                                                 comando.CommandText = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = ISNULL(CANTIDAD, 0) - @CANTIDAD WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL"
                                                 For Each linea As DataRow In lineas.Rows
                                                     comando.Parameters.Clear()
                                                     comando.Parameters.AddWithValue("@CANTIDAD", linea("CANTIDAD"))
                                                     comando.Parameters.AddWithValue("@PRODUCTO", linea("CODPRODUCTO"))
                                                     comando.Parameters.AddWithValue("@SUCURSAL", linea("CODSUCURSAL"))
                                                     comando.ExecuteNonQuery()
                                                 Next
                                                 Return True
                                             End Function)
        Return If(hecho, "Se descontaron " & lineas.Rows.Count & " productos del Deposito 11", "No se pudo nivelar el stock")
    End Function

    ''' <summary>
    ''' The label of a product (its code): barcode, description, colour, size, its currency's symbol and
    ''' VAT code, as table "Table".
    ''' </summary>
    Public Function DsDescripcionProducto(ByVal codProducto As Long, ByVal codEmpresa As Long) As DataSet
        Return Lista("SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(RTRIM(C.DESCOLOR), '') AS DESCOLOR, " &
                     "ISNULL(RTRIM(T.DESTALLE), '') AS DESTALLE, ISNULL(RTRIM(M.SIMBOLO), '') AS SIMBOLO, P.CODIVA FROM PRODUCTOS P " &
                     "LEFT JOIN COLOR C ON C.NUMCOLOR = P.NUMCOLOR LEFT JOIN TALLE T ON T.NUMTALLE = P.NUMTALLE LEFT JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA " &
                     "WHERE P.CODPRODUCTO = @PRODUCTO AND P.CODEMPRESA = @EMPRESA", "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The product's sale price (PRECIOVENTA) for the branch, customer type, currency and priority, as table "Table".</summary>
    Public Function DsPrecioProducto(ByVal codProducto As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codTipoCliente As Object,
                                     ByVal codMoneda As Long, ByVal codPrioridad As Long) As DataSet
        Return Lista("SELECT PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL " &
                     "AND CODTIPOCLIENTE = @TIPOCLIENTE AND CODMONEDA = @MONEDA AND CODPRIORIDAD = @PRIORIDAD", "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa,
                     "@SUCURSAL", codSucursal, "@TIPOCLIENTE", Val(codTipoCliente & ""), "@MONEDA", codMoneda, "@PRIORIDAD", codPrioridad)
    End Function

    ''' <summary>The card processors (PROCESADORATARJETA) for a list: CODIGO and NOMBRE, after a blank 0.</summary>
    Public Function GetTipoProcesadora() As DataTable
        Return Tabla_Parametros("SELECT 0 AS CODIGO, '' AS NOMBRE UNION ALL SELECT CODPROCESADORA, RTRIM(DESPROCESADORA) FROM PROCESADORATARJETA ORDER BY CODIGO")
    End Function

    ''' <summary>
    ''' The card brands that the electronic documents name (the authority's codes) for a list: CODIGO
    ''' and NOMBRE, after a blank 0.
    ''' </summary>
    Public Function GetTipoTarjetaDE() As DataTable
        Dim tipos As New DataTable
        tipos.Columns.Add("CODIGO", GetType(Integer))
        tipos.Columns.Add("NOMBRE", GetType(String))
        For Each tipo As String In {"0|", "1|Visa", "2|Mastercard", "3|American Express", "4|Maestro", "5|Panal", "6|Cabal", "99|Otro"}
            tipos.Rows.Add(CInt(tipo.Split("|"c)(0)), tipo.Split("|"c)(1))
        Next
        Return tipos
    End Function

    ''' <summary>How many rows there are in desde (a table and its WHERE, as the callers write it).</summary>
    Public Function Cantidad_De_Registros(ByVal desde As String) As Integer
        Return CInt(Tabla_Parametros("SELECT COUNT(*) FROM " & desde).Rows(0)(0))
    End Function

    ''' <summary>
    ''' The campo of the first row of tabla whose condicion (ending in a value) falls BETWEEN rango
    ''' (two columns joined by AND); 0 when none does.
    ''' </summary>
    Public Function Validar_Tabla_Con_Rangos(ByVal campo As String, ByVal tabla As String, ByVal condicion As String, ByVal rango As String) As Object
        Dim filas As DataTable = Tabla_Parametros("SELECT TOP 1 " & campo & " FROM " & tabla & " WHERE " & condicion & " BETWEEN " & rango)
        Return If(filas.Rows.Count = 0 OrElse IsDBNull(filas.Rows(0)(0)), CObj(0), filas.Rows(0)(0))
    End Function

    ''' <summary>
    ''' What was already given of the bonus product codProductoRef for the promotion of codProducto in
    ''' the branch's orders dated between the promotion's dates: the quantity of its order lines that
    ''' name that promotion.
    ''' </summary>
    Public Function TraeTotalBonificado(ByVal codProductoRef As Object, ByVal codSucursal As Object, ByVal codEmpresa As Long, ByVal desde As Object, ByVal hasta As Object,
                                        ByVal codProducto As Object) As Decimal
        Dim filas As DataTable = Tabla_Parametros("SELECT ISNULL(SUM(D.CANTIDADPEDIDO), 0) FROM PEDIDODETALLE D INNER JOIN PEDIDO P ON P.CODPEDIDO = D.CODPEDIDO " &
            "WHERE D.CODPRODUCTO = @BONIFICADO AND D.CODPRODUCTOPROMOCION = @PRODUCTO AND P.CODSUCURSAL = @SUCURSAL AND P.CODEMPRESA = @EMPRESA " &
            "AND P.FECHAPEDIDO >= @DESDE AND P.FECHAPEDIDO < DATEADD(DAY, 1, @HASTA)", "@BONIFICADO", Val(codProductoRef & ""), "@PRODUCTO", Val(codProducto & ""),
            "@SUCURSAL", Val(codSucursal & ""), "@EMPRESA", codEmpresa, "@DESDE", CDate(desde), "@HASTA", CDate(hasta))
        Return CDec(filas.Rows(0)(0))
    End Function

    ''' <summary>
    ''' The cost of producing cantidad (dot decimals) of the product, at its average cost, as the
    ''' screens write amounts (the session's culture); cantidadOrden is what its order asked.
    ''' </summary>
    Public Function Obtener_Costo_Total(ByVal codProducto As Long, ByVal cantidad As String, ByVal cantidadOrden As String) As String
        Return (TraeCostoPPSinIva(codProducto) * CDec(Val(cantidad))).ToString()
    End Function

    ''' <summary>
    ''' The stamps (PROVEEDORTIMBRADO) of the company's supplier, the last one last: the supplier's
    ''' number and name (APELLIDO), the stamp, its point of issue, its range of numbers, its dates as
    ''' dd/mm/yyyy and whether it is in force (ESTADOTIMBRADO SI or NO), as table "Resultado".
    ''' </summary>
    Public Function TimbradosProveedor(ByVal codEmpresa As Long, ByVal codProveedor As Long) As DataTable
        Dim timbrados As DataTable = Tabla_Parametros("SELECT T.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, '')) AS APELLIDO, " &
            "RTRIM(T.NUMTIMBRADO) AS NUMTIMBRADO, RTRIM(T.PUNTOEXPEDICION) AS PUNTOEXPEDICION, T.DESDENUMERO, T.HASTANUMERO, CONVERT(VARCHAR(10), T.FECHAINICIOVALIDEZ, 103) AS FECHAINICIOVALIDEZ, " &
            "CONVERT(VARCHAR(10), T.FECHAVALIDEZ, 103) AS FECHAVALIDEZ, RTRIM(ISNULL(T.ESTADOTIMBRADO, 'NO')) AS ESTADOTIMBRADO FROM PROVEEDORTIMBRADO T INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = T.CODPROVEEDOR " &
            "WHERE T.CODEMPRESA = @EMPRESA AND T.CODPROVEEDOR = @PROVEEDOR ORDER BY T.FECHAINICIOVALIDEZ, T.NUMTIMBRADO", "@EMPRESA", codEmpresa, "@PROVEEDOR", codProveedor)
        timbrados.TableName = "Resultado"
        Return timbrados
    End Function

    ''' <summary>
    ''' The stamp (campoTimbrado) of the document of that code in its table (e.g. TRANFERENCIA's
    ''' NROTIMBRADO); "-1" when the document or its stamp is not there.
    ''' </summary>
    Public Function RecuperarTimbrado(ByVal tabla As String, ByVal campoCodigo As String, ByVal campoTimbrado As String, ByVal codigo As Object, ByVal ip As String) As String
        Dim filas As DataTable = Tabla_Parametros("SELECT RTRIM(ISNULL(" & campoTimbrado & ", '')) FROM " & tabla & " WHERE " & campoCodigo & " = @CODIGO", "@CODIGO", Val(codigo & ""))
        If filas.Rows.Count = 0 OrElse CStr(filas.Rows(0)(0)) = "" Then Return "-1"
        Return CStr(filas.Rows(0)(0))
    End Function

    ''' <summary>The QR code of the text (the electronic document's link), as a picture.</summary>
    Public Function GenerarQRVectorial(ByVal texto As String) As System.Drawing.Image
        Dim escritor As New ZXing.BarcodeWriter With {.Format = ZXing.BarcodeFormat.QR_CODE,
                                                      .Options = New ZXing.Common.EncodingOptions With {.Width = 300, .Height = 300, .Margin = 1}}
        Return escritor.Write(If(texto, ""))
    End Function

    ''' <summary>The chickens' productions (PRODUCCIONPOLLO) of the branch: a rearing branch has them, as a production branch has the hens' (Es_sucursalProduccion).</summary>
    Public Function Es_sucursalRecria(ByVal codigo_sucursal As Long, ByVal codigo_empresa As Long) As Long
        Return CLng(Consultar("SELECT COUNT(*) FROM PRODUCCIONPOLLO WHERE CODSUCURSAL = @VALOR AND CODEMPRESA = @EMPRESA", codigo_sucursal, codigo_empresa))
    End Function

    ''' <summary>The text without its separator: the parts between them, trimmed, joined by a space ("ABC 123 // CAMION" gives "ABC 123 CAMION").</summary>
    Public Function SinSeparador(ByVal texto As String, ByVal separador As String) As String
        Return String.Join(" ", (If(texto, "")).Split({separador}, StringSplitOptions.None).Select(Function(parte) parte.Trim).Where(Function(parte) parte <> ""))
    End Function

    ''' <summary>Whether the branch's PC (ip) has a range of numbers for the voucher type (DETPC's RANGO2).</summary>
    Public Function VerificarRangoComprobante(ByVal codComprobante As Object, ByVal codSucursal As Object, ByVal ip As String) As Boolean
        Return CLng(Tabla_Parametros("SELECT COUNT(*) FROM DETPC WHERE CODCOMPROBANTE = @COMPROBANTE AND CODSUCURSAL = @SUCURSAL AND IP = @IP AND ISNULL(RANGO2, 0) > 0",
                                     "@COMPROBANTE", Val(codComprobante & ""), "@SUCURSAL", Val(codSucursal & ""), "@IP", If(ip, "")).Rows(0)(0)) > 0
    End Function

    ''' <summary>Whether the document of that code, of the kind tipo (4: a transfer), has an electronic voucher type.</summary>
    Public Function EsElectronico(ByVal codigo As String, ByVal tipo As Integer) As Boolean
        If tipo <> 4 Then Return False
        Return CLng(Tabla_Parametros("SELECT COUNT(*) FROM TRANFERENCIA D INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                     "WHERE D.CODTRANSFERENCIA = @CODIGO AND ISNULL(T.ELECTRONICO, 0) = 1", "@CODIGO", Val(codigo & "")).Rows(0)(0)) > 0
    End Function

    ''' <summary>
    ''' The cheques received from the customer of this number (through their collection) that stand as bounced
    ''' (their state's description begins RECHAZ), counted: "0" when it has none, as the sale and quote
    ''' screens compare it before they warn.
    ''' </summary>
    Public Function ChequeRechazado(ByVal numero_cliente As String, ByVal codigo_empresa As Object) As String
        Return ChequesDelCliente("ISNULL(E.DESESTADO, '') LIKE 'RECHAZ%'", numero_cliente, codigo_empresa)
    End Function

    ''' <summary>
    ''' The customer's cheques still in the portfolio (state numbered 0, as the collections record them) that
    ''' fell due and were not deposited, counted as ChequeRechazado counts.
    ''' </summary>
    Public Function ChequeNodepositado(ByVal numero_cliente As String, ByVal codigo_empresa As Object) As String
        Return ChequesDelCliente("RTRIM(E.NUMESTADO) = '0' AND CH.FECHAVCTO < GETDATE()", numero_cliente, codigo_empresa)
    End Function

    Private Function ChequesDelCliente(ByVal condicion As String, ByVal numero_cliente As String, ByVal codigo_empresa As Object) As String
        Return CStr(Tabla_Parametros("SELECT COUNT(*) FROM CHEQUERECIBIDO CH INNER JOIN COBRANZAS CB ON CB.CODCOBRANZA = CH.CODCOBRANZA " &
            "INNER JOIN CLIENTES C ON C.CODCLIENTE = CB.CODCLIENTE INNER JOIN ESTADOCHEQUE E ON E.CODESTADO = CH.CODESTADO " &
            "WHERE RTRIM(C.NUMCLIENTE) = @CLIENTE AND CH.CODEMPRESA = @EMPRESA AND " & condicion, "@CLIENTE", If(numero_cliente, "").Trim, "@EMPRESA", Val(codigo_empresa)).Rows(0)(0))
    End Function

    ''' <summary>
    ''' The customer's IRP total (CLIENTES.IRP_TOTAL): what its sales that are imputed to the IRP (IMPUTAIRP_RSP)
    ''' and stand (not cancelled, ESTADO 5) add up, in the first currency at each sale's rate.
    ''' </summary>
    Public Sub ActualizaIRP(ByVal codigo_cliente As Object, ByVal codigo_empresa As Object)
        EnTransaccion(Function(comando)
                          comando.CommandText = "UPDATE CLIENTES SET IRP_TOTAL = (SELECT ISNULL(SUM(V.TOTALVENTA * ISNULL(V.COTIZACION1, 1)), 0) FROM VENTAS V " &
                              "WHERE V.CODCLIENTE = @CLIENTE AND V.CODEMPRESA = @EMPRESA AND ISNULL(V.IMPUTAIRP_RSP, 0) = 1 AND ISNULL(V.ESTADO, 0) <> 5) WHERE CODCLIENTE = @CLIENTE"
                          comando.Parameters.AddWithValue("@CLIENTE", Val(codigo_cliente))
                          comando.Parameters.AddWithValue("@EMPRESA", Val(codigo_empresa))
                          comando.ExecuteNonQuery()
                          Return True
                      End Function)
    End Sub

    ''' <summary>The company's wait for the RUC check with the authority (VENTASCONFIG.TIMEOUTCONSULTARUC, milliseconds); 0, the service's own, when it sets none.</summary>
    Public Function GetTimeoutConsultaRUC(ByVal codigo_empresa As Object) As Integer
        Dim filas As DataTable = Tabla_Parametros("SELECT ISNULL(MAX(TIMEOUTCONSULTARUC), 0) FROM VENTASCONFIG WHERE CODEMPRESA = @EMPRESA", "@EMPRESA", Val(codigo_empresa))
        Return CInt(filas.Rows(0)(0))
    End Function

    ''' <summary>The company's reasons for a lost quote (MOTIVOPRESUPUESTOPERDIDO), as Codigo and Nombre, for the quote's list.</summary>
    Public Function GetMotivosPresupuestoPerdido(ByVal codigo_empresa As Object) As DataTable
        Return Tabla_Parametros("SELECT CODMOTIVOPRESUPUESTOPERDIDO AS Codigo, RTRIM(DESMOTIVOPRESUPUESTOPERDIDO) AS Nombre FROM MOTIVOPRESUPUESTOPERDIDO " &
            "WHERE CODEMPRESA = @EMPRESA ORDER BY DESMOTIVOPRESUPUESTOPERDIDO", "@EMPRESA", Val(codigo_empresa))
    End Function

End Class
