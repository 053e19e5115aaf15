Namespace Stock
''' <summary>
''' Informes > Norvodor Movil > Censo: the customers entered in the range (FECHAINGRESO), with
''' their seller, as the sellers survey their zone.
''' </summary>
Public Class RangoCenso
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Censo de Clientes")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT c.FECHAINGRESO AS Fecha, RTRIM(v.DESVENDEDOR) AS Vendedor, RTRIM(c.NUMCLIENTE) AS Numero, RTRIM(c.APELLIDO) + ' ' + RTRIM(ISNULL(c.NOMBRE, '')) AS Cliente, " &
                                         "RTRIM(c.RUC) AS RUC, RTRIM(c.DIRECCION) AS Direccion, RTRIM(c.TELEFONO) AS Telefono FROM CLIENTES c LEFT JOIN VENDEDOR v ON v.CODVENDEDOR = c.CODVENDEDOR " &
                                         "WHERE c.FECHAINGRESO BETWEEN @DESDE AND @HASTA AND c.CODEMPRESA = @EMPRESA ORDER BY v.DESVENDEDOR, c.FECHAINGRESO", "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
