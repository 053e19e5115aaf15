Namespace Stock
''' <summary>
''' Informes > Estadisticos > Ventas > Por Utilidad: each product's sales of the range, their cost
''' at the line's last cost and the profit between them, the most profitable first.
''' </summary>
Public Class RangoEstadisticaVentasMejorado
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Estadístico de Ventas por Utilidad")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(p.CODIGOBARRA)) AS Codigo, RTRIM(MAX(p.DESPRODUCTO)) AS Producto, SUM(d.CANTIDADVENTA) AS Cantidad, SUM(d.CANTIDADVENTA * " &
                                         "d.PRECIOVENTANETO) AS Venta, SUM(d.CANTIDADVENTA * ISNULL(d.COSTOULTIMO, 0)) AS Costo, SUM(d.CANTIDADVENTA * d.PRECIOVENTANETO - d.CANTIDADVENTA * " &
                                         "ISNULL(d.COSTOULTIMO, 0)) AS Utilidad FROM VENTAS v JOIN VENTASDETALLE d ON d.CODVENTA = v.CODVENTA JOIN PRODUCTOS p ON p.CODPRODUCTO = d.CODPRODUCTO " &
                                         "WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 GROUP BY d.CODPRODUCTO ORDER BY " &
                                         "SUM(d.CANTIDADVENTA * d.PRECIOVENTANETO - d.CANTIDADVENTA * ISNULL(d.COSTOULTIMO, 0)) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
