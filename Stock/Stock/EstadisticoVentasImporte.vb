Namespace Stock
''' <summary>
''' Informes > Estadisticos > Ventas > Por Importe: the amount sold of each product in each month of
''' the range (sales in force).
''' </summary>
Public Class EstadisticoVentasImporte
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Estadístico de Ventas por Importe")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(p.CODIGOBARRA)) AS Codigo, RTRIM(MAX(p.DESPRODUCTO)) AS Producto, YEAR(v.FECHAVENTA) * 100 + MONTH(v.FECHAVENTA) AS Mes, " &
                                         "SUM(d.CANTIDADVENTA * d.PRECIOVENTANETO) AS Importe FROM VENTAS v JOIN VENTASDETALLE d ON d.CODVENTA = v.CODVENTA JOIN PRODUCTOS p ON p.CODPRODUCTO = " &
                                         "d.CODPRODUCTO WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 GROUP BY d.CODPRODUCTO, " &
                                         "YEAR(v.FECHAVENTA) * 100 + MONTH(v.FECHAVENTA) ORDER BY MAX(p.DESPRODUCTO), YEAR(v.FECHAVENTA) * 100 + MONTH(v.FECHAVENTA)",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
