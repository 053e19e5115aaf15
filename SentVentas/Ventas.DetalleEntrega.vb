''' <summary>What the return screens (DevolucionNeta) read of a sale: the quantities of each product already delivered.</summary>
Partial Public Class Ventas

    Public Function drDetalleEntrega(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        Dim cn As SqlClient.SqlConnection = New BD.ABD().Abrir()
        Dim comando As New SqlClient.SqlCommand("SELECT CODPRODUCTO, SUM(CANTIDAD) AS CANTIDAD FROM VENTASENTREGA WHERE CODVENTA = @VENTA GROUP BY CODPRODUCTO", cn)
        comando.Parameters.AddWithValue("@VENTA", codigo_venta)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
