Namespace Stock
''' <summary>
''' Informes > Ranking > Ventas > Clientes > Por Importe: the customers of the range's sales, the
''' largest amount bought first.
''' </summary>
Public Class RankingVentaImporteCliente
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Ranking de Clientes por Importe")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(c.NUMCLIENTE)) AS Numero, RTRIM(MAX(c.APELLIDO)) + ' ' + RTRIM(ISNULL(MAX(c.NOMBRE), '')) AS Cliente, SUM(d.CANTIDADVENTA * " &
                                         "d.PRECIOVENTANETO) AS Importe FROM VENTAS v JOIN VENTASDETALLE d ON d.CODVENTA = v.CODVENTA JOIN CLIENTES c ON c.CODCLIENTE = v.CODCLIENTE WHERE " &
                                         "v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 GROUP BY v.CODCLIENTE ORDER BY SUM(d.CANTIDADVENTA * " &
                                         "d.PRECIOVENTANETO) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
