Namespace SentComprasFennobex
''' <summary>
''' The save and the change of the C# purchase screen CompraFennobex, which has no retention's
''' stamp, accounting lines, giro phone or check: CompraCOPIAFennobex's InsertarCopia and
''' ModificarFormaPago without them (the purchase is not checked; a change keeps its accounting
''' lines and giro phone).
''' </summary>
Partial Public Class SentComprasFennobex

    ''' <summary>The purchase saved with its lines, payments, orders, expenses, percentages and units; its code, or 0.</summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long,
                             ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal fecha_compra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String,
                             ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String,
                             ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable,
                             ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal canDecimales As Integer, ByVal detTpy As DataTable, ByVal detDsn As DataTable,
                             ByVal detSimcard As DataTable, ByVal detFormaPago As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal detCheque As DataTable,
                             ByVal detRetencion As DataTable, ByVal desResponsable As String, ByVal desUsuario As String, ByVal porcentajeRet As String, ByVal importeRetencion As String,
                             ByVal nroTimbrado As String, ByVal numeroTol As String, ByVal fechaproceso As String, ByVal codSucursalLogin As Long, ByVal ipMaquina As String,
                             ByVal numComprobante As String, ByVal nroordenpago As String) As Long
        Return InsertarCopia(codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, "", fecha_compra, cotizacion1,
                             cotizacion2, total_exenta, total_gravada, total_iva, total_compra, total_descuento, baseImponible, numresponsable, detalles, detpaganza, codigo_ip,
                             codigo_tipogastodet, codigo_centrocosto, modalidadPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, canDecimales, detTpy, detDsn, detSimcard,
                             detFormaPago, detTarjeta, Nothing, detNotaCredito, detCheque, detRetencion, desResponsable, desUsuario, porcentajeRet, importeRetencion, nroTimbrado,
                             numeroTol, fechaproceso, codSucursalLogin, ipMaquina, numComprobante, Nothing, "0", nroordenpago)
    End Function

    ''' <summary>The purchase changed; False when it was not.</summary>
    Public Overloads Function ModificarFormaPago(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                                                 ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As String,
                                                 ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String,
                                                 ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable,
                                                 ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer,
                                                 ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable,
                                                 ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, ByVal detNotaCredito As DataTable, ByVal detRetencion As DataTable,
                                                 ByVal desResponsable As String, ByVal desUsuario As String, ByVal porcentajeRet As String, ByVal importeRetencion As String, ByVal canDecimales As Integer,
                                                 ByVal nroTimbrado As String, ByVal fechaproceso As String, ByVal desProveedor As String, ByVal codSucursalLogin As Long, ByVal ipMaquina As String,
                                                 ByVal numeroTol As String, ByVal cambio As Boolean, ByVal detTpy As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable,
                                                 ByVal nroordenpago As String) As Boolean
        Return ModificarFormaPago(cod_compra, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_proveedor, codigo_comprobante, numero_compra, fecha_compra,
                                  cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_compra, total_descuento, baseImponible, numresponsable, detalles, detpaganza,
                                  codigo_ip, codigo_tipogastodet, codigo_centrocosto, modalidadPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago, detCheque,
                                  detTarjeta, detNotaCredito, detRetencion, desResponsable, desUsuario, porcentajeRet, importeRetencion, canDecimales, nroTimbrado, fechaproceso,
                                  desProveedor, codSucursalLogin, ipMaquina, numeroTol, cambio, detTpy, detDsn, detSimcard, Nothing, "0", nroordenpago)
    End Function

End Class
End Namespace
