Namespace Stock
''' <summary>
''' Informes > Devoluciones de Ventas > Resumen: the sales returns of the range summed per customer:
''' how many and their total, the largest first.
''' </summary>
Public Class RangoDevolucionesVentas
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Resumen de Devoluciones de Ventas")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(c.NUMCLIENTE)) AS Numero, RTRIM(MAX(c.APELLIDO)) + ' ' + RTRIM(ISNULL(MAX(c.NOMBRE), '')) AS Cliente, COUNT(*) AS Devoluciones, " &
                                         "SUM(r.TOTALDEVOLUCION) AS Total FROM DEVOLUCION r LEFT JOIN CLIENTES c ON c.CODCLIENTE = r.CODCLIENTE WHERE r.FECHADEVOLUCION BETWEEN @DESDE AND " &
                                         "@HASTA AND r.CODEMPRESA = @EMPRESA AND ISNULL(r.ESTADO, 0) = 0 GROUP BY r.CODCLIENTE ORDER BY SUM(r.TOTALDEVOLUCION) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
