Namespace Stock
''' <summary>
''' Informes > Ranking > Ventas > Mejor hora de Venta: the hours of the day (as each sale was
''' recorded) with the number of sales and their total, the best first.
''' </summary>
Public Class RankingMejorHoraVenta
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Ranking de Mejor Hora de Venta")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT DATEPART(HOUR, ISNULL(v.FECGRA, v.FECHAVENTA)) AS Hora, COUNT(*) AS Ventas, SUM(v.TOTALEXENTA + v.TOTALGRAVADA + v.TOTALIVA - " &
                                         "ISNULL(v.TOTALDESCUENTO, 0)) AS Total FROM VENTAS v WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = " &
                                         "0 GROUP BY DATEPART(HOUR, ISNULL(v.FECGRA, v.FECHAVENTA)) ORDER BY SUM(v.TOTALEXENTA + v.TOTALGRAVADA + v.TOTALIVA - ISNULL(v.TOTALDESCUENTO, 0)) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
