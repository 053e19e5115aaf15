Imports System.Data.SqlClient

''' <summary>
''' The purchase return credited to the purchase it returns (a purchase bought on credit): in one
''' transaction the credit note is recorded as a payment of the supplier in PAGANZAS (TIPPAGO "NC",
''' the return's voucher type and number), and the amount lowers the purchase's installments in
''' FACTURAPAGAR, the first due first. False after a rollback.
''' </summary>
Partial Public Class DevolucionCompra

    Public Function AplicarFactura(ByVal codCompra As Long, ByVal codUsuario As Long, ByVal codSucursal As Long, ByVal codEmpresa As Long,
                                   ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal numComprobante As String, ByVal fecha As String,
                                   ByVal codMoneda As Long, ByVal cotizacion As Decimal, ByVal importe As Decimal) As Boolean
        Dim cn As New SqlConnection
        ser.Abrir(cn)
        Dim transaccion As SqlTransaction = cn.BeginTransaction(IsolationLevel.ReadCommitted, "AplicarDevolucion")
        Try
            Dim comando As New SqlCommand("", cn, transaccion)
            comando.CommandText = "INSERT INTO PAGANZAS(CODPAGANZAS, CODUSUARIO, CODEMPRESA, CODTIPOPAGO, CODPROVEEDOR, MON_CODMONEDA, CODSUCURSAL, CODMONEDA, " &
                                  "CODCOMPROBANTE, NUMCOMPROBANTE, TOTALDESCUENTO, TIPPAGO, IMPORTE, SALDO, FECHAPAGO, COTIZACION1, COTIZACION2, FECGRA) " &
                                  "SELECT ISNULL(MAX(CODPAGANZAS), 0) + 1, @USUARIO, @EMPRESA, ISNULL((SELECT MAX(CODTIPOPAGO) FROM TIPOPAGO WHERE NUMTIPOPAGO = 'NC' AND CODEMPRESA = @EMPRESA), 0), " &
                                  "@PROVEEDOR, @MONEDA, @SUCURSAL, @MONEDA, @COMPROBANTE, @NUMERO, 0, 'NC', @IMPORTE, 0, @FECHA, @COTIZACION, @COTIZACION, GETDATE() FROM PAGANZAS"
            comando.Parameters.AddWithValue("@USUARIO", codUsuario)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            comando.Parameters.AddWithValue("@PROVEEDOR", codProveedor)
            comando.Parameters.AddWithValue("@MONEDA", codMoneda)
            comando.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            comando.Parameters.AddWithValue("@COMPROBANTE", codComprobante)
            comando.Parameters.AddWithValue("@NUMERO", If(numComprobante, ""))
            comando.Parameters.AddWithValue("@IMPORTE", importe)
            comando.Parameters.AddWithValue("@FECHA", CDate(fecha))
            comando.Parameters.AddWithValue("@COTIZACION", cotizacion)
            comando.ExecuteNonQuery()
            Dim cuotas As New DataTable
            comando.Parameters.Clear()
            comando.CommandText = "SELECT NUMEROCUOTA, SALDOCUOTA FROM FACTURAPAGAR WHERE CODCOMPRA = @COMPRA AND SALDOCUOTA > 0 ORDER BY FECHAVCTO, NUMEROCUOTA"
            comando.Parameters.AddWithValue("@COMPRA", codCompra)
            Call New SqlDataAdapter(comando).Fill(cuotas)
            comando.CommandText = "UPDATE FACTURAPAGAR SET SALDOCUOTA = SALDOCUOTA - @APLICADO WHERE CODCOMPRA = @COMPRA AND NUMEROCUOTA = @CUOTA"
            For Each cuota As DataRow In cuotas.Rows
                If importe <= 0 Then Exit For
                Dim aplicado As Decimal = Math.Min(importe, CDec(cuota("SALDOCUOTA")))
                comando.Parameters.Clear()
                comando.Parameters.AddWithValue("@APLICADO", aplicado)
                comando.Parameters.AddWithValue("@COMPRA", codCompra)
                comando.Parameters.AddWithValue("@CUOTA", cuota("NUMEROCUOTA"))
                comando.ExecuteNonQuery()
                importe -= aplicado
            Next
            transaccion.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            transaccion.Rollback("AplicarDevolucion")
            Return False
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
