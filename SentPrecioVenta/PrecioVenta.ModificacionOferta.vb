Imports System.Data.SqlClient

''' <summary>What Precio de Venta calls: a price's change given with VAT, the product's offer mark and the sizes of a model.</summary>
Partial Public Class PrecioVenta

    ''' <summary>Modificar of a price given with VAT: stored net of the VAT's coefficient, rounded to the decimals, as Insertar's overload stores it.</summary>
    Public Function Modificar(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long, ByVal Codigo_Producto As Long, ByVal Codigo_TipoCliente As Long, ByVal Codigo_Moneda As Long,
                              ByVal Codigo_Prioridad As Long, ByVal Precio_Venta As String, ByVal Codigo_Usuario As Long, ByVal coheficiente As Decimal, ByVal decimales As Integer) As Boolean
        Dim precio As Decimal = CDec(Precio_Venta)
        If coheficiente <> 0 Then precio = Math.Round(precio / coheficiente, decimales, MidpointRounding.AwayFromZero)
        Return Modificar(Codigo_Empresa, Codigo_Sucursal, Codigo_Producto, Codigo_TipoCliente, Codigo_Moneda, Codigo_Prioridad, precio.ToString(Globalization.CultureInfo.InvariantCulture), Codigo_Usuario)
    End Function

    ''' <summary>The product is on offer (OFERTA 1) or not (0).</summary>
    Public Function MODIFICAR_PRODUCTO(ByVal codProducto As Object, ByVal enOferta As Integer) As Boolean
        Try
            sentfuncion.EjecutarConParametros("UPDATE PRODUCTOS SET OFERTA = @OFERTA WHERE CODPRODUCTO = @PRODUCTO", "@OFERTA", enOferta, "@PRODUCTO", Val(codProducto & ""))
            Return True
        Catch ex As SqlException
            Return False
        End Try
    End Function

    ''' <summary>The products of the model (their CODIGOORIGINAL) in the size numTalle: codproducto, codigobarra and desproducto; the reader closes its connection.</summary>
    Public Function drProductos(ByVal codigoOriginal As String, ByVal numTalle As String, ByVal codEmpresa As Long) As SqlDataReader
        Dim conexion As SqlConnection = ser.Abrir()
        Dim consulta As New SqlCommand("SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO FROM PRODUCTOS " &
                                       "WHERE RTRIM(CODIGOORIGINAL) = @ORIGINAL AND RTRIM(NUMTALLE) = @TALLE AND CODEMPRESA = @EMPRESA ORDER BY CODIGOBARRA", conexion)
        consulta.Parameters.AddWithValue("@ORIGINAL", If(codigoOriginal, "").Trim)
        consulta.Parameters.AddWithValue("@TALLE", If(numTalle, "").Trim)
        consulta.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        Return consulta.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
