Imports System.Data.SqlClient

Namespace Stock
Partial Public Class AjustesNuevo

    ''' <summary>The product's stock in the adjustment's branch, as its data class reads it.</summary>
    Private Function Producto_Sucursal(ByVal codProducto As Long, ByVal codSucursal As Object) As SqlDataReader
        Return sentAjustes.Producto_Sucursal(codProducto, CLng(Val(codSucursal & "")))
    End Function

End Class
End Namespace
