Namespace Stock
''' <summary>
''' Informes > Devoluciones de Compras > Carga: the purchase returns entered in the range, one row
''' each.
''' </summary>
Public Class ControlCargaDevolucionCompras
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Control de Carga de Devoluciones de Compras")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(r.NUMDEVOLUCION) AS Numero, r.FECHADEVOLUCION AS Fecha, RTRIM(pr.NOMBRE) AS Proveedor, r.TOTALDEVOLUCION AS Total FROM DEVOLUCIONCOMPRA r " &
                                         "LEFT JOIN PROVEEDOR pr ON pr.CODPROVEEDOR = r.CODPROVEEDOR WHERE r.FECHADEVOLUCION BETWEEN @DESDE AND @HASTA AND r.CODEMPRESA = @EMPRESA ORDER BY " &
                                         "r.FECHADEVOLUCION, r.NUMDEVOLUCION",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
