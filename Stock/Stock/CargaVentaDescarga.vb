Namespace Stock
''' <summary>
''' Informes > Ventas > Informe Carga Venta Descarga: the products loaded on the delivery vehicles
''' (transferred) in the range, what was sold and what is left to unload, as Descarga de Vehículos
''' counts them.
''' </summary>
Public Class CargaVentaDescarga
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Control de Carga de Ventas")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(p.CODIGOBARRA)) AS Codigo, RTRIM(MAX(p.DESPRODUCTO)) AS Producto, SUM(x.CARGA) AS Carga, SUM(x.VENTA) AS Venta, SUM(x.CARGA - " &
                                         "x.VENTA) AS Descarga FROM (SELECT d.CODPRODUCTO, d.CANTIDADTRANFERENCIA AS CARGA, 0 AS VENTA FROM TRANFERENCIA t JOIN TRANSFERENCIASDETALLE d ON " &
                                         "d.CODTRANSFERENCIA = t.CODTRANSFERENCIA WHERE t.FECHATRANSFERENCIA BETWEEN @DESDE AND @HASTA AND t.CODEMPRESA = @EMPRESA UNION ALL SELECT " &
                                         "d.CODPRODUCTO, 0, d.CANTIDADVENTA FROM VENTAS v JOIN VENTASDETALLE d ON d.CODVENTA = v.CODVENTA WHERE v.FECHAVENTA BETWEEN @DESDE AND @HASTA AND " &
                                         "v.CODEMPRESA = @EMPRESA AND ISNULL(v.ESTADO, 0) = 0 ) x JOIN PRODUCTOS p ON p.CODPRODUCTO = x.CODPRODUCTO GROUP BY x.CODPRODUCTO ORDER BY " &
                                         "MAX(p.DESPRODUCTO)",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
