Namespace SentVentas
''' <summary>
''' The sales of the collection screen (VentasCobro): the sales of Ventas under the name the screen
''' gives them. Its insertar is the one of the screen's arguments (the sale with its collection),
''' which the screen's untyped values could otherwise reach by either of Ventas' two.
''' </summary>
Public Class VentasCobro
    Inherits Ventas

    Public Shadows Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date,
                                     ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                                     ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer,
                                     ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long,
                                     ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal PuntoExpedicion2 As String, ByVal numCaja As Long,
                                     ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String,
                                     ByVal Timbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, Optional ByVal codPedido As String = "0",
                                     Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long
        Return MyBase.insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_descuento, porcendescuento,
                               codvendedor, estado, tipoVenta, detalles, detcobranza, modalidad, codigo_ip, tipoprecio, direnvio, codigo_ip2, codCompro, comisionprofesional, codClienteprofesional, codruta, codcondicion,
                               codlista, codchofer, numSucursal, promedioComision, numSucursalPertenece, PuntoExpedicion2, numCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, codCobrador, stocknegativo,
                               Timbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, codPedido, codpresupuesto, entregado, cuotas)
    End Function
End Class
End Namespace
