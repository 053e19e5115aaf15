Namespace Stock
''' <summary>
''' Informes > Devoluciones de Ventas > Carga: the sales returns entered in the range (not
''' cancelled), one row each, as the other load controls list their documents.
''' </summary>
Public Class ControlCargaDevolucion
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Control de Carga de Devoluciones")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(r.NUMDEVOLUCION) AS Numero, r.FECHADEVOLUCION AS Fecha, RTRIM(c.APELLIDO) + ' ' + RTRIM(ISNULL(c.NOMBRE, '')) AS Cliente, " &
                                         "r.TOTALDEVOLUCION AS Total FROM DEVOLUCION r LEFT JOIN CLIENTES c ON c.CODCLIENTE = r.CODCLIENTE WHERE r.FECHADEVOLUCION BETWEEN @DESDE AND @HASTA AND " &
                                         "r.CODEMPRESA = @EMPRESA AND ISNULL(r.ESTADO, 0) = 0 ORDER BY r.FECHADEVOLUCION, r.NUMDEVOLUCION",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
