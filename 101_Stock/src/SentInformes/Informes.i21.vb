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
End Class
End Namespace
