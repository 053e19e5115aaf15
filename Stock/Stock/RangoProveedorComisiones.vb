Namespace Stock
''' <summary>
''' Control de Comisiones Por Fecha (Listas por Proveedor/Comisión): the sellers' commissions by
''' supplier, product and price list (VENDEDORLISTAPRECIOCOMISION) in force at some day of the range.
''' </summary>
Public Class RangoProveedorComisiones
    Inherits RangoGrilla

    Public Sub New()
        MyBase.New("Control de Comisiones Por Fecha")
    End Sub

    Protected Overrides Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT RTRIM(PR.NUMPROVEEDOR) AS Proveedor, RTRIM(PR.NOMBRE) AS Nombre, ISNULL(RTRIM(P.CODIGOBARRA), '') AS Producto, ISNULL(RTRIM(P.DESPRODUCTO), '') AS Descripcion, " &
                                         "RTRIM(L.DESLISTA) AS Lista, C.PORCENTAJECOMISION AS Comision, C.PORCENTAJECOMISIONCOBRANZA AS ComisionCobranza, C.FECHADESDE AS Desde, C.FECHAHASTA AS Hasta " &
                                         "FROM VENDEDORLISTAPRECIOCOMISION C INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = C.CODPRODUCTO " &
                                         "LEFT JOIN TIPOLISTA L ON L.CODLISTA = C.CODLISTA WHERE C.CODEMPRESA = @EMPRESA AND C.FECHADESDE <= @HASTA AND C.FECHAHASTA >= @DESDE " &
                                         "ORDER BY PR.NUMPROVEEDOR, P.CODIGOBARRA, C.FECHADESDE", "@DESDE", desde, "@HASTA", hasta, "@EMPRESA", EmpCodigo)
    End Function
End Class
End Namespace
