Namespace SentInformes
''' <summary>
''' The reports of the screens from VentasMarcasCliente to the end of V: the sale's invoice and
''' ticket of VentasOrdenes and the listings of the V report screens.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's invoice (impFACTURACION): ImpfacturaautoimpresorDE's layout for the company and
    ''' branch of the sale. The amount in words (letras) and the copy come from the screen.
    ''' </summary>
    Public Function ImpFactura2(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean, ByVal copia As Integer) As DataSet
        Dim codEmpresa As Long = CLng(Val(Escalar("SELECT CODEMPRESA FROM VENTAS WHERE CODVENTA = @CODIGO", codVenta)))
        Return FacturaConCampos(Esquema(), codEmpresa, codVenta, canDecimales, If(original, "ORIGINAL", "COPIA " & copia), "LETRAS", letras)
    End Function

    ''' <summary>
    ''' Prints the sale's ticket (the vouchers of the ticket range): ImprimirTicket_NUEVO with the
    ''' collector, the change, the port, the timbrado and its validity that the screen hands in.
    ''' The machine's address, the voucher type and the text are not printed.
    ''' </summary>
    Public Sub ImprimirBoletaVenta(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                   ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                   ByVal ipMaquina As String, Optional ByVal tipo As String = "", Optional ByVal texto As String = "")
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, "", puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    ''' <summary>
    ''' The sale's invoice (impfacturaultimo350): ImpfacturaautoimpresorDE's layout for the company and
    ''' branch of the sale, with the customer's machine that the screen hands in (its customer code,
    ''' description, serial, barcode and feature) in the header's MAQCLIENTE, MAQDESCRIPCION, MAQSERIE,
    ''' MAQCODBARRA and CARACTERISTICA.
    ''' </summary>
    Public Function Impfactura(ByVal esquema As String, ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal codEmpresa As Long, ByVal codClienteMaq As String,
                               ByVal descMaq As String, ByVal serieMaq As String, ByVal codBarraMaq As String, ByVal caracteristica As String) As DataSet
        Return FacturaConCampos(esquema, codEmpresa, codVenta, canDecimales, "", "MAQCLIENTE", codClienteMaq, "MAQDESCRIPCION", descMaq, "MAQSERIE", serieMaq,
                                "MAQCODBARRA", codBarraMaq, "CARACTERISTICA", caracteristica)
    End Function

    ''' <summary>
    ''' The sale's invoice (impfacturaultimo350 and its Copia layout) with the company's name and RUC
    ''' that the screen prints on it and its three promotions' texts, in the header's EMPRESAAPLI,
    ''' RUCAPLI, PROMO1, PROMO2 and PROMO3.
    ''' </summary>
    Public Function ImpfacturaCopia(ByVal esquema As String, ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal codEmpresa As Long, ByVal empresaAplicacion As String,
                                    ByVal rucAplicacion As String, ByVal promo1 As String, ByVal promo2 As String, ByVal promo3 As String) As DataSet
        Return FacturaConCampos(esquema, codEmpresa, codVenta, canDecimales, "", "EMPRESAAPLI", empresaAplicacion, "RUCAPLI", rucAplicacion, "PROMO1", promo1,
                                "PROMO2", promo2, "PROMO3", promo3)
    End Function

    ''' <summary>
    ''' The sale's invoice as ImpfacturaautoimpresorDE lays it out for the company and branch of the
    ''' sale, with the copy's text and the header's further columns given as (name, text) pairs.
    ''' </summary>
    Private Function FacturaConCampos(ByVal esquema As String, ByVal codEmpresa As Long, ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal copia As String,
                                      ByVal ParamArray campos() As String) As DataSet
        Dim codSucursal As Long = CLng(Val(Escalar("SELECT CODSUCURSAL FROM VENTAS WHERE CODVENTA = @CODIGO", codVenta)))
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim ds As DataSet = ImpfacturaautoimpresorDE(esquema, codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codVenta, canDecimales, copia:=copia)
        Dim cabecera As DataTable = ds.Tables("Cabecera")
        For i As Integer = 0 To campos.Length - 2 Step 2
            If Not cabecera.Columns.Contains(campos(i)) Then cabecera.Columns.Add(campos(i), GetType(String))
            For Each fila As DataRow In cabecera.Rows
                fila(campos(i)) = If(campos(i + 1), "")
            Next
        Next
        Return ds
    End Function

    ''' <summary>The printed electronic delivery note of a sale (impNotaRemisionElectronica): ImpEntregaMercaderiaElectronico's note of that code, of a sale.</summary>
    Public Function ImpEntregaMercaderiaElectronicoRemision(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal numRemision As String,
                                                            ByVal numComprobante As String, ByVal codComprobante As Object, ByVal fecha As String, ByVal timbrado As String,
                                                            ByVal habilitacion As String, ByVal inicioVigencia As String, ByVal finVigencia As String, ByVal copia As String,
                                                            ByVal codRemision As Long, ByVal sucursalTimbrado As String, ByVal puntoExpedicion As String, ByVal codSucursal As Long) As DataSet
        Return ImpEntregaMercaderiaElectronico(esquema, codEmpresa, desEmpresa, numRemision, numComprobante, codComprobante, fecha, timbrado, habilitacion, inicioVigencia,
                                               finVigencia, copia, codRemision, sucursalTimbrado, puntoExpedicion, codSucursal, 1)
    End Function

    ''' <summary>The wholesale sale's invoice (impFacturaMayorista): ImpFactura2 with the amount in words; the containers' total, the weight, the branch and the machine the screen hands in are not printed.</summary>
    Public Function ImpFacturaVentaMayorista(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean, ByVal totalEnvase As String,
                                             ByVal pesoTotal As String, ByVal codSucursalPertenece As Object, ByVal ipMaquina As String) As DataSet
        Return ImpFactura2(codVenta, canDecimales, letras, original, 1)
    End Function

    ''' <summary>The internal accounting invoice of the sale (impFacturaElectronicaContabilidad), as ImpfacturaautoimpresorDE lays out the sale.</summary>
    Public Function ImpFacturaElectronicaContabilidad(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                                      ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                                      ByVal timbrado As String, ByVal habilitacion As String, ByVal finVigencia As String, ByVal copia As String,
                                                      ByVal vendedor As String) As DataSet
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales, timbrado, habilitacion, finVigencia, copia, vendedor)
    End Function

    ''' <summary>
    ''' The sale's exchange ticket (impNotaDeCambio): the invoice's header (ImpFactura2) and its lines
    ''' without prices: barcode and description (Campo1-2) and quantity (Numero1).
    ''' </summary>
    Public Function ImpNotaCambio(ByVal esquema As String, ByVal codVenta As Long, ByVal codEmpresa As Long) As DataSet
        Dim ds As DataSet = ImpFactura2(codVenta, 0, "", True, 0)
        For Each columna As String In {"Numero2", "Numero3", "Numero4"}
            ds.Tables("Detalle").Columns.Remove(columna)
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Ventas por Local: the quantity and amount sold of each product (porCodigoMadre: of each
    ''' mother code, the first six characters of the barcode) in each branch, for the ranges of
    ''' condicion (on S, P, F, L, R and V). The texts are the report's header.
    ''' </summary>
    Public Function infVentasPorLocal(ByVal condicion As String, ByVal porCodigoMadre As Boolean, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                      ByVal desProductoDesde As String, ByVal desProductoHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Dim producto As String = If(porCodigoMadre, "LEFT(RTRIM(P.CODIGOBARRA), 6)", "RTRIM(P.CODIGOBARRA)")
        Dim descripcion As String = If(porCodigoMadre, "MAX(RTRIM(P.DESPRODUCTO))", "RTRIM(P.DESPRODUCTO)")
        Return LlenarInforme("VentasPorLocal", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & producto & " AS CODIGOBARRA, " & descripcion & " AS DESPRODUCTO, " &
            "SUM(D.CANTIDADVENTA) AS CANTIDAD, SUM(D.CANTIDADVENTA * D.PRECIOVENTABRUTO) AS IMPORTE " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & condicion &
            "GROUP BY S.NUMSUCURSAL, S.DESSUCURSAL, " & producto & If(porCodigoMadre, "", ", P.DESPRODUCTO") & " ORDER BY S.NUMSUCURSAL, CODIGOBARRA",
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDEPRODUCTO", desProductoDesde, "HASTAPRODUCTO", desProductoHasta,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Verificación de Carga de Productos: the products entered in the dates of condicion (on
    ''' P.FECHAINGRESO), with their family, line and category, by date of entry.
    ''' </summary>
    Public Function infVerificacionCargaProductos(ByVal condicion As String, ByVal fechaDesde As String, ByVal fechaHasta As String) As DataSet
        Return LlenarInforme("VerificacionCargaProductos", "SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
            "ISNULL(RTRIM(F.DESFAMILIA), '') AS DESFAMILIA, ISNULL(RTRIM(L.DESLINEA), '') AS DESLINEA, ISNULL(RTRIM(R.DESRUBRO), '') AS DESRUBRO, " &
            "CONVERT(VARCHAR(10), P.FECHAINGRESO, 103) AS FECHAINGRESO " &
            "FROM PRODUCTOS P LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "WHERE P.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY P.FECHAINGRESO, P.CODIGOBARRA",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' Ventas y Devoluciones: the quantity and amount sold and returned (the returns of those sales)
    ''' of each brand (detalle: of each product of it), for the sales of condicion (its dates on V, first
    ''' and without AND; sellers on VE, brands on M, products on P). The texts are the report's header.
    ''' </summary>
    Public Function infVentasyDevoluciones(ByVal condicion As String, ByVal detalle As Boolean, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                           ByVal desMarcas As String, ByVal desProductos As String) As DataSet
        Dim columnas As String = "ISNULL(RTRIM(M.NUMMARCA), '') AS NUMMARCA, ISNULL(RTRIM(M.DESMARCA), '') AS DESMARCA" &
            If(detalle, ", RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO", "")
        Dim desde As String = "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = {0}.CODPRODUCTO LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA " &
            "LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 AND " & condicion
        Dim grupo As String = "NUMMARCA, DESMARCA" & If(detalle, ", CODIGOBARRA, DESPRODUCTO", "")
        Return LlenarInforme("VentasyDevoluciones", "SELECT " & grupo & ", SUM(VENDIDO) AS VENDIDO, SUM(IMPORTEVENDIDO) AS IMPORTEVENDIDO, " &
            "SUM(DEVUELTO) AS DEVUELTO, SUM(IMPORTEDEVUELTO) AS IMPORTEDEVUELTO FROM (" &
            "SELECT " & columnas & ", D.CANTIDADVENTA AS VENDIDO, D.CANTIDADVENTA * D.PRECIOVENTABRUTO AS IMPORTEVENDIDO, 0 AS DEVUELTO, 0 AS IMPORTEDEVUELTO " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA " & String.Format(desde, "D") &
            " UNION ALL SELECT " & columnas & ", 0, 0, DL.CANTIDADDEVUELTA, DL.CANTIDADDEVUELTA * DL.PRECIOBRUTO " &
            "FROM DEVOLUCION DV INNER JOIN DEVOLUCIONDETALLE DL ON DL.CODDEVOLUCION = DV.CODDEVOLUCION INNER JOIN VENTAS V ON V.CODVENTA = DV.CODVENTA " & String.Format(desde, "DL") &
            ") X GROUP BY " & grupo & " ORDER BY " & grupo,
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "MARCAS", desMarcas, "PRODUCTOS", desProductos)
    End Function

    ''' <summary>
    ''' Ventas por Marca y Cliente: a row a sale's line (Detalle), with its branch, seller, payment,
    ''' customer, product (family, brand, line, category, supplier), date, cost, prices with and
    ''' without VAT, discount, quantity, subtotals, price list and the branch's stock, for the dates and
    ''' the ranges of condicion (on S, CL, VE, V, MA and PR). The codes and descriptions typed are the
    ''' header; tipo, t1 (price type) and t2 (payment) the listing's kind.
    ''' </summary>
    Public Function infVentasMarcaCliente(ByVal decimales As Integer, ByVal sucursalDesde As String, ByVal desSucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalHasta As String,
                                          ByVal clienteDesde As String, ByVal desClienteDesde As String, ByVal clienteHasta As String, ByVal desClienteHasta As String,
                                          ByVal vendedorDesde As String, ByVal desVendedorDesde As String, ByVal vendedorHasta As String, ByVal desVendedorHasta As String,
                                          ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal marcaDesde As String, ByVal desMarcaDesde As String,
                                          ByVal marcaHasta As String, ByVal desMarcaHasta As String, ByVal proveedorDesde As String, ByVal desProveedorDesde As String,
                                          ByVal proveedorHasta As String, ByVal desProveedorHasta As String, ByVal condicion As String, ByVal tipo As Byte, ByVal t1 As Byte, ByVal t2 As Byte) As DataSet
        Dim fechas As String = If(fechaDesde.Trim <> "", "AND V.FECHAVENTA >= CONVERT(DATETIME, @FECHADESDE, 103) ", "") & If(fechaHasta.Trim <> "", "AND V.FECHAVENTA <= CONVERT(DATETIME, @FECHAHASTA, 103) ", "")
        Dim sinIva As String = "D.PRECIOVENTABRUTO / (1 + ISNULL(D.IVA, 0) / 100.0)"
        Return LlenarInforme("Detalle", "SELECT RTRIM(S.NUMSUCURSAL) AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo11, ISNULL(RTRIM(VE.NUMVENDEDOR), '') AS Campo15, ISNULL(RTRIM(VE.DESVENDEDOR), '') AS Campo7, " &
            "CASE WHEN V.MODALIDADPAGO = 1 THEN 'CREDITO' ELSE 'CONTADO' END AS Campo12, RTRIM(CL.NUMCLIENTE) AS Campo3, ISNULL(RTRIM(CL.NUMCEDULA), '') AS Campo17, " &
            "RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS Campo5, ISNULL(RTRIM(TC.DESTIPOCLIENTE), '') AS Campo27, ISNULL(RTRIM(Z.DESZONA), '') AS Campo4, " &
            "ISNULL(RTRIM(CL.DIRECCION), '') AS Campo6, RTRIM(P.CODIGOBARRA) AS Campo18, RTRIM(P.DESPRODUCTO) AS Campo8, ISNULL(P.PESO, 0) AS Campo20, ISNULL(RTRIM(F.DESFAMILIA), '') AS Campo16, " &
            "ISNULL(RTRIM(MA.DESMARCA), '') AS Campo26, ISNULL(RTRIM(L.DESLINEA), '') AS Campo22, ISNULL(RTRIM(R.DESRUBRO), '') AS Campo23, ISNULL(RTRIM(CP.DESCATEGORIA), '') AS Campo24, " &
            "ISNULL(RTRIM(SC.DESSUBCATEGORIA), '') AS Campo25, ISNULL(RTRIM(PR.NUMPROVEEDOR), '') AS Campo28, RTRIM(ISNULL(PR.APELLIDO, '')) + ' ' + RTRIM(ISNULL(PR.NOMBRE, '')) AS Campo29, " &
            "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS Campo2, MONTH(V.FECHAVENTA) AS Campo13, YEAR(V.FECHAVENTA) AS Campo14, ROUND(ISNULL(D.COSTOPROMEDIO, 0), @DECIMALES) AS Numero6, " &
            "ROUND(" & sinIva & ", @DECIMALES) AS Numero8, ISNULL(D.IVA, 0) AS Campo19, ROUND(D.PRECIOVENTABRUTO, @DECIMALES) AS Numero9, ROUND(ISNULL(D.[DESC], 0), @DECIMALES) AS Numero5, " &
            "D.CANTIDADVENTA AS Numero1, ROUND(D.CANTIDADVENTA * " & sinIva & ", @DECIMALES) AS Numero10, ROUND(D.CANTIDADVENTA * D.PRECIOVENTABRUTO, @DECIMALES) AS Numero7, " &
            "ISNULL(RTRIM(TL.DESLISTA), '') AS Campo21, ISNULL(PS.CANTIDAD, 0) AS Campo30 " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE LEFT JOIN VENDEDOR VE ON VE.CODVENDEDOR = V.CODVENDEDOR " &
            "LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = CL.CODTIPOCLIENTE LEFT JOIN ZONA Z ON Z.CODZONA = CL.CODZONA LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA " &
            "LEFT JOIN MARCA MA ON MA.CODMARCA = P.CODMARCA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
            "LEFT JOIN CATEGORIAPRODUCTO CP ON CP.CODCATEGORIA = P.CODCATEGORIA LEFT JOIN SUBCATEGORIAPRODUCTO SC ON SC.CODSUBCATEGORIA = P.CODSUBCATEGORIA " &
            "LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = P.CODPROVEEDOR LEFT JOIN TIPOLISTA TL ON TL.CODLISTA = V.CODLISTA " &
            "LEFT JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = V.CODSUCURSAL " &
            "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) <> 5 " & fechas & condicion & "ORDER BY S.NUMSUCURSAL, V.FECHAVENTA, V.NUMVENTA",
            "@DECIMALES", decimales, "@FECHADESDE", fechaDesde, "@FECHAHASTA", fechaHasta, "TIPO", tipo, "T1", t1, "T2", t2,
            "DESDESUCURSAL", desSucursalDesde, "HASTASUCURSAL", desSucursalHasta, "DESDECLIENTE", desClienteDesde, "HASTACLIENTE", desClienteHasta,
            "DESDEVENDEDOR", desVendedorDesde, "HASTAVENDEDOR", desVendedorHasta, "DESDEMARCA", desMarcaDesde, "HASTAMARCA", desMarcaHasta,
            "DESDEPROVEEDOR", desProveedorDesde, "HASTAPROVEEDOR", desProveedorHasta)
    End Function

End Class
End Namespace
