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
End Class
End Namespace
