Imports System.Data.SqlClient

''' <summary>What the sales and transfer screens call beyond the stored sale: a product's prices.</summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The prices of a product in the company (Table): customer type, currency, priority and price
    ''' of each PRECIO row; the screens pick the one of the customer type and currency they hold.
    ''' </summary>
    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocliente As Long) As DataSet
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim cmdPrecio As New SqlCommand("SELECT PR.CODPRODUCTO, ISNULL(PR.CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, PR.CODMONEDA, ISNULL(PR.CODPRIORIDAD, 0) AS CODPRIORIDAD, " &
                                            "ISNULL(PR.CODLISTA, 0) AS CODLISTA, ISNULL(PR.PRECIOVENTA, 0) AS PRECIOVENTA FROM PRECIO PR " &
                                            "WHERE PR.CODPRODUCTO = @PRODUCTO AND PR.CODEMPRESA = @EMPRESA ORDER BY CASE WHEN PR.CODTIPOCLIENTE = @TIPO THEN 0 ELSE 1 END", cn)
            cmdPrecio.Parameters.AddWithValue("@PRODUCTO", codigo_de_producto)
            cmdPrecio.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
            cmdPrecio.Parameters.AddWithValue("@TIPO", codigo_tipocliente)
            Dim dsPrecio As New DataSet
            Call New SqlDataAdapter(cmdPrecio).Fill(dsPrecio)
            Return dsPrecio
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
