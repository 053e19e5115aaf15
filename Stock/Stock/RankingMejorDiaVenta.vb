Namespace Stock
''' <summary>
''' Informes > Ranking > Ventas > Mejor día de Venta: the days of the week with the number of sales
''' of the range and their total, the best first.
''' </summary>
Public Class RankingMejorDiaVenta
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Ranking de Mejor Día de Venta")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT DATENAME(WEEKDAY, v.FECHAVENTA) AS Dia, COUNT(*) AS Ventas, SUM(v.TOTALEXENTA + v.TOTALGRAVADA + v.TOTALIVA - ISNULL(v.TOTALDESCUENTO, 0)) AS " &
                                         "Total FROM VENTAS v WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 GROUP BY DATENAME(WEEKDAY, " &
                                         "v.FECHAVENTA) ORDER BY SUM(v.TOTALEXENTA + v.TOTALGRAVADA + v.TOTALIVA - ISNULL(v.TOTALDESCUENTO, 0)) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
