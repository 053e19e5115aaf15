Imports System.Data.SqlClient

''' <summary>What the sale-change screen (Ventas_modifica) asks of the TPY cards before it sells a range again.</summary>
Partial Public Class Transferencias

    ''' <summary>The product's TPY cards between the two numbers (as text of one length) of the branch that a sale already invoiced (CODIGO, NUMTPY, CODVENTA).</summary>
    Public Function CargarTpyFacturadosVentasModifica(ByVal codProducto As Long, ByVal desde As String, ByVal hasta As String, ByVal codSucursal As Long) As DataTable
        Return Leer("SELECT CODTPY AS CODIGO, RTRIM(NUMPTY) AS NUMTPY, CODVENTA FROM TPYSTOCK WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND ISNULL(CODVENTA, 0) <> 0 " &
                    "AND LEN(RTRIM(NUMPTY)) = LEN(@DESDE) AND RTRIM(NUMPTY) BETWEEN @DESDE AND @HASTA ORDER BY NUMPTY",
                    "@PRODUCTO", codProducto, "@SUCURSAL", codSucursal, "@DESDE", If(desde, "").Trim, "@HASTA", If(hasta, "").Trim)
    End Function

    ''' <summary>
    ''' The transfer that the warehouse sales screens (VentasLX, VentasSucursal) make on their own to bring
    ''' into the branch of the sale what it sold beyond its stock: Insertar with the transfer's lines (each
    ''' with its costs) and their total; the sale's lines and the last line's costs that they hand in as
    ''' well are in those lines already. The new transfer's code, 0 when it is not stored.
    ''' </summary>
    Public Function InsertarAut(ByVal SucursalOrigen As Int64, ByVal SucursalDestino As Int64, ByVal TipoComprobante As Int64, ByVal NumeroComprobante As String,
                                ByVal Fecha As String, ByVal CodMoneda As Int64, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Int64,
                                ByVal CodUsuario As Int64, ByVal lineasVenta As DataTable, ByVal detalles As DataTable, ByVal ip As String, ByVal importe As String,
                                ByVal costo As String, ByVal costoPromedio As String, ByVal Observacion As String) As Int64
        Return Insertar(SucursalOrigen, SucursalDestino, TipoComprobante, NumeroComprobante, Fecha, CodMoneda, Cotizacion1, Cotizacion2, CodEmpresa, CodUsuario, detalles, ip,
                        importe, Observacion, "", "", "", "", "", "", ip, "")
    End Function

End Class
