Imports System.Data.SqlClient

Partial Public Class PrecioVenta

    ''' <summary>
    ''' Actualizar Lista Precio: each line of the load (CodProducto, Costo, PrecioVentaDetalle,
    ''' PrecioVentaMayorista, as typed) becomes the product's last cost and its prices in the branch,
    ''' in currency 1: the wholesale price under customer type 1 and the retail one under type 2, as
    ''' the purchase screens read them. All lines or none.
    ''' </summary>
    Public Function Insert_ActMasivaPrecio(ByVal lineas As DataTable, ByVal Codigo_Empresa As Long, ByVal Codigo_Usuario As Long, ByVal Codigo_Sucursal As Long) As Boolean
        Dim cnn As SqlConnection = ser.Abrir
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ActMasivaPrecio")
        Try
            For Each linea As DataRow In lineas.Rows
                Dim cmd As New SqlCommand("UPDATE PRODUCTOS SET ULTIMOCOSTO = @COSTO WHERE CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA " &
                    "DELETE FROM PRECIO WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND CODMONEDA = 1 AND CODTIPOCLIENTE IN (1, 2) AND CODEMPRESA = @EMPRESA " &
                    "INSERT INTO PRECIO (CODPRODUCTO, CODSUCURSAL, CODTIPOCLIENTE, CODMONEDA, CODEMPRESA, PRECIOVENTA, CODPRIORIDAD, CODUSUARIO, FECGRA) " &
                    "VALUES (@PRODUCTO, @SUCURSAL, 1, 1, @EMPRESA, @MAYORISTA, 1, @USUARIO, GETDATE()), (@PRODUCTO, @SUCURSAL, 2, 1, @EMPRESA, @DETALLE, 1, @USUARIO, GETDATE())", cnn, myTrans)
                cmd.Parameters.AddWithValue("@COSTO", CDec(linea("Costo")))
                cmd.Parameters.AddWithValue("@MAYORISTA", CDec(linea("PrecioVentaMayorista")))
                cmd.Parameters.AddWithValue("@DETALLE", CDec(linea("PrecioVentaDetalle")))
                cmd.Parameters.AddWithValue("@PRODUCTO", linea("CodProducto"))
                cmd.Parameters.AddWithValue("@SUCURSAL", Codigo_Sucursal)
                cmd.Parameters.AddWithValue("@EMPRESA", Codigo_Empresa)
                cmd.Parameters.AddWithValue("@USUARIO", Codigo_Usuario)
                cmd.ExecuteNonQuery()
            Next
            myTrans.Commit()
            Return True
        Catch ex As Exception
            myTrans.Rollback("ActMasivaPrecio")
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Insertar of a price given with VAT (Generación de Productos): stored net of the VAT's
    ''' coefficient (1.1 for 10 %), rounded to the decimals.
    ''' </summary>
    Public Function Insertar(ByVal Codigo_Empresa As Long, ByVal Codigo_Producto As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_TipoCliente As Long, ByVal Codigo_Moneda As Long,
                             ByVal Codigo_Prioridad As Long, ByVal Precio_Venta As String, ByVal Codigo_Usuario As Long, ByVal coheficiente As Decimal, ByVal decimales As Integer) As Boolean
        Dim precio As Decimal = CDec(Precio_Venta)
        If coheficiente <> 0 Then precio = Math.Round(precio / coheficiente, decimales, MidpointRounding.AwayFromZero)
        Return Insertar(Codigo_Empresa, Codigo_Producto, Codigo_Sucursal, Codigo_TipoCliente, Codigo_Moneda, Codigo_Prioridad, precio.ToString(Globalization.CultureInfo.InvariantCulture), Codigo_Usuario)
    End Function

End Class
