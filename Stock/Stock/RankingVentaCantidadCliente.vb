Namespace Stock
''' <summary>
''' Informes > Ranking > Ventas > Clientes > Por Cantidad: the customers of the range's sales, the
''' one that bought the most units first.
''' </summary>
Public Class RankingVentaCantidadCliente
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Ranking de Clientes por Cantidad")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(c.NUMCLIENTE)) AS Numero, RTRIM(MAX(c.APELLIDO)) + ' ' + RTRIM(ISNULL(MAX(c.NOMBRE), '')) AS Cliente, SUM(d.CANTIDADVENTA) AS " &
                                         "Cantidad FROM VENTAS v JOIN VENTASDETALLE d ON d.CODVENTA = v.CODVENTA JOIN CLIENTES c ON c.CODCLIENTE = v.CODCLIENTE WHERE v.FECHAVENTA BETWEEN " &
                                         "@DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 GROUP BY v.CODCLIENTE ORDER BY SUM(d.CANTIDADVENTA) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
