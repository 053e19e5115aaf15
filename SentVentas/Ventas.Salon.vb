''' <summary>
''' The sale as VentasSalon and VentasSalonMayoristas hand it in: its change in the order sales' form
''' with the sale's code first (its save without the payment's tables is Ventas.Mostrador's Insertar, whose payment arguments are optional).
''' </summary>
Partial Public Class Ventas

    Public Function Modificar(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                              ByVal numSucursal As String, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal numVentaTimbrado As String,
                              ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String,
                              ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer,
                              ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal direnvio As String,
                              ByVal codigo_ip As String) As Long
        Return New SenVentasOrdenes.VentasOrdenes().Modificar(codMoneda, codUsuario, codEmpresa, codSucursal, numSucursal, codCliente, codComprobante, numVenta, numVentaTimbrado,
                                                              fechaVenta, cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_descuento, porcendescuento,
                                                              codvendedor, estado, tipoVenta, detalles, detcobranza, modalidad, direnvio, codigo_ip, cod_venta)
    End Function

End Class
