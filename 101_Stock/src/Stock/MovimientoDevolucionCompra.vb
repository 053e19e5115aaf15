Namespace Stock
''' <summary>
''' Informes > Devoluciones de Compras > Movimiento: the products returned to suppliers in the
''' range, a row for each line of a purchase return.
''' </summary>
Public Class MovimientoDevolucionCompra
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Movimiento de Productos en Devolución de Compras")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT r.FECHADEVOLUCION AS Fecha, RTRIM(r.NUMDEVOLUCION) AS Numero, RTRIM(p.CODIGOBARRA) AS Codigo, RTRIM(p.DESPRODUCTO) AS Producto, " &
                                         "d.CANTIDADDEVUELTA AS Cantidad, d.COSTONETO AS Costo, d.CANTIDADDEVUELTA * d.COSTONETO AS Importe FROM DEVOLUCIONCOMPRA r JOIN DEVOLUCIONCOMPRADETALLE " &
                                         "d ON d.CODDEVOLUCION = r.CODDEVOLUCION JOIN PRODUCTOS p ON p.CODPRODUCTO = d.CODPRODUCTO WHERE r.FECHADEVOLUCION BETWEEN @DESDE AND @HASTA AND " &
                                         "r.CODEMPRESA = @EMPRESA ORDER BY r.FECHADEVOLUCION, r.NUMDEVOLUCION",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
