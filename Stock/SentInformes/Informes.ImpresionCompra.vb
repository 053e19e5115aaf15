Namespace SentInformes
''' <summary>The printed copies of the purchase screen (Movimientos > Compra): its payment order and the purchase itself.</summary>
Partial Public Class Informes

    ''' <summary>
    ''' The payment order of a purchase (Reportes.infOrdenPago): Cabecera holds company, order
    ''' number, date, supplier and currency (Campo1-5) and its amount (Numero1); Detalle the invoice
    ''' it pays: number and date (Campo1-2) and total (Numero1).
    ''' </summary>
    Public Function InfOrdenPago(ByVal codCompra As Double) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, CONVERT(VARCHAR(18), OP.NROORDEN) AS Campo2, CONVERT(VARCHAR(10), OP.FECORDEN, 103) AS Campo3, " &
              "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS Campo4, RTRIM(ISNULL(M.DESMONEDA, '')) AS Campo5, OP.IMPORTE AS Numero1 " &
              "FROM ORDENPAGO OP INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = OP.CODPROVEEDOR LEFT JOIN MONEDA M ON M.CODMONEDA = OP.CODMONEDA " &
              "WHERE OP.CODCOMPRA = @CODIGO AND OP.CODEMPRESA = @EMPRESA"
        Dim detalle As String = "SELECT RTRIM(C.NUMCOMPRA) AS Campo1, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS Campo2, C.TOTALCOMPRA AS Numero1 " &
              "FROM COMPRAS C WHERE C.CODCOMPRA = @CODIGO"
        Return Comprobante("", cabecera, detalle, empCodigo, empDescripcion, "", CLng(codCompra), 0)
    End Function

    ''' <summary>The same payment order, of the purchase that condiciones picks (" AND O.CODCOMPRA = n ", as the purchase screens' copies hand it).</summary>
    Public Function InfOrdenPago(ByVal condiciones As String) As DataSet
        Return InfOrdenPago(Val(Escalar("SELECT TOP 1 O.CODCOMPRA FROM ORDENPAGO O WHERE O.CODEMPRESA = @CODIGO " & condiciones, empCodigo)))
    End Function

    ''' <summary>
    ''' The printed purchase (Reportes.impCompraCosto): Cabecera holds company, branch, supplier,
    ''' voucher, number, date and currency (Campo1-7) and the exempt, taxed, VAT and invoice totals
    ''' (Numero1-4); Detalle a row a line: barcode, description (Campo1-2), quantity, cost and amount
    ''' (Numero1-3), rounded to decimales.
    ''' </summary>
    Public Function ImpCompra(ByVal codCompra As Long, ByVal decimales As Integer) As DataSet
        Return ImpCompra("", empCodigo, empDescripcion, 0, "", codCompra, decimales)
    End Function

    ''' <summary>The same purchase with the company and branch that the screen names (Emisión de Etiquetas).</summary>
    Public Function ImpCompra(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                              ByVal desSucursal As String, ByVal codCompra As Long, ByVal decimales As Integer) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS Campo3, " &
              "RTRIM(ISNULL(TC.DESCOMPROBANTE, '')) AS Campo4, RTRIM(C.NUMCOMPRA) AS Campo5, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS Campo6, " &
              "RTRIM(ISNULL(M.DESMONEDA, '')) AS Campo7, C.TOTALEXENTA AS Numero1, C.TOTALGRAVADA AS Numero2, C.TOTALIVA AS Numero3, C.TOTALCOMPRA AS Numero4 " &
              "FROM COMPRAS C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR INNER JOIN SUCURSAL S ON S.CODSUCURSAL = C.CODSUCURSAL " &
              "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA WHERE C.CODCOMPRA = @CODIGO"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDADCOMPRA AS Numero1, ROUND(D.COSTOBRUTO, @DECIMALES) AS Numero2, " &
              "ROUND(D.CANTIDADCOMPRA * D.COSTOBRUTO, @DECIMALES) AS Numero3 FROM COMPRASDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
              "WHERE D.CODCOMPRA = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, desSucursal, codCompra, decimales)
    End Function

End Class
End Namespace
