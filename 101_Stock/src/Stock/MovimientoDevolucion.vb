Namespace Stock
''' <summary>
''' Informes > Devoluciones de Ventas > Movimiento: the products returned by customers in the range,
''' a row for each line of a return in force.
''' </summary>
Public Class MovimientoDevolucion
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Movimiento de Productos en Devolución")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT r.FECHADEVOLUCION AS Fecha, RTRIM(r.NUMDEVOLUCION) AS Numero, RTRIM(p.CODIGOBARRA) AS Codigo, RTRIM(p.DESPRODUCTO) AS Producto, " &
                                         "d.CANTIDADDEVUELTA AS Cantidad, d.PRECIOBRUTO AS Precio, d.CANTIDADDEVUELTA * d.PRECIOBRUTO AS Importe FROM DEVOLUCION r JOIN DEVOLUCIONDETALLE d ON " &
                                         "d.CODDEVOLUCION = r.CODDEVOLUCION JOIN PRODUCTOS p ON p.CODPRODUCTO = d.CODPRODUCTO WHERE r.FECHADEVOLUCION BETWEEN @DESDE AND @HASTA AND r.CODEMPRESA " &
                                         "= @EMPRESA AND ISNULL(r.ESTADO, 0) = 0 ORDER BY r.FECHADEVOLUCION, r.NUMDEVOLUCION",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
