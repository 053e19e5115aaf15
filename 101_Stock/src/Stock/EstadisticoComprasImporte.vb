Namespace Stock
''' <summary>
''' Informes > Estadisticos > Compras > Por Importe: the amount bought of each product in each month
''' of the range (purchases in force).
''' </summary>
Public Class EstadisticoComprasImporte
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Estadístico de Compras por Importe")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(p.CODIGOBARRA)) AS Codigo, RTRIM(MAX(p.DESPRODUCTO)) AS Producto, YEAR(o.FECHACOMPRA) * 100 + MONTH(o.FECHACOMPRA) AS Mes, " &
                                         "SUM(d.CANTIDADCOMPRA * d.COSTOUNITARIO) AS Importe FROM COMPRAS o JOIN COMPRASDETALLE d ON d.CODCOMPRA = o.CODCOMPRA JOIN PRODUCTOS p ON p.CODPRODUCTO " &
                                         "= d.CODPRODUCTO WHERE o.FECHACOMPRA BETWEEN @DESDE AND @HASTA AND o.CODEMPRESA = @EMPRESA AND ISNULL(o.ESTADO, 0) = 0 GROUP BY d.CODPRODUCTO, " &
                                         "YEAR(o.FECHACOMPRA) * 100 + MONTH(o.FECHACOMPRA) ORDER BY MAX(p.DESPRODUCTO), YEAR(o.FECHACOMPRA) * 100 + MONTH(o.FECHACOMPRA)",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
