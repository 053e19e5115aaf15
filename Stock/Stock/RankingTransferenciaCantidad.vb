Namespace Stock
''' <summary>
''' Informes > Ranking > Transferencias > Por Cantidad: the products transferred in the range, the
''' most transferred first, as the purchases' ranking by quantity lists the products bought.
''' </summary>
Public Class RankingTransferenciaCantidad
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Ranking de Transferencia por Cantidad")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(MAX(p.CODIGOBARRA)) AS Codigo, RTRIM(MAX(p.DESPRODUCTO)) AS Producto, SUM(d.CANTIDADTRANFERENCIA) AS Cantidad " &
                                         "FROM TRANSFERENCIAS t JOIN TRANSFERENCIASDETALLE d ON d.CODTRANSFERENCIA = t.CODTRANSFERENCIA JOIN PRODUCTOS p ON p.CODPRODUCTO = d.CODPRODUCTO " &
                                         "WHERE t.FECHATRANSFERENCIA BETWEEN @DESDE AND @HASTA AND t.CODEMPRESA = @EMPRESA GROUP BY d.CODPRODUCTO ORDER BY SUM(d.CANTIDADTRANFERENCIA) DESC",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
