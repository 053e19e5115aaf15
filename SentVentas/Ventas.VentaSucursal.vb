''' <summary>
''' What the sale to another branch (VentasSucursal) asks of the sale: its save, and the lines of a
''' purchase that the invoice is made from.
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The sale to a branch as the screen hands it in: the voucher's timbrado first, the order's lines
    ''' and delivery after the timbrado, then whether it is a sale to a branch and the receiving
    ''' company's purchase. Saved through SentVentasAut.Form1's insertar (the version of the sale that
    ''' holds the order's lines), its existing-number check on the voucher's timbrado. The last two have
    ''' no place in the sale and are not stored: the purchase is changed apart
    ''' (SentCompras.Compras.ModificarCompanyDatosFactura).
    ''' </summary>
    Public Function insertar(ByVal nroTimbradoDetpc As String, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                             ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String,
                             ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable,
                             ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String,
                             ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long,
                             ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String,
                             ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, ByVal DetallePedido As DataTable, ByVal todoentregado As Boolean, ByVal codremision As Long,
                             ByVal codtransferencia As Long, ByVal codforcobro As String, ByVal serie As String, ByVal iniciovalideztimbrado As String, ByVal CODINDICADORPRESENCIA As String,
                             ByVal CODTIPOTRANSACCION As String, ByVal codPedido As String, ByVal codpresupuesto As Long, ByVal entregado As Long, ByVal cuotas As String,
                             ByVal ventaSucursal As Integer, ByVal codCompraCompany As Object) As Long
        Return VentasAut.insertar(nroTimbradoDetpc, codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2,
                                  total_exenta, total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, detalles, detcobranza, modalidad,
                                  codigo_ip, tipoprecio, direnvio, codigo_ip2, codCompro, comisionprofesional, codClienteprofesional, codruta, codcondicion, codlista, codchofer,
                                  numSucursal, promedioComision, numSucursalPertenece, NroTimbrado, nroTimbradoDetpc, DetallePedido, todoentregado, codremision, codtransferencia,
                                  codforcobro, serie, iniciovalideztimbrado, CODINDICADORPRESENCIA, CODTIPOTRANSACCION, codPedido, codpresupuesto, entregado, cuotas)
    End Function

    ''' <summary>
    ''' The lines of the purchase as a sale's lines (VentasSucursal.CargarDetalleCompra): the product,
    ''' its cost, quantity (CANTIDADVENTA) and line (LINEAPEDIDO), its currency and costs, VAT rate and
    ''' coefficient, discount, commission, the deposit's number (SUCURSAL) and the purchase's total.
    ''' </summary>
    Public Function dtDetalleCompra(ByVal codCompra As Long) As DataTable
        Return Leer("SELECT C.TOTALCOMPRA, D.CODPRODUCTO, ISNULL(RTRIM(P.CODIGOBARRA), '') AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, " &
                    "ISNULL(D.COSTOUNITARIO, 0) AS COSTOUNITARIO, D.CANTIDADCOMPRA AS CANTIDADVENTA, ISNULL(D.LINEANUMERO, 0) AS LINEAPEDIDO, ISNULL(P.CODMONEDA, 0) AS CODMONEDA, " &
                    "ISNULL(P.ULTIMOCOSTO, 0) AS COSTOULTIMO, ISNULL(D.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, ISNULL(D.IVA, 0) AS IVA, ISNULL(D.PORCENDES, 0) AS [DESC], " &
                    "ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE, ISNULL(P.PORCENCOMI, 0) AS PORCENCOMI, ISNULL(RTRIM(S.NUMSUCURSAL), '') AS SUCURSAL, ISNULL(D.COSTOBRUTO, 0) AS COSTOBRUTO " &
                    "FROM COMPRASDETALLE D INNER JOIN COMPRAS C ON C.CODCOMPRA = D.CODCOMPRA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
                    "LEFT JOIN IVA I ON I.CODIVA = P.CODIVA LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = ISNULL(D.CODSUCURSAL, C.CODSUCURSAL) " &
                    "WHERE D.CODCOMPRA = @COMPRA ORDER BY D.LINEANUMERO", "@COMPRA", codCompra).Tables(0)
    End Function

End Class
