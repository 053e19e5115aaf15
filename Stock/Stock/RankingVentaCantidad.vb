Namespace Stock
''' <summary>
''' Informes > Ranking > Ventas > Productos > Por Cantidad: the products sold in the range, the most
''' sold first.
''' </summary>
Public Class RankingVentaCantidad
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Ranking de Venta por Cantidad")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(p.CODIGOBARRA)) AS Codigo, RTRIM(MAX(p.DESPRODUCTO)) AS Producto, SUM(d.CANTIDADVENTA) AS Cantidad FROM VENTAS v JOIN VENTASDETALLE d " &
                                         "ON d.CODVENTA = v.CODVENTA JOIN PRODUCTOS p ON p.CODPRODUCTO = d.CODPRODUCTO WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND v.CODEMPRESA = @EMPRESA " &
                                         "AND ISNULL(v.ESTADO, 0) = 0 GROUP BY d.CODPRODUCTO ORDER BY SUM(d.CANTIDADVENTA) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
