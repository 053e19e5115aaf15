Namespace Stock
''' <summary>
''' Informes > Resumen > Ventas > Por Cliente: the sales of the range (not cancelled) summed per
''' customer: how many, and the exempt, taxed, VAT and total amounts, the largest total first.
''' </summary>
Public Class RangoResumenVentaCliente
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Resumen de Ventas por Cliente")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(c.NUMCLIENTE)) AS Numero, RTRIM(MAX(c.APELLIDO)) + ' ' + RTRIM(ISNULL(MAX(c.NOMBRE), '')) AS Cliente, COUNT(*) AS Ventas, " &
                                         "SUM(v.TOTALEXENTA) AS Exenta, SUM(v.TOTALGRAVADA) AS Gravada, SUM(v.TOTALIVA) AS IVA, SUM(v.TOTALEXENTA + v.TOTALGRAVADA + v.TOTALIVA - ISNULL(v.TOTALDESCUENTO, 0)) AS Total " &
                                         "FROM VENTAS v JOIN CLIENTES c ON c.CODCLIENTE = v.CODCLIENTE WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 " &
                                         "GROUP BY v.CODCLIENTE ORDER BY SUM(v.TOTALEXENTA + v.TOTALGRAVADA + v.TOTALIVA - ISNULL(v.TOTALDESCUENTO, 0)) DESC", "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
