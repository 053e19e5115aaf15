Namespace Stock
''' <summary>
''' Informes > Devoluciones de Compras > Resumen: the purchase returns of the range summed per
''' supplier: how many and their total, the largest first.
''' </summary>
Public Class RangoDevolucionesCompras
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Resumen de Devoluciones de Compras")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(pr.NUMPROVEEDOR)) AS Numero, RTRIM(MAX(pr.NOMBRE)) AS Proveedor, COUNT(*) AS Devoluciones, SUM(r.TOTALDEVOLUCION) AS Total FROM " &
                                         "DEVOLUCIONCOMPRA r LEFT JOIN PROVEEDOR pr ON pr.CODPROVEEDOR = r.CODPROVEEDOR WHERE r.FECHADEVOLUCION BETWEEN @DESDE AND @HASTA AND r.CODEMPRESA = " &
                                         "@EMPRESA GROUP BY r.CODPROVEEDOR ORDER BY SUM(r.TOTALDEVOLUCION) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
