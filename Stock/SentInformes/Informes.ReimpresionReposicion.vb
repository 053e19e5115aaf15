Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reprints of the Reimpresión de Comprobantes screen (the sale's ticket that is not booked,
''' NO_CONTABLE and the same after a stay, and the self-printed invoice's data) and the ranking of
''' the Ranking de Compras por Cantidad screen, the printed replenishment, and the list of the delivery runs.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's ticket, not booked, on the printer: printed as ImprimirTicket_NUEVO prints it,
    ''' with the timbrado and validity handed in and no printer port.
    ''' </summary>
    Public Sub ImprimirTicket_NO_CONTABLE(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                          ByVal codEmpresa As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal nroTimbrado As String,
                                          ByVal fechaValidez As String, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, "", nroTimbrado, fechaValidez, "", "", texto)
    End Sub

    ''' <summary>The ticket of a sale made after a stay (it has a room), printed as any ticket that is not booked.</summary>
    Public Sub ImprimirTicket_NO_CONTABLE_POSTESTADIA(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                      ByVal codEmpresa As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal nroTimbrado As String,
                                                      ByVal fechaValidez As String, ByVal texto As String)
        ImprimirTicket_NO_CONTABLE(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, nroTimbrado, fechaValidez, texto)
    End Sub

    ''' <summary>
    ''' The self-printed invoice of the sale, as ImpfacturaautoimpresorDE lays it out: the start and
    ''' end of the timbrado's validity are those of this machine's point of issue (DETPC) for the
    ''' voucher type handed in. The collection's id is not printed.
    ''' </summary>
    Public Function impFacturaAutoimpreso(ByVal esquema As String, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                          ByVal idCobro As Integer, ByVal codComprobante As Long, ByVal ipMaquina As String) As DataSet
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim punto As String = "FROM DETPC WHERE CODCOMPROBANTE = @CODIGO AND CODSUCURSAL = @SUCURSAL AND IP = @IP"
        Dim habilitacion As String = Escalar("SELECT CONVERT(VARCHAR(10), MAX(INICIOVALIDEZTIMBRADO), 103) " & punto, codComprobante, "@SUCURSAL", CStr(codSucursal), "@IP", ipMaquina)
        Dim vigencia As String = Escalar("SELECT CONVERT(VARCHAR(10), MAX(VALIDEZ), 103) " & punto, codComprobante, "@SUCURSAL", CStr(codSucursal), "@IP", ipMaquina)
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codVenta, canDecimales, "", habilitacion, vigencia)
    End Function

    ''' <summary>
    ''' Ranking de Compras por Cantidad: the products bought (condicion on V = COMPRAS, D, P, S, F, L, R,
    ''' CT, SCT, MC, U and PRO, dates included) summed by quantity, the first cantidad of them in orden
    ''' (DESC the most bought), then the first cantidadCosto of those by their highest unit cost in
    ''' ordenFinal (0 keeps them all); amounts to the currency at its rate (cotizacion) and decimals.
    ''' Proveedores holds the first cantidadProveedores suppliers of their range (condicionProveedores,
    ''' its own WHERE on PRO) by the quantity bought of them, in orden (0 keeps them all).
    ''' </summary>
    Public Function infRankingCompraCantidad(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desFamiliaDesde As String, ByVal desFamiliaHasta As String,
                                             ByVal desLineaDesde As String, ByVal desLineaHasta As String, ByVal desRubroDesde As String, ByVal desRubroHasta As String,
                                             ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                             ByVal moneda As Object, ByVal desMoneda As String, ByVal decimales As Integer, ByVal cotizacion As String, ByVal cantidad As Decimal,
                                             ByVal orden As String, ByVal producto1 As String, ByVal producto2 As String, ByVal producto3 As String,
                                             ByVal desCategoriaDesde As String, ByVal desCategoriaHasta As String, ByVal desSubCategoriaDesde As String, ByVal desSubCategoriaHasta As String,
                                             ByVal desMarcaDesde As String, ByVal desMarcaHasta As String, ByVal condicion As String, ByVal cantidadProveedores As Decimal,
                                             ByVal cantidadCosto As Decimal, ByVal ordenFinal As String, ByVal condicionProveedores As String) As DataSet
        Dim tasa As Decimal = CDec(Val(Replace(cotizacion, ",", "")))
        If tasa <= 0 Then tasa = 1
        Dim compras As String = "FROM COMPRAS V INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = V.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN PROVEEDOR PRO ON PRO.CODPROVEEDOR = V.CODPROVEEDOR " &
            "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "LEFT JOIN CATEGORIAPRODUCTO CT ON CT.CODCATEGORIA = P.CODCATEGORIA LEFT JOIN SUBCATEGORIAPRODUCTO SCT ON SCT.CODSUBCATEGORIA = P.CODSUBCATEGORIA " &
            "LEFT JOIN MARCA MC ON MC.CODMARCA = P.CODMARCA LEFT JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " &
            "WHERE V.CODEMPRESA = @EMPRESA " & condicion
        Dim ds As DataSet = LlenarInforme("RankingCompraCantidad", "SELECT " & If(cantidadCosto > 0, "TOP " & CInt(cantidadCosto) & " ", "") & "X.* FROM (" &
            "SELECT TOP " & CInt(cantidad) & " RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, SUM(D.CANTIDADCOMPRA) AS CANTIDAD, " &
            "ROUND(MAX(D.COSTOUNITARIO) / @TASA, @DECIMALES) AS COSTO, ROUND(SUM(D.CANTIDADCOMPRA * D.COSTOUNITARIO) / @TASA, @DECIMALES) AS IMPORTE " &
            compras & "GROUP BY P.CODIGOBARRA, P.DESPRODUCTO ORDER BY CANTIDAD " & If(orden = "ASC", "ASC", "DESC") & ") X ORDER BY X.COSTO " & If(ordenFinal = "ASC", "ASC", "DESC"),
            "@TASA", tasa, "@DECIMALES", decimales, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta,
            "DESDEFAMILIA", desFamiliaDesde, "HASTAFAMILIA", desFamiliaHasta, "DESDELINEA", desLineaDesde, "HASTALINEA", desLineaHasta, "DESDERUBRO", desRubroDesde, "HASTARUBRO", desRubroHasta,
            "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta, "DESDECATEGORIA", desCategoriaDesde, "HASTACATEGORIA", desCategoriaHasta,
            "DESDESUBCATEGORIA", desSubCategoriaDesde, "HASTASUBCATEGORIA", desSubCategoriaHasta, "DESDEMARCA", desMarcaDesde, "HASTAMARCA", desMarcaHasta)
        Dim proveedores As DataSet = LlenarInforme("Proveedores", "SELECT " & If(cantidadProveedores > 0, "TOP " & CInt(cantidadProveedores) & " ", "") &
            "PRO.NUMPROVEEDOR, RTRIM(ISNULL(PRO.NOMBRE, '')) + ' ' + RTRIM(ISNULL(PRO.APELLIDO, '')) AS PROVEEDOR, " &
            "(SELECT ISNULL(SUM(D.CANTIDADCOMPRA), 0) FROM COMPRAS V INNER JOIN COMPRASDETALLE D ON D.CODCOMPRA = V.CODCOMPRA " &
            "WHERE V.CODEMPRESA = @EMPRESA AND V.CODPROVEEDOR = PRO.CODPROVEEDOR) AS CANTIDAD FROM PROVEEDOR PRO " & condicionProveedores &
            " ORDER BY CANTIDAD " & If(orden = "ASC", "ASC", "DESC"))
        ds.Tables.Add(proveedores.Tables(0).Copy())
        Return ds
    End Function

    ''' <summary>
    ''' The printed replenishment (imptransferencia, as a transfer is printed): Cabecera holds company,
    ''' branch of origin, voucher, number, date, destination and observation (Campo1-7) and the total
    ''' at last cost (Numero1); Detalle a row a line (barcode, description, quantity, last cost, amount),
    ''' rounded to canDecimales.
    ''' </summary>
    Public Function ImpReposicion(ByVal codReposicion As Long, ByVal canDecimales As Integer) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS Campo3, RTRIM(R.NUMREPOSICION) AS Campo4, " &
               "CONVERT(VARCHAR(10), R.FECHAREPOSICION, 103) AS Campo5, RTRIM(ISNULL(D.DESSUCURSAL, '')) AS Campo6, RTRIM(ISNULL(R.OBSERVACION, '')) AS Campo7, " &
               "(SELECT ROUND(ISNULL(SUM(CANTIDADREPOSICION * ISNULL(COSTOULTIMO, 0)), 0), @DECIMALES) FROM REPOSICIONDETALLE WHERE CODREPOSICION = R.CODREPOSICION) AS Numero1 " &
               "FROM REPOSICION R INNER JOIN SUCURSAL S ON S.CODSUCURSAL = R.CODSUCURSAL LEFT JOIN SUCURSAL D ON D.CODSUCURSAL = R.SUCURSALDESTINO " &
               "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = R.CODCOMPROBANTE WHERE R.CODREPOSICION = @CODIGO AND R.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDADREPOSICION AS Numero1, " &
               "ROUND(ISNULL(D.COSTOULTIMO, 0), @DECIMALES) AS Numero2, ROUND(D.CANTIDADREPOSICION * ISNULL(D.COSTOULTIMO, 0), @DECIMALES) AS Numero3 FROM REPOSICIONDETALLE D " &
               "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODREPOSICION = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante("", cabecera, detalle, empCodigo, Empresa(empCodigo), "", codReposicion, canDecimales)
    End Function

    ''' <summary>
    ''' Remisiones Duplicadas: the lines of the sales in force of condiciones (V, S, TC, C, VN, P, L, R,
    ''' RP) that more than one delivery note not voided (REMISION, ESTADO 1 is voided) delivers, one row
    ''' a note and line.
    ''' </summary>
    Public Function infEntregasDuplicadas(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal tipoVenta As String, ByVal moneda As String,
                                          ByVal condiciones As String) As DataSet
        Return LlenarInforme("EntregasDuplicadas", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE, " &
            "RTRIM(ISNULL(VN.DESVENDEDOR, '')) AS VENDEDOR, RTRIM(RE.NUMREMISION) AS NUMREMISION, CONVERT(VARCHAR(10), RE.FECHAENTREGA, 103) AS FECHAENTREGA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDADVENTA " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN REMISION RE ON RE.CODVENTA = V.CODVENTA AND ISNULL(RE.ESTADO, 0) <> 1 INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "LEFT JOIN RUBROCLIENTE RP ON RP.CODRUBROCLIENTE = C.CODRUBROCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 AND (SELECT COUNT(*) FROM REMISION RD WHERE RD.CODVENTA = V.CODVENTA AND ISNULL(RD.ESTADO, 0) <> 1) > 1 " &
            condiciones & " ORDER BY S.NUMSUCURSAL, V.NUMVENTA, RE.NUMREMISION",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "TIPOVENTA", tipoVenta, "MONEDA", moneda)
    End Function

    ''' <summary>
    ''' The ticket of a sale as Reimpresión Masiva reprints it, one of a range: ImprimirBoletaVenta's, under the
    ''' name that screen calls; the voucher type stands where the sale's screens hand their type of print.
    ''' </summary>
    Public Sub ImprimirBoletaVentaMasivo(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                         ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                         ByVal ipMaquina As String, ByVal tipo As String, ByVal texto As String)
        ImprimirBoletaVenta(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, puerto, nroTimbrado, fechaValidez, ipMaquina, tipo, texto)
    End Sub

    ''' <summary>
    ''' The sales that Reimpresión Masiva would reprint: those of the screen's condition on VENTAS (its own
    ''' WHERE, alias V), with their customer and total; the ranges typed head the listing.
    ''' </summary>
    Public Function infRangoReimpresion(ByVal condicion As String, ByVal sucursal As String, ByVal puntoExpedicion As String, ByVal clienteDesde As String,
                                        ByVal clienteHasta As String, ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal fechaDesde As String,
                                        ByVal fechaHasta As String) As DataSet
        Return LlenarInforme("RangoReimpresion", "SELECT RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(ISNULL(CL.NUMCLIENTE, '')) AS NUMCLIENTE, " &
            "RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS CLIENTE, ISNULL(V.TOTALEXENTA, 0) + ISNULL(V.TOTALGRAVADA, 0) + ISNULL(V.TOTALIVA, 0) - ISNULL(V.TOTALDESCUENTO, 0) AS TOTAL " &
            "FROM VENTAS V LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE WHERE V.CODEMPRESA = @EMPRESA AND V.CODVENTA IN (SELECT V.CODVENTA FROM VENTAS V WHERE " & condicion & ") " &
            "ORDER BY V.NUMVENTA",
            "SUCURSAL", sucursal, "PUNTOEXPEDICION", puntoExpedicion, "CLIENTEDESDE", clienteDesde, "CLIENTEHASTA", clienteHasta, "NUMERODESDE", numeroDesde,
            "NUMEROHASTA", numeroHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

#Region " Reposición Nueva "

    ''' <summary>The replenishment order's lines to buy (the products no branch can transfer; TRANSFERIBLE empty), printed as ImpOrdenReposicion lays them out.</summary>
    Public Function ImpOrdenReposicionPos(ByVal codReposicion As Long, ByVal canDecimales As Integer) As DataSet
        Return ImpOrdenReposicion(codReposicion, canDecimales, "D.TRANSFERIBLE IS NULL")
    End Function

    ''' <summary>The replenishment order's lines that branches can transfer (TRANSFERIBLE set): the excess at the chain's level.</summary>
    Public Function ImpOrdenReposicionNeg(ByVal codReposicion As Long, ByVal canDecimales As Integer) As DataSet
        Return ImpOrdenReposicion(codReposicion, canDecimales, "D.TRANSFERIBLE IS NOT NULL")
    End Function

    ''' <summary>
    ''' A replenishment order (ORDENREPOSICION) printed: Cabecera holds company, branch, voucher, number, date,
    ''' supplier and observation (Campo1-7) and the total at last cost (Numero1); Detalle a row a line of the
    ''' filter (barcode, description; ordered quantity, last cost, amount, stock and its days), rounded to canDecimales.
    ''' </summary>
    Private Function ImpOrdenReposicion(ByVal codReposicion As Long, ByVal canDecimales As Integer, ByVal filtro As String) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS Campo3, RTRIM(R.NUMREPOSICION) AS Campo4, " &
               "CONVERT(VARCHAR(10), R.FECHAREPOSICION, 103) AS Campo5, RTRIM(ISNULL(PV.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PV.NOMBRE, '')) AS Campo6, RTRIM(ISNULL(R.OBSERVACION, '')) AS Campo7, " &
               "(SELECT ROUND(ISNULL(SUM(D.CANTPEDIDO * ISNULL(D.COSTOULTIMO, 0)), 0), @DECIMALES) FROM ORDENREPOSICIONDETALLE D WHERE D.CODREPOSICION = R.CODREPOSICION AND " & filtro & ") AS Numero1 " &
               "FROM ORDENREPOSICION R LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = R.CODSUCURSAL LEFT JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = R.CODPROVEEDOR " &
               "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = R.CODCOMPROBANTE WHERE R.CODREPOSICION = @CODIGO AND R.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, ISNULL(D.CANTPEDIDO, 0) AS Numero1, ROUND(ISNULL(D.COSTOULTIMO, 0), @DECIMALES) AS Numero2, " &
               "ROUND(ISNULL(D.CANTPEDIDO, 0) * ISNULL(D.COSTOULTIMO, 0), @DECIMALES) AS Numero3, ISNULL(D.CANTSTOCK, 0) AS Numero4, ISNULL(D.STOCKDIAS, 0) AS Numero5 " &
               "FROM ORDENREPOSICIONDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODREPOSICION = @CODIGO AND " & filtro & " ORDER BY D.LINEANUMERO"
        Return Comprobante("", cabecera, detalle, empCodigo, Empresa(empCodigo), "", codReposicion, canDecimales)
    End Function

    ''' <summary>The transfers that the automatic replenishment will make: the branches' shares that have stock to spare (TRANSFERIBLE 1).</summary>
    Public Function infTransferenciasArealizar(ByVal codReposicion As Long) As DataSet
        Return ReposicionPorSucursal("TransferenciasArealizar", codReposicion, "RDS.TRANSFERIBLE = 1")
    End Function

    ''' <summary>What the branches will receive: their shares that lack stock (TRANSFERIBLE 0) with a quantity ordered.</summary>
    Public Function infTransferenciasArecibir(ByVal codReposicion As Long) As DataSet
        Return ReposicionPorSucursal("TransferenciasArecibir", codReposicion, "RDS.TRANSFERIBLE = 0 AND ISNULL(RDS.CANTPEDIDO, 0) > 0")
    End Function

    ''' <summary>The branches' detail of a replenishment (all their shares) under the number, date and supplier that the screen shows.</summary>
    Public Function infPedidoReposicionNuevo(ByVal codigo As Object, ByVal numero As String, ByVal fecha As String, ByVal proveedor As String) As DataSet
        Dim cabecera As New DataTable
        For Each columna As String In {"NUMERO", "FECHA", "PROVEEDOR"}
            cabecera.Columns.Add(columna, GetType(String))
        Next
        cabecera.Rows.Add(numero, fecha, proveedor)
        Return Hoja(cabecera, ReposicionPorSucursal("DETALLE", CLng(Val(codigo & "")), "1 = 1").Tables(0))
    End Function

    ''' <summary>
    ''' The branches' shares of a replenishment order (ORDENREPOSICIONDETSUCURSAL) of the filter: branch, product,
    ''' stock, its days, quantity ordered and what is left of it, whether it can be transferred.
    ''' </summary>
    Private Function ReposicionPorSucursal(ByVal tabla As String, ByVal codReposicion As Long, ByVal filtro As String) As DataSet
        Return LlenarInforme(tabla, "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS SUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(RDS.CANTSTOCK, 0) AS CANTSTOCK, ISNULL(RDS.STOCKDIAS, 0) AS STOCKDIAS, ISNULL(RDS.CANTPEDIDO, 0) AS CANTPEDIDO, ISNULL(RDS.SALDO, 0) AS SALDO, " &
            "ISNULL(RDS.TRANSFERIBLE, 0) AS TRANSFERIBLE, ISNULL(RDS.COSTOULTIMO, 0) AS COSTOULTIMO, RTRIM(R.NUMREPOSICION) AS NUMREPOSICION " &
            "FROM ORDENREPOSICIONDETSUCURSAL RDS INNER JOIN ORDENREPOSICION R ON R.CODREPOSICION = RDS.CODREPOSICION INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = RDS.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = RDS.CODSUCURSAL WHERE RDS.CODREPOSICION = @CODIGO AND R.CODEMPRESA = @EMPRESA AND " & filtro &
            " ORDER BY S.NUMSUCURSAL, P.DESPRODUCTO", "@CODIGO", codReposicion)
    End Function

    ''' <summary>
    ''' The products to replenish from the sales of the dates (JalvoTec.Reposicion.ReposicionPositivo, with the
    ''' stock days to keep and the sales' condition) under the dates, days and supplier that the screen shows.
    ''' </summary>
    Public Function infReposicionPositivo(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal diasStock As String, ByVal proveedor As String,
                                          ByVal condicionesVentas As String) As DataSet
        Dim cabecera As New DataTable
        For Each columna As String In {"FECHADESDE", "FECHAHASTA", "DIASSTOCK", "PROVEEDOR"}
            cabecera.Columns.Add(columna, GetType(String))
        Next
        cabecera.Rows.Add(fechaDesde, fechaHasta, diasStock, proveedor)
        Return Hoja(cabecera, New JalvoTec.Reposicion().ReposicionPositivo(fechaDesde, fechaHasta, diasStock, condicionesVentas))
    End Function

#End Region

    ''' <summary>
    ''' The electronic delivery note of that number and sale, reprinted (Reimpresión de Remisión): the note
    ''' (REMISION) printed as ImpEntregaMercaderiaElectronico prints it, with its own stamp and the copy given.
    ''' </summary>
    Public Function ImpEntregaMercaderiaElectronico(ByVal esquema As String, ByVal codEmpresa As Long, ByVal numRemision As String, ByVal copia As Integer, ByVal codVenta As Long) As DataSet
        Dim codRemision As Long = CLng(Val(Escalar("SELECT MAX(CODREMISION) FROM REMISION WHERE CODEMPRESA = @EMPRESA AND CODVENTA = @CODIGO AND RTRIM(NUMREMISION) = @NUMERO",
                                                   codVenta, "@EMPRESA", CStr(codEmpresa), "@NUMERO", Trim(numRemision))))
        Dim timbrado As String = Escalar("SELECT RTRIM(NROTIMBRADO) FROM REMISION WHERE CODREMISION = @CODIGO", codRemision)
        Return ImpEntregaMercaderiaElectronico(esquema, codEmpresa, Empresa(codEmpresa), numRemision, "", Nothing, "", timbrado, "", "", "", CStr(copia), codRemision, "", "", 0, 1)
    End Function

#Region " Recibo de Mercaderías por Remisión "

    ''' <summary>
    ''' The lines of the purchases' delivery notes (REMISIONCOMPRAS) of the screen's condition on the notes (its
    ''' columns unqualified), with their branch, supplier, purchase and product; the ranges typed head the listing.
    ''' </summary>
    Public Function infControlCargaRemisionCompra(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                                  ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                                  ByVal proveedorDesde As String, ByVal desProveedorDesde As String, ByVal proveedorHasta As String, ByVal desProveedorHasta As String,
                                                  ByVal comprobanteDesde As String, ByVal desComprobanteDesde As String, ByVal comprobanteHasta As String, ByVal desComprobanteHasta As String,
                                                  ByVal numeroDesde As String, ByVal numeroHasta As String, ByVal productoDesde As String, ByVal desProductoDesde As String,
                                                  ByVal productoHasta As String, ByVal desProductoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                                  ByVal condiciones As String, ByVal tipoReporte As Integer) As DataSet
        Return LlenarInforme("ControlCargaRemisionCompra", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(R.NUMREMISION) AS NUMREMISION, " &
            "CONVERT(VARCHAR(10), R.FECHARECEPCION, 103) AS FECHARECEPCION, RTRIM(ISNULL(PV.NUMPROVEEDOR, '')) AS NUMPROVEEDOR, " &
            "RTRIM(ISNULL(PV.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PV.NOMBRE, '')) AS PROVEEDOR, RTRIM(ISNULL(C.NUMCOMPRA, '')) AS NUMCOMPRA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ROUND(ISNULL(D.CANTIDAD, 0), @DECIMALES) AS CANTIDAD " &
            "FROM REMISIONCOMPRAS R INNER JOIN REMISIONCOMPRASDETALLE D ON D.CODREMISIONCOMPRA = R.CODREMISIONCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = R.CODSUCURSAL LEFT JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = R.CODPROVEEDOR LEFT JOIN COMPRAS C ON C.CODCOMPRA = R.CODCOMPRA " &
            "WHERE R.CODEMPRESA = @EMPRESA AND R.CODREMISIONCOMPRA IN (SELECT CODREMISIONCOMPRA FROM REMISIONCOMPRAS WHERE CODEMPRESA = @EMPRESA " & condiciones & ") " &
            "ORDER BY S.NUMSUCURSAL, R.NUMREMISION, D.LINEANUMERO",
            "@DECIMALES", decimales, "MONEDA", desMoneda, "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEPROVEEDOR", desProveedorDesde,
            "HASTAPROVEEDOR", desProveedorHasta, "DESDECOMPROBANTE", desComprobanteDesde, "HASTACOMPROBANTE", desComprobanteHasta, "NUMERODESDE", numeroDesde,
            "NUMEROHASTA", numeroHasta, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' A purchase's delivery note printed in the delivery notes' layout: the note of that code, else the company's
    ''' last of that number and reception date; the supplier stands where a sale's customer does and the purchase's
    ''' number where the sale's, with the note's voucher type (numComprobante) and the purchase's (codComprobante).
    ''' </summary>
    Public Function ImprimirRemisionCompras(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numRemision As String,
                                            ByVal numComprobante As String, ByVal codComprobante As Long, ByVal fecha As String, ByVal codRemision As Long) As DataSet
        If codRemision = 0 Then
            codRemision = CLng(Val(Escalar("SELECT MAX(CODREMISIONCOMPRA) FROM REMISIONCOMPRAS WHERE CODEMPRESA = @CODIGO AND RTRIM(NUMREMISION) = @NUMERO " &
                                           "AND CONVERT(VARCHAR(10), FECHARECEPCION, 103) = @FECHA", codEmpresa, "@NUMERO", Trim(numRemision), "@FECHA", Trim(fecha))))
        End If
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(ISNULL(S.DESSUCURSAL, '')) AS Campo2, RTRIM(R.NUMREMISION) AS Campo3, " &
              "CONVERT(VARCHAR(10), R.FECHARECEPCION, 103) AS Campo4, CONVERT(VARCHAR(10), R.FECHATERMINO, 103) AS Campo5, " &
              "RTRIM(ISNULL(PV.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PV.NOMBRE, '')) AS Campo6, RTRIM(ISNULL(PV.RUC, '')) AS Campo7, RTRIM(ISNULL(R.OBSERVACION, '')) AS Campo8, " &
              "RTRIM(ISNULL(C.NUMCOMPRA, '')) AS Campo9, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS Campo10, RTRIM(ISNULL(TR.DESCOMPROBANTE, '')) AS Campo11, " &
              "RTRIM(ISNULL(R.NROTIMBRADO, '')) AS Campo14 FROM REMISIONCOMPRAS R LEFT JOIN COMPRAS C ON C.CODCOMPRA = R.CODCOMPRA " &
              "LEFT JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = R.CODPROVEEDOR LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = R.CODSUCURSAL " &
              "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = @COMPRA LEFT JOIN TIPOCOMPROBANTE TR ON TR.CODCOMPROBANTE = R.CODCOMPROBANTE " &
              "WHERE R.CODREMISIONCOMPRA = @CODIGO AND R.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDAD AS Numero1 FROM REMISIONCOMPRASDETALLE D " &
              "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODREMISIONCOMPRA = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, "", codRemision, 0, "@COMPRA", CStr(codComprobante))
    End Function

#End Region

    ''' <summary>
    ''' A withdrawal of points (CANJEPUNTOS) printed: Cabecera holds company, branch, voucher, number, date,
    ''' customer and observation (Campo1-7), the points taken, those the customer had and those left (Numero1-3);
    ''' Detalle a row a product (barcode, description; quantity, points each, points).
    ''' </summary>
    Public Function ImpRetirarPuntos(ByVal codCanje As Long, ByVal canDecimales As Integer) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS Campo3, RTRIM(A.NUMCANJEPUNTOS) AS Campo4, " &
               "CONVERT(VARCHAR(10), A.FECHARETIRO, 103) AS Campo5, RTRIM(ISNULL(CL.NUMCLIENTE, '')) + ' ' + RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS Campo6, " &
               "RTRIM(ISNULL(A.OBSERVACION, '')) AS Campo7, ISNULL(A.PUNTOSCANJEADOS, 0) AS Numero1, ISNULL(A.TOTALPUNTOS, 0) AS Numero2, ISNULL(A.SALDOPUNTOS, 0) AS Numero3 " &
               "FROM CANJEPUNTOS A LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE " &
               "LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = A.CODCLIENTE WHERE A.CODCANJEPUNTOS = @CODIGO AND A.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDAD AS Numero1, ROUND(ISNULL(D.PUNTOUNITARIO, 0), @DECIMALES) AS Numero2, " &
               "ROUND(ISNULL(D.TOTALPUNTO, 0), @DECIMALES) AS Numero3 FROM CANJEPUNTOSDET D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
               "WHERE D.CODCANJEPUNTOS = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante("", cabecera, detalle, empCodigo, Empresa(empCodigo), "", codCanje, canDecimales)
    End Function

    ''' <summary>
    ''' The company's delivery runs (REPARTO) for the list report of the Reparto screen: the run's number,
    ''' and its date, vehicle, driver and route as its description.
    ''' </summary>
    Public Function infReparto(ByVal titulo As String) As DataSet
        Return Lista("SELECT RTRIM(R.NUMREPARTO) AS NUMERO, CONVERT(VARCHAR(10), R.FECHAREPARTO, 103) + ' ' + RTRIM(ISNULL(V.DESVEHICULO, '')) + ' - ' + " &
                     "RTRIM(ISNULL(C.DESCHOFER, '')) + ' - ' + RTRIM(ISNULL(RU.DESRUTA, '')) AS DESCRIPCION, @EMPRESADES AS EMPRESA, @TITULO AS TITULO FROM REPARTO R " &
                     "LEFT JOIN VEHICULOS V ON V.CODVEHICULO = R.CODVEHICULO LEFT JOIN CHOFERES C ON C.CODCHOFER = R.CODCHOFER LEFT JOIN RUTAS RU ON RU.CODRUTA = R.CODRUTA " &
                     "WHERE R.CODEMPRESA = @EMPRESA ORDER BY CAST(R.NUMREPARTO AS NUMERIC(10))", "Linea", "@TITULO", titulo)
    End Function

#Region " Compras por cuenta y centro de costo "

    ''' <summary>Compras por Cuenta y Centro de Costo, by day.</summary>
    Public Function infResumenComprasDiarioCosto(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                                 ByVal desCentroDesde As String, ByVal desCentroHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                                 ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                                 ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                                 ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                 ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasDiarioCosto", PeriodoDia, "", desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, desCentroDesde,
                           desCentroHasta, fechaDesde, fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales,
                           condiciones, desComprobanteDesde, desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde,
                           desProductoHasta, desDepositoDesde, desDepositoHasta)
    End Function

    ''' <summary>The same, of the import purchases only.</summary>
    Public Function infResumenComprasDiarioImportCosto(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                                       ByVal desCentroDesde As String, ByVal desCentroHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                                       ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                                       ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                                       ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                       ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasDiarioCosto", PeriodoDia, Importacion, desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, desCentroDesde,
                           desCentroHasta, fechaDesde, fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales,
                           condiciones, desComprobanteDesde, desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde,
                           desProductoHasta, desDepositoDesde, desDepositoHasta)
    End Function

    ''' <summary>Compras por Cuenta y Centro de Costo, by month.</summary>
    Public Function infResumenComprasMensualCosto(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                                  ByVal desCentroDesde As String, ByVal desCentroHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                                  ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                                  ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                                  ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                  ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasMensualCosto", PeriodoMes, "", desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, desCentroDesde,
                           desCentroHasta, fechaDesde, fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales,
                           condiciones, desComprobanteDesde, desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde,
                           desProductoHasta, desDepositoDesde, desDepositoHasta)
    End Function

    ''' <summary>The same, of the import purchases only.</summary>
    Public Function infResumenComprasMensualImportCosto(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                                        ByVal desCentroDesde As String, ByVal desCentroHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                                        ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                                        ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                                        ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                        ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasMensualCosto", PeriodoMes, Importacion, desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, desCentroDesde,
                           desCentroHasta, fechaDesde, fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales,
                           condiciones, desComprobanteDesde, desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde,
                           desProductoHasta, desDepositoDesde, desDepositoHasta)
    End Function

    ''' <summary>Compras por Cuenta y Centro de Costo, the year in detail: by month.</summary>
    Public Function infCompraDetalleAnualCosto(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                               ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                               ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                               ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                               ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasAnualCosto", PeriodoMes, "", desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, "", "", fechaDesde,
                           fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales, condiciones, desComprobanteDesde,
                           desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde, desProductoHasta, desDepositoDesde,
                           desDepositoHasta)
    End Function

    ''' <summary>The same, of the import purchases only.</summary>
    Public Function infCompraDetalleAnualCostoImport(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                                     ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                                     ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                                     ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                     ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasAnualCosto", PeriodoMes, Importacion, desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, "", "", fechaDesde,
                           fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales, condiciones, desComprobanteDesde,
                           desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde, desProductoHasta, desDepositoDesde,
                           desDepositoHasta)
    End Function

    ''' <summary>Compras por Cuenta y Centro de Costo, the year in summary: by year.</summary>
    Public Function infCompraResumenAnualCosto(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                               ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                               ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                               ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                               ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                               ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasAnualCosto", PeriodoAnio, "", desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, "", "", fechaDesde,
                           fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales, condiciones, desComprobanteDesde,
                           desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde, desProductoHasta, desDepositoDesde,
                           desDepositoHasta)
    End Function

    ''' <summary>The same, of the import purchases only.</summary>
    Public Function infCompraResumenAnualCostoImport(ByVal desSucursalDesde As String, ByVal desSucursalHasta As String, ByVal desProveedorDesde As String, ByVal desProveedorHasta As String,
                                                     ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String,
                                                     ByVal desMonedaHasta As String, ByVal codMoneda As Object, ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String,
                                                     ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                                     ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                                     ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Return CuentaCosto("ComprasAnualCosto", PeriodoAnio, Importacion, desSucursalDesde, desSucursalHasta, desProveedorDesde, desProveedorHasta, "", "",
                           fechaDesde, fechaHasta, desMonedaDesde, desMonedaHasta, codMoneda, numMoneda, desMoneda, cotizacion, decimales, condiciones,
                           desComprobanteDesde, desComprobanteHasta, modalidad, formato, desCuentaDesde, desCuentaHasta, desProductoDesde, desProductoHasta,
                           desDepositoDesde, desDepositoHasta)
    End Function

    ''' <summary>The import purchases only (COMPRAS.IMPORTACION).</summary>
    Private Const Importacion As String = " AND ISNULL(C.IMPORTACION, 0) = 1 "
    ''' <summary>The periods of the listing: its text (PERIODO) and the number that orders it (ORDEN).</summary>
    Private Const PeriodoDia As String = "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103)|YEAR(C.FECHACOMPRA) * 10000 + MONTH(C.FECHACOMPRA) * 100 + DAY(C.FECHACOMPRA)"
    Private Const PeriodoMes As String = "RIGHT('0' + CAST(MONTH(C.FECHACOMPRA) AS VARCHAR(2)), 2) + '/' + CAST(YEAR(C.FECHACOMPRA) AS VARCHAR(4))|YEAR(C.FECHACOMPRA) * 100 + MONTH(C.FECHACOMPRA)"
    Private Const PeriodoAnio As String = "CAST(YEAR(C.FECHACOMPRA) AS VARCHAR(4))|YEAR(C.FECHACOMPRA)"

    ''' <summary>
    ''' The purchases in force of condiciones (C COMPRAS, S its branch, D the line's deposit, PR, M, TC, P the
    ''' product, R its TIPORUBRO, PL the purchase's debit account CUENTADEBE, CC its cost centre) by account,
    ''' cost centre and period (periodo: its text and order, "|" between): the quantity and the amount in
    ''' the currency chosen (codMoneda; another currency's at the purchase's rate over cotizacion), rounded
    ''' to decimales. In detail (formato 0) a row for each purchase and product; summed up (1) one for each
    ''' account, centre and period. The ranges typed head each row; importacion adds the import purchases' condition.
    ''' </summary>
    Private Function CuentaCosto(ByVal tabla As String, ByVal periodo As String, ByVal importacion As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                 ByVal desProveedorDesde As String, ByVal desProveedorHasta As String, ByVal desCentroDesde As String, ByVal desCentroHasta As String,
                                 ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal desMonedaDesde As String, ByVal desMonedaHasta As String, ByVal codMoneda As Object,
                                 ByVal numMoneda As String, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal condiciones As String, ByVal desComprobanteDesde As String, ByVal desComprobanteHasta As String, ByVal modalidad As Integer,
                                 ByVal formato As Integer, ByVal desCuentaDesde As String, ByVal desCuentaHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                 ByVal desDepositoDesde As String, ByVal desDepositoHasta As String) As DataSet
        Dim cambio As Decimal
        If Not Decimal.TryParse(cotizacion, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, cambio) OrElse cambio <= 0 Then cambio = 1
        Dim texto As String = periodo.Split("|"c)(0), orden As String = periodo.Split("|"c)(1)
        Dim detalle As String() = If(formato = 0, "RTRIM(PR.NUMPROVEEDOR) + ' ' + RTRIM(ISNULL(PR.NOMBRE, '')) + ' ' + RTRIM(ISNULL(PR.APELLIDO, ''))|RTRIM(ISNULL(TC.DESCOMPROBANTE, ''))|RTRIM(C.NUMCOMPRA)|RTRIM(P.CODIGOBARRA)|RTRIM(P.DESPRODUCTO)",
                                        "''|''|''|''|''").Split("|"c)
        Dim columnas As String = "RTRIM(ISNULL(PL.NUMPLANCUENTA, '')), RTRIM(ISNULL(PL.DESPLANCUENTA, '')), RTRIM(ISNULL(CC.NUMCENTRO, '')), RTRIM(ISNULL(CC.DESCENTRO, '')), " &
                                 texto & ", " & orden & If(formato = 0, ", " & String.Join(", ", detalle), "")
        Return LlenarInforme(tabla, "SELECT RTRIM(ISNULL(PL.NUMPLANCUENTA, '')) AS NUMCUENTA, RTRIM(ISNULL(PL.DESPLANCUENTA, '')) AS CUENTA, RTRIM(ISNULL(CC.NUMCENTRO, '')) AS NUMCENTRO, " &
            "RTRIM(ISNULL(CC.DESCENTRO, '')) AS CENTRO, " & texto & " AS PERIODO, " & orden & " AS ORDEN, " & detalle(0) & " AS PROVEEDOR, " & detalle(1) & " AS COMPROBANTE, " &
            detalle(2) & " AS NUMCOMPRA, " & detalle(3) & " AS CODIGOBARRA, " & detalle(4) & " AS DESPRODUCTO, SUM(ISNULL(CD.CANTIDADCOMPRA, 0)) AS CANTIDAD, " &
            "ROUND(SUM(CASE WHEN C.CODMONEDA = @MONEDA THEN ISNULL(CD.CANTIDADCOMPRA, 0) * ISNULL(CD.COSTOUNITARIO, 0) " &
            "ELSE ISNULL(CD.CANTIDADCOMPRA, 0) * ISNULL(CD.COSTOUNITARIO, 0) * ISNULL(C.COTIZACION1, 1) / @COTIZACION END), " & decimales & ") AS IMPORTE " &
            "FROM COMPRAS C INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO " &
            "INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
            "LEFT JOIN SUCURSAL D ON D.CODSUCURSAL = CD.CODSUCURSAL LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN TIPORUBRO R ON R.CODTIPORUBRO = P.CODTIPORUBRO " &
            "LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = C.CUENTADEBE LEFT JOIN CENTROCOSTO CC ON CC.CODCENTRO = C.CODCENTRO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND ISNULL(C.ESTADO, 0) = 0 " & condiciones & importacion & " GROUP BY " & columnas & " ORDER BY NUMCUENTA, NUMCENTRO, ORDEN",
            "@MONEDA", Val(CStr(If(codMoneda, 0))), "@COTIZACION", cambio, "SUCURSALDESDE", desSucursalDesde, "SUCURSALHASTA", desSucursalHasta,
            "PROVEEDORDESDE", desProveedorDesde, "PROVEEDORHASTA", desProveedorHasta, "CENTRODESDE", desCentroDesde, "CENTROHASTA", desCentroHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "MONEDADESDE", desMonedaDesde, "MONEDAHASTA", desMonedaHasta, "NUMMONEDA", numMoneda,
            "MONEDA", desMoneda, "COTIZACION", cotizacion, "COMPROBANTEDESDE", desComprobanteDesde, "COMPROBANTEHASTA", desComprobanteHasta,
            "MODALIDAD", modalidad, "CUENTADESDE", desCuentaDesde, "CUENTAHASTA", desCuentaHasta, "PRODUCTODESDE", desProductoDesde,
            "PRODUCTOHASTA", desProductoHasta, "DEPOSITODESDE", desDepositoDesde, "DEPOSITOHASTA", desDepositoHasta)
    End Function

#End Region

End Class
End Namespace
