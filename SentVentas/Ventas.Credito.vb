Imports System.Data.SqlClient

''' <summary>
''' The sale as the credit sales screens (Ventas, VentasConsignacion) hand it in: the payment
''' condition first, the carrier, the driver and the vehicle, and no cash collection. They save,
''' change, void and delete it through the full forms of the class, which take the rest from the sale.
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' Saves the sale as the full insertar does (its number, lines, stock and instalments, the
    ''' point of issue's last number moved on), with no cash collection, no order (no line comes from one) and no stock check
    ''' (the screen checks the branch's stock line by line). The carrier, the driver and the vehicle are
    ''' written after it (VENTAS.CODPROVEEDOR1, CODPROVEEDOR2, MARCAVEHICULO, CHAPAVEHICULO), where the
    ''' screens read them back; the machine's branch is not stored.
    ''' </summary>
    Public Function insertar(ByVal codcondicion As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                             ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String,
                             ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable,
                             ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal codtransportista As Long, ByVal codchofer As Long,
                             ByVal marcavehiculo As String, ByVal chapavehiculo As String, ByVal tipoprecio As Integer, ByVal codSucursalMaquina As Long, ByVal codCompro As Integer) As Long
        Dim formaCobro As New DataTable
        ' Their lines come from no order: line 0 of none.
        If Not detalles.Columns.Contains("LINEAPEDIDO") Then
            detalles = detalles.Copy()
            detalles.Columns.Add(New DataColumn("LINEAPEDIDO", GetType(Long)) With {.DefaultValue = 0L})
        End If
        Dim codVenta As Long = insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2, total_exenta,
                        total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, detalles, detcobranza, modalidad, codigo_ip, tipoprecio,
                        "", codigo_ip, codCompro, "0", "0", 0, codcondicion, 0, codchofer, "", "0", "", "", 0, "0", formaCobro, New DataTable, New DataTable, New DataTable,
                        "0", "1", recuperarTimbrado(codSucursal, codCompro, codigo_ip, codEmpresa), "0", "0", "0", "0")
        If codVenta <> 0 Then GrabarTransporte(codVenta, codtransportista, codchofer, marcavehiculo, chapavehiculo)
        Return codVenta
    End Function

    ''' <summary>
    ''' Changes the sale as insertar saved it, through the full Modificar (its lines, stock and
    ''' instalments, with the timbrado insertar takes), then writes the carrier, the driver and the
    ''' vehicle as insertar does. True only when both are written.
    ''' </summary>
    Public Function Modificar(ByVal cod_venta As Long, ByVal codcondicion As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                              ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String,
                              ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable,
                              ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal codtransportista As Long, ByVal codchofer As Long,
                              ByVal marcavehiculo As String, ByVal chapavehiculo As String, ByVal tipoprecio As Integer, ByVal codSucursalMaquina As Long, ByVal codCompro As Integer) As Boolean
        If Not Modificar(cod_venta, codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVenta, fechaVenta, cotizacion1, cotizacion2, total_exenta,
                         total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, detalles, detcobranza, modalidad, codigo_ip, tipoprecio,
                         "", codigo_ip, codCompro, "0", "0", 0, codcondicion, 0, codchofer, 0, "0", "", recuperarTimbrado(codSucursal, codCompro, codigo_ip, codEmpresa)) Then Return False
        GrabarTransporte(cod_venta, codtransportista, codchofer, marcavehiculo, chapavehiculo)
        Return True
    End Function

    ''' <summary>The sale's carrier, driver and vehicle, where the screens read them back.</summary>
    Private Sub GrabarTransporte(ByVal codVenta As Long, ByVal codtransportista As Long, ByVal codchofer As Long, ByVal marcavehiculo As String, ByVal chapavehiculo As String)
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim transporte As New SqlCommand("UPDATE VENTAS SET CODPROVEEDOR1 = @TRANSPORTISTA, CODPROVEEDOR2 = @CHOFER, MARCAVEHICULO = @MARCA, CHAPAVEHICULO = @CHAPA WHERE CODVENTA = @CODVENTA", cn)
            transporte.Parameters.AddWithValue("@TRANSPORTISTA", codtransportista)
            transporte.Parameters.AddWithValue("@CHOFER", codchofer)
            transporte.Parameters.AddWithValue("@MARCA", If(marcavehiculo, ""))
            transporte.Parameters.AddWithValue("@CHAPA", If(chapavehiculo, ""))
            transporte.Parameters.AddWithValue("@CODVENTA", codVenta)
            transporte.ExecuteNonQuery()
        Finally
            ser.Cerrar(cn)
        End Try
    End Sub

    ''' <summary>The sale's header, as the full Anular and eliminar take it.</summary>
    Private Function Cabecera(ByVal cod_venta As Long) As DataRow
        Dim dt As New DataTable
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim consulta As New SqlCommand("SELECT V.CODEMPRESA, V.NUMVENTA, V.CODCOMPROBANTE, V.CODMONEDA, V.CODCLIENTE, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHA, " &
                                           "ISNULL(V.COTIZACION1, 1) AS COTIZACION1, ISNULL(V.COTIZACION2, 1) AS COTIZACION2, V.CODUSUARIO, ISNULL(V.ESTADO, 0) AS ESTADO, " &
                                           "ISNULL(V.TOTALEXENTA, 0) + ISNULL(V.TOTALGRAVADA, 0) + ISNULL(V.TOTALIVA, 0) - ISNULL(V.TOTALDESCUENTO, 0) AS TOTAL, " &
                                           "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE " &
                                           "FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE V.CODVENTA = @CODVENTA", cn)
            consulta.Parameters.AddWithValue("@CODVENTA", cod_venta)
            Call New SqlDataAdapter(consulta).Fill(dt)
        Finally
            ser.Cerrar(cn)
        End Try
        Return dt.Rows(0)
    End Function

    Public Function Anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable) As Boolean
        Dim v As DataRow = Cabecera(cod_venta)
        ser = New BD.ABD
        cmd = New SqlCommand
        Return Anular(cod_venta, codigo_sucursal, detalles, detcobranza, CLng(v("CODCOMPROBANTE")), CLng(v("CODEMPRESA")), CStr(v("NUMVENTA")), CLng(v("CODMONEDA")),
                      CStr(v("COTIZACION1")), CStr(v("COTIZACION2")), CStr(v("FECHA")), CLng(v("CODCLIENTE")), CStr(v("CLIENTE")), CStr(v("TOTAL")), CLng(Val(v("CODUSUARIO") & "")))
    End Function

    Public Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable) As Boolean
        Dim v As DataRow = Cabecera(cod_venta)
        Return eliminar(cod_venta, codigo_sucursal, detalles, detcobranza, CLng(Val(v("CODUSUARIO") & "")), CLng(v("CODEMPRESA")), CStr(v("NUMVENTA")), CLng(v("CODCOMPROBANTE")),
                        CLng(v("CODMONEDA")), CLng(v("CODCLIENTE")), CStr(v("TOTAL")), CStr(v("COTIZACION1")), CStr(v("COTIZACION2")), CLng(v("ESTADO")), CStr(v("FECHA")))
    End Function

End Class
