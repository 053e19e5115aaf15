Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the D screens: returns issued and the cost differences of the exchanges, for
''' the company of the session, filtered by the condition that each screen builds from its ranges
''' (SQL fragments that begin with AND, on the aliases named in each query).
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' Devoluciones Emitidas: the customers' returns (V) with their customer, city (CU) and the
    ''' customer's collector (CO), the amount of each return from its lines. ruta is the layout's
    ''' schema file (DsBalance.xsd), which the report reads by itself; the collector ends are the
    ''' header's texts.
    ''' </summary>
    Public Function InfDevolucionesEmitidas(ByVal ruta As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                            ByVal condicion As String, ByVal cobradorDesde As String, ByVal cobradorHasta As String, ByVal condicionCobrador As String) As DataSet
        Return LlenarInforme("DevolucionesEmitidas", "SELECT RTRIM(V.NUMDEVOLUCION) AS NUMDEVOLUCION, CONVERT(VARCHAR(10), V.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " &
            "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, RTRIM(ISNULL(C.NOMBRE, '') + ' ' + ISNULL(C.APELLIDO, '')) AS CLIENTE, ISNULL(RTRIM(CU.DESCIUDAD), '') AS DESCIUDAD, " &
            "ISNULL(RTRIM(CO.NUMCOBRADOR), '') AS NUMCOBRADOR, ISNULL(RTRIM(CO.DESCOBRADOR), '') AS DESCOBRADOR, " &
            "(SELECT ISNULL(SUM(DD.CANTIDADDEVUELTA * DD.PRECIOBRUTO), 0) FROM DEVOLUCIONDETALLE DD WHERE DD.CODDEVOLUCION = V.CODDEVOLUCION) AS TOTAL " &
            "FROM DEVOLUCION V INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN CIUDAD CU ON CU.CODCIUDAD = C.CODCIUDAD " &
            "LEFT JOIN COBRADOR CO ON CO.CODCOBRADOR = C.CODCOBRADOR WHERE V.CODEMPRESA = @EMPRESA " & condicion &
            " ORDER BY V.FECHADEVOLUCION, V.NUMDEVOLUCION",
            "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDECOBRADOR", cobradorDesde, "HASTACOBRADOR", cobradorHasta)
    End Function

    ''' <summary>
    ''' Diferencia de Costos de Canje: the lines of the exchanges of the dates, the cost that each
    ''' line carried against the product's last cost now, in the currency of the screen (the rate
    ''' typed, to its decimals). conTotal 1 sums by product; the range texts are the header.
    ''' </summary>
    Public Function infControlDiferenciaCostosCanje(ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer,
                                                    ByVal desde1 As String, ByVal desDesde1 As String, ByVal hasta1 As String, ByVal desHasta1 As String,
                                                    ByVal desde2 As String, ByVal desDesde2 As String, ByVal hasta2 As String, ByVal desHasta2 As String,
                                                    ByVal desde3 As String, ByVal desDesde3 As String, ByVal hasta3 As String, ByVal desHasta3 As String,
                                                    ByVal texto1 As String, ByVal texto2 As String, ByVal desde4 As String, ByVal desDesde4 As String, ByVal hasta4 As String, ByVal desHasta4 As String,
                                                    ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal condicion As String, ByVal condicionCanje As String, ByVal condicionLaboratorio As String,
                                                    ByVal conTotal As Byte, ByVal tipo As Byte) As DataSet
        Dim linea As String = "RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, "
        Dim importe As String = "ROUND(SUM(CD.CANTIDADCANJE * CD.COSTOULTIMO) / @COTIZACION, @DECIMALES) AS COSTOCANJE, " &
            "ROUND(SUM(CD.CANTIDADCANJE * ISNULL(P.ULTIMOCOSTO, 0)) / @COTIZACION, @DECIMALES) AS COSTOACTUAL, " &
            "ROUND(SUM(CD.CANTIDADCANJE * (ISNULL(P.ULTIMOCOSTO, 0) - CD.COSTOULTIMO)) / @COTIZACION, @DECIMALES) AS DIFERENCIA "
        Dim grupo As String = " GROUP BY P.CODIGOBARRA, P.DESPRODUCTO ORDER BY CODIGO"
        If conTotal = 0 Then
            linea = "RTRIM(C.NUMCANJE) AS NUMCANJE, CONVERT(VARCHAR(10), C.FECHACANJE, 103) AS FECHACANJE, " & linea
            grupo = " GROUP BY C.NUMCANJE, C.FECHACANJE, P.CODIGOBARRA, P.DESPRODUCTO ORDER BY C.FECHACANJE, NUMCANJE, CODIGO"
        End If
        Return LlenarInforme("DiferenciaCostosCanje", "SELECT " & linea & "SUM(CD.CANTIDADCANJE) AS CANTIDAD, " & importe &
            "FROM CANJE C INNER JOIN CANJEDETALLE CD ON CD.CODCANJE = C.CODCANJE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND C.FECHACANJE >= CAST(@FECHADESDE AS DATETIME) AND C.FECHACANJE < DATEADD(DAY, 1, CAST(@FECHAHASTA AS DATETIME)) " &
            condicion & condicionCanje & condicionLaboratorio & grupo,
            ConMoneda(moneda, cotizacion, decimales, "@FECHADESDE", fechaDesde, "@FECHAHASTA", fechaHasta, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta,
                      "DESDE1", (desde1 & " " & desDesde1).Trim, "HASTA1", (hasta1 & " " & desHasta1).Trim, "DESDE2", (desde2 & " " & desDesde2).Trim, "HASTA2", (hasta2 & " " & desHasta2).Trim,
                      "DESDE3", (desde3 & " " & desDesde3).Trim, "HASTA3", (hasta3 & " " & desHasta3).Trim, "DESDE4", (desde4 & " " & desDesde4).Trim, "HASTA4", (hasta4 & " " & desHasta4).Trim))
    End Function

    ''' <summary>
    ''' The return's credit note of the telephone stores' screen (DevolucionTORVELIX), which names its
    ''' product lines apart (cards, SIM cards, equipment, express top-up): ImpDevolucion's.
    ''' </summary>
    Public Function ImpDevolucion(ByVal codDevolucion As Object, ByVal decimalesImporte As String, ByVal canDecimales As Integer, ByVal tarjetas As String,
                                  ByVal simcard As String, ByVal esn As String, ByVal cargaExpres As String) As DataSet
        Return ImpDevolucion(codDevolucion, canDecimales)
    End Function

    ''' <summary>
    ''' The credit note of DevolucionNeta, pre-printed (ImpDevolucionNvoFormato) or printed by the
    ''' program with its timbrado (ImpDevolucionNvoFormatoAUT): ImpDevolucionNvoFormatoAUT_2022's layout.
    ''' </summary>
    Public Function ImpDevolucionNvoFormato(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                            ByVal codDevolucion As Long, ByVal canDecimales As Integer, ByVal imprimeDescuento As String, ByVal referencia1 As String,
                                            ByVal referencia2 As String) As DataSet
        Return ImpDevolucionNvoFormatoAUT_2022(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codDevolucion, canDecimales, imprimeDescuento, referencia1, referencia2,
                                               "", "", "", "", "", "")
    End Function

    Public Function ImpDevolucionNvoFormatoAUT(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                               ByVal codDevolucion As Long, ByVal canDecimales As Integer, ByVal imprimeDescuento As String, ByVal referencia1 As String,
                                               ByVal referencia2 As String, ByVal timbrado As String, ByVal habilitacion As String, ByVal inicioVigencia As String,
                                               ByVal finVigencia As String, ByVal copia As String, ByVal vendedor As String) As DataSet
        Return ImpDevolucionNvoFormatoAUT_2022(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codDevolucion, canDecimales, imprimeDescuento, referencia1, referencia2,
                                               timbrado, habilitacion, inicioVigencia, finVigencia, copia, vendedor)
    End Function

    ''' <summary>
    ''' The record of a return's products still to be delivered: Cabecera holds company, branch, the
    ''' voucher type and number that the screen hands in, the return's date and customer and the
    ''' quantity pending (Campo1-7); Detalle the return's lines: barcode, description, quantity.
    ''' </summary>
    Public Function ConstanciaProductoPendiente(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal canDecimales As Integer,
                                                ByVal desSucursal As String, ByVal codDevolucion As Long, ByVal tipoComprobante As String, ByVal numero As String,
                                                ByVal cantidadPendiente As Object) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, @SUCURSALDES AS Campo2, @COMPROBANTE AS Campo3, @NUMERO AS Campo4, " &
              "CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS Campo5, RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS Campo6, @PENDIENTE AS Campo7 " &
              "FROM DEVOLUCION D LEFT JOIN CLIENTES C ON C.CODCLIENTE = D.CODCLIENTE WHERE D.CODDEVOLUCION = @CODIGO AND D.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(ISNULL(P.CODIGOBARRA, '')) AS Campo1, RTRIM(ISNULL(P.DESPRODUCTO, '')) AS Campo2, D.CANTIDADDEVUELTA AS Numero1 " &
              "FROM DEVOLUCIONDETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODDEVOLUCION = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, desSucursal, codDevolucion, canDecimales,
                           "@COMPROBANTE", tipoComprobante, "@NUMERO", numero, "@PENDIENTE", Convert.ToString(cantidadPendiente))
    End Function

    ''' <summary>
    ''' The purchases' journal entry (Reportes.infSubDiarioCompra) that DigCompra_Nuevo_Completo
    ''' works out: its script (asiento) fills the entries (@CONCOMPRAS) and their lines
    ''' (@CONCOMPRASDETALLE, TIPOMOVIMIENTO 1 the credit side), which are read with their accounts,
    ''' rounded to canDecimales. The other arguments are the range and options of the journal's screen.
    ''' </summary>
    Public Function InfSubDiarioCompraMIMC(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                           ByVal tipo As Integer, ByVal opcion1 As Integer, ByVal opcion2 As Integer, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                           ByVal procesoDesde As String, ByVal procesoHasta As String, ByVal codProveedor As Long, ByVal opcion3 As Integer, ByVal opcion4 As Integer,
                                           ByVal opcion5 As Integer, ByVal resumido As Boolean, ByVal opcion6 As Integer, ByVal opcion7 As Integer, ByVal opcion8 As Integer,
                                           ByVal opcion9 As Integer, ByVal tamano As String, ByVal opcion10 As Integer, ByVal opcion11 As Integer, ByVal opcion12 As Integer,
                                           ByVal opcion13 As Integer, ByVal canDecimales As Integer, ByVal asiento As String) As DataSet
        Return LlenarInforme("SubDiarioCompra", asiento & " SELECT RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, CONVERT(VARCHAR(10), C.FECCOMPROBANTE, 103) AS FECHA, " &
            "RTRIM(ISNULL(PL.NUMPLANCUENTA, '')) AS NUMPLANCUENTA, RTRIM(ISNULL(PL.DESPLANCUENTA, '')) AS DESPLANCUENTA, RTRIM(ISNULL(D.COMENTARIO, '')) AS COMENTARIO, " &
            "CASE WHEN D.TIPOMOVIMIENTO = 1 THEN 0 ELSE ROUND(D.IMPORTEEXENTO + D.IMPORTENETOGRAVADO, @DECIMALES) END AS DEBE, " &
            "CASE WHEN D.TIPOMOVIMIENTO = 1 THEN ROUND(D.IMPORTEEXENTO + D.IMPORTENETOGRAVADO, @DECIMALES) ELSE 0 END AS HABER " &
            "FROM @CONCOMPRAS C INNER JOIN @CONCOMPRASDETALLE D ON D.CODCONCOMPRA = C.CODCONCOMPRA LEFT JOIN PLANCUENTAS PL ON PL.CODPLANCUENTA = D.CODPLANCUENTA " &
            "ORDER BY C.CODCONCOMPRA, D.CONLINEA",
            "@DECIMALES", canDecimales, "SUCURSAL", desSucursal, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta)
    End Function

    ''' <summary>
    ''' The sale's ticket, in the invoice's data (ImpfacturaautoimpresorDE); porUnidad, whether the
    ''' layout prints the unit price, does not change the data.
    ''' </summary>
    Public Function impTICKET(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                              ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer, Optional ByVal porUnidad As Object = Nothing) As DataSet
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales)
    End Function

    ''' <summary>The sale's invoice for continuous paper, with the company's description that this report holds (the caller hands in none, nor the branch's).</summary>
    Public Function impFacturaNuevoFormatoContinuo_NUEVO(ByVal esquema As String, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codVenta As Long,
                                                         ByVal canDecimales As Integer, Optional ByVal cantidadLineas As Integer = 0) As DataSet
        Return impFacturaNuevoFormatoContinuo(esquema, codEmpresa, empDescripcion, codSucursal, "", codVenta, canDecimales, cantidadLineas)
    End Function

End Class
End Namespace
