Namespace Stock
Partial Public Class VentasSalon

    ''' <summary>
    ''' The sale's readers that VentasSalon's files call by name (Imports VentasSalon.Detalle_de_Venta):
    ''' the sales' codes and a sale's data from SentVentas.Ventas, a product's prices from the order
    ''' sales' data class, as tables.
    ''' </summary>
    Public Class Detalle_de_Venta

        Public Shared Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer) As DataTable
            Return New SentVentas.Ventas().DsRecorrerCodigo(codigo_empresa, tipoprecio).Tables(0)
        End Function

        Public Shared Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
            Return New SentVentas.Ventas().DsRecorrerDescripcion(codigo_de_busqueda)
        End Function

        Public Shared Function ProductoPrecio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
            Return New SenVentasOrdenes.VentasOrdenes().ProductoPrecio(codigo_de_producto, codigo_empresa, codigo_sucursal)
        End Function

    End Class

End Class
End Namespace
