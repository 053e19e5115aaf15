Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reprints of the Reimpresión de Comprobantes screen (the sale's ticket that is not booked,
''' NO_CONTABLE and the same after a stay, and the self-printed invoice's data) and the ranking of
''' the Ranking de Compras por Cantidad screen, and the printed replenishment.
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

End Class
End Namespace
