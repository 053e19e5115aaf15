Imports System.Data.SqlClient

Namespace SentVentas
''' <summary>
''' The sales of the point-of-sale screen: the sales of Ventas, and the stock of a product in the
''' other branches, where a sale may take what its own branch lacks.
''' </summary>
Public Class VentasPDV
    Inherits Ventas

    ''' <summary>
    ''' The prices of the product in the branch without a list, as the screen asks them: those of
    ''' Ventas' earlier version (Producto_Precio2_AL_18032022).
    ''' </summary>
    Public Overloads Function Producto_Precio2(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet
        Return Producto_Precio2_AL_18032022(codigo_de_producto, codigo_empresa, codigo_sucursal)
    End Function

    ''' <summary>
    ''' The branches other than the given one that hold stock of the product: CODPRODUCTO,
    ''' CODIGOBARRA, DESPRODUCTO, CODSUCURSAL, DESSUCURSAL, CANTSTOCK, and MARCA 0 for the choice.
    ''' </summary>
    Public Function DtProductoSucursal2(ByVal codProducto As Long, ByVal codSucursal As Long) As DataTable
        Dim ser As New BD.ABD
        Dim dt As New DataTable("dtProductoNuevaSuc")
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter("SELECT PS.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PS.CODSUCURSAL, " &
                                         "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, PS.CANTIDAD AS CANTSTOCK, CAST(0 AS DECIMAL(18, 0)) AS MARCA FROM PRODUCTOSUCURSAL PS " &
                                         "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
                                         "WHERE PS.CODPRODUCTO = @PRODUCTO AND PS.CODSUCURSAL <> @SUCURSAL AND PS.CANTIDAD > 0 ORDER BY PS.CODSUCURSAL", cnn)
            da.SelectCommand.Parameters.AddWithValue("@PRODUCTO", codProducto)
            da.SelectCommand.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            da.Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' The sale as the screen hands it in: Ventas' insertar of the counter sales with the machine's
    ''' branch and the register's opening before the order. The sale's collection (its CAJAINGRESOS
    ''' row, through CAJAFACTURASCOBRADAS) is recorded under that opening; the machine's branch has no
    ''' place in the sale and is not stored. Shadows, as VentasCobro's, so that the screen's untyped
    ''' values reach this form only.
    ''' </summary>
    Public Shadows Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date,
                                     ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                                     ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer,
                                     ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long,
                                     ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal PuntoExpedicion2 As String, ByVal numCaja As Long,
                                     ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String,
                                     ByVal Timbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, ByVal sucursalPC As String, ByVal codApertura As Long,
                                     Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long
        Dim codVenta As Long = MyBase.insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_descuento, porcendescuento,
                               codvendedor, estado, tipoVenta, detalles, detcobranza, modalidad, codigo_ip, tipoprecio, direnvio, codigo_ip2, codCompro, comisionprofesional, codClienteprofesional, codruta, codcondicion,
                               codlista, codchofer, numSucursal, promedioComision, numSucursalPertenece, PuntoExpedicion2, numCaja, vuelto, dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, codCobrador, stocknegativo,
                               Timbrado, IVA_VENTAS, IRE_VENTAS, IRP_RSP_VENTAS, NOIMPUTA_VENTAS, codPedido, codpresupuesto, entregado, cuotas)
        If codVenta > 0 AndAlso codApertura <> 0 Then
            Call New Funcion.Funcion().EjecutarConParametros("UPDATE CAJAINGRESOS SET CODAPERTURA = @APERTURA WHERE CODINGRESO IN (SELECT CODINGRESO FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = @VENTA)",
                                                             "@APERTURA", codApertura, "@VENTA", codVenta)
        End If
        Return codVenta
    End Function
End Class
End Namespace
