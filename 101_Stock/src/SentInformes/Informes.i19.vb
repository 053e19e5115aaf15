Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reports of the A-U screens (issue 19): listings and printed documents, for the company of the
''' session, on the helpers of the other parts (LlenarInforme, ListadoTabla).
''' </summary>
Partial Public Class Informes

    ''' <summary>The collectors (COBRADOR), by number (tipo 1) or by name, in the list layout.</summary>
    Public Function infCobrador(ByVal tipo As Byte) As DataSet
        Return ListadoTabla("COBRADOR", "COBRADOR", Orden(tipo, "COBRADOR"), "Cobradores")
    End Function

    ''' <summary>An Apoyo Social document: its header and the suppliers' amounts, to the currency's decimals.</summary>
    Public Function ImpApoyo(ByVal codApoyo As Long, ByVal decimales As Integer) As DataSet
        Return LlenarInforme("Apoyo", "SELECT A.CODAPOYO, A.NUMAPOYO, CONVERT(VARCHAR(10), A.FECHA, 103) AS FECHA, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
            "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE) AS DESCLIENTE, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
            "ROUND(A.TOTALAPOYO, @DECIMALES) AS TOTALAPOYO, ISNULL(A.OBSERVACION, '') AS OBSERVACION, D.LINEANUMERO, RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, " &
            "RTRIM(PR.NOMBRE) AS PROVEEDOR, ROUND(ISNULL(D.MONTO, 0), @DECIMALES) AS MONTO " &
            "FROM APOYOSOCIAL A INNER JOIN CLIENTES C ON C.CODCLIENTE = A.CODCLIENTE INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = A.CODPRODUCTO " &
            "INNER JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA LEFT JOIN APOYOSOCIALDETALLE D ON D.CODAPOYO = A.CODAPOYO " &
            "LEFT JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = D.CODPROVEEDOR WHERE A.CODAPOYO = @CODIGO AND A.CODEMPRESA = @EMPRESA ORDER BY D.LINEANUMERO",
            "@CODIGO", codApoyo, "@DECIMALES", decimales)
    End Function

    ''' <summary>A service's cost formula: its header and the products that make its cost, to the currency's decimals.</summary>
    Public Function ImpFormulaCosto(ByVal codFormula As Long, ByVal decimales As Integer) As DataSet
        Return LlenarInforme("FormulaCosto", "SELECT F.CODFORMULA, F.NUMFORMULA, CONVERT(VARCHAR(10), F.FECHAFORMULA, 103) AS FECHA, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(P.CODIGOBARRA) AS CODIGOSERVICIO, RTRIM(P.DESPRODUCTO) AS DESSERVICIO, ROUND(F.TOTALCOSTO, @DECIMALES) AS TOTALCOSTO, " &
            "D.LINEANUMERO, RTRIM(PD.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PD.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, ROUND(D.COSTO, @DECIMALES) AS COSTO, " &
            "ROUND(D.CANTIDAD * D.COSTO, @DECIMALES) AS TOTAL FROM FORMULACOSTO F INNER JOIN FORMULACOSTODETALLE D ON D.CODFORMULA = F.CODFORMULA " &
            "INNER JOIN PRODUCTOS PD ON PD.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = F.CODPRODUCTO " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = F.CODSUCURSAL LEFT JOIN MONEDA M ON M.CODMONEDA = F.CODMONEDA " &
            "WHERE F.CODFORMULA = @CODIGO AND F.CODEMPRESA = @EMPRESA ORDER BY D.LINEANUMERO", "@CODIGO", codFormula, "@DECIMALES", decimales)
    End Function

End Class
End Namespace
