Namespace Stock
''' <summary>
''' Control de Metas Por Vendedor (Metas por Vendedor): each seller's goals (VENDEDORMETASCOMISION)
''' in force at some day of the range, beside what the seller sold in the range (sales in force).
''' </summary>
Public Class RangoVendedorComisiones
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Control de Metas Por Vendedor")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(VE.NUMVENDEDOR) AS Vendedor, RTRIM(VE.DESVENDEDOR) AS Nombre, M.FECHADESDE AS Desde, M.FECHAHASTA AS Hasta, " &
                                         "M.OBJETIVOIMPORTE AS ObjetivoImporte, M.OBJETIVOQPV AS ObjetivoQPV, M.PLUSIMPORTE AS PlusImporte, M.PLUSQPV AS PlusQPV, " &
                                         "ISNULL((SELECT SUM(V.TOTALVENTA) FROM VENTAS V WHERE V.CODVENDEDOR = M.CODVENDEDOR AND V.CODEMPRESA = M.CODEMPRESA AND ISNULL(V.ESTADO, 0) = 0 " &
                                         "AND V.FECHAVENTA BETWEEN @DESDE AND @HASTA), 0) AS Vendido " &
                                         "FROM VENDEDORMETASCOMISION M INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = M.CODVENDEDOR " &
                                         "WHERE M.CODEMPRESA = @EMPRESA AND M.FECHADESDE <= @HASTA AND M.FECHAHASTA >= @DESDE ORDER BY VE.NUMVENDEDOR, M.FECHADESDE",
                                         "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
