Imports System.Data.SqlClient

''' <summary>
''' The electronic credit note of the return screen (DevolucionFE): recorded as insertar records a
''' return, with the point of issue's last number (the seven digits after establishment and point
''' of expedition) kept in DETPC, and the collection branch the number came from; and the codes of
''' the returns of an electronic voucher type, which that screen pages through.
''' </summary>
Partial Public Class Devolucion

    Public Function insertarFE(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                               ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_Devolucion As String, ByVal fecha_Devolucion As DateTime,
                               ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String,
                               ByVal total_iva As String, ByVal total_Devolucion As String, ByVal total_descuento As String, ByVal codventas As String,
                               ByVal porcendescuento As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal codvendedor As Long,
                               ByVal numerodevolucion As String, ByVal timbrado As String, ByVal observacion As String,
                               ByVal IVA_COMPRAS As String, ByVal IRE_COMPRAS As String, ByVal IRP_RSP_COMPRAS As String, ByVal NOIMPUTA_COMPRAS As String,
                               ByVal iniciovalidez As String, ByVal serie As String, ByVal establecimiento As String, ByVal puntoExpedicion As String,
                               ByVal codSucursalCob As Long) As Long
        Dim ultimo As String = numerodevolucion.Trim
        If ultimo.StartsWith(establecimiento & puntoExpedicion) Then ultimo = ultimo.Substring((establecimiento & puntoExpedicion).Length)
        Dim codigo As Long = insertar(codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_cliente, codigo_comprobante, numero_Devolucion,
                                      fecha_Devolucion, cotizacion1, cotizacion2, total_exenta, total_gravada, total_iva, total_Devolucion, total_descuento,
                                      codventas, porcendescuento, detalles, codigo_ip, codvendedor, Val(ultimo), timbrado, observacion,
                                      IVA_COMPRAS, IRE_COMPRAS, IRP_RSP_COMPRAS, NOIMPUTA_COMPRAS, iniciovalidez, serie, 0, "", "0")
        If codigo <> 0 Then
            Dim cn As New SqlConnection
            ser.Abrir(cn)
            Try
                Dim comando As New SqlCommand("UPDATE DEVOLUCION SET CODSUCURSALCOB = @COBRO WHERE CODDEVOLUCION = @CODIGO", cn)
                comando.Parameters.AddWithValue("@COBRO", codSucursalCob)
                comando.Parameters.AddWithValue("@CODIGO", codigo)
                comando.ExecuteNonQuery()
            Finally
                ser.Cerrar(cn)
            End Try
        End If
        Return codigo
    End Function

    Public Function DsRecorrerCodigoDE(ByVal codigo_empresa As Long) As DataTable
        Dim tabla As New DataTable("CODIGO")
        Dim cn As New SqlConnection
        ser.Abrir(cn)
        Try
            Dim comando As New SqlCommand("SELECT D.CODDEVOLUCION FROM DEVOLUCION D INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                          "WHERE D.CODEMPRESA = @EMPRESA AND T.ELECTRONICO = 1 ORDER BY D.CODDEVOLUCION", cn)
            comando.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
            Call New SqlDataAdapter(comando).Fill(tabla)
        Finally
            ser.Cerrar(cn)
        End Try
        Return tabla
    End Function

End Class
