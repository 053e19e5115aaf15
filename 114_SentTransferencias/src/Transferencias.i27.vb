Imports System.Data.SqlClient

''' <summary>What the sale-change screen (Ventas_modifica) asks of the TPY cards before it sells a range again.</summary>
Partial Public Class Transferencias

    ''' <summary>The product's TPY cards between the two numbers (as text of one length) of the branch that a sale already invoiced (CODIGO, NUMTPY, CODVENTA).</summary>
    Public Function CargarTpyFacturadosVentasModifica(ByVal codProducto As Long, ByVal desde As String, ByVal hasta As String, ByVal codSucursal As Long) As DataTable
        Return Leer("SELECT CODTPY AS CODIGO, RTRIM(NUMPTY) AS NUMTPY, CODVENTA FROM TPYSTOCK WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND ISNULL(CODVENTA, 0) <> 0 " &
                    "AND LEN(RTRIM(NUMPTY)) = LEN(@DESDE) AND RTRIM(NUMPTY) BETWEEN @DESDE AND @HASTA ORDER BY NUMPTY",
                    "@PRODUCTO", codProducto, "@SUCURSAL", codSucursal, "@DESDE", If(desde, "").Trim, "@HASTA", If(hasta, "").Trim)
    End Function

End Class
