Imports System.Data.SqlClient

Namespace SentFacturaAPagar
Partial Public Class FacturaAPagar

    ''' <summary>The instalments of a voucher to pay: number (CUOTA), amount (IMPORTE) and due date (VENCIMIENTO, dd/mm/yyyy).</summary>
    Public Function drfaccob(ByVal codCompra As Long) As SqlDataReader
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Dim comando As New SqlCommand("SELECT NUMEROCUOTA AS CUOTA, IMPORTECUOTA AS IMPORTE, CONVERT(VARCHAR(10), FECHAVCTO, 103) AS VENCIMIENTO " &
                                      "FROM FACTURAPAGAR WHERE CODCOMPRA = @COMPRA ORDER BY NUMEROCUOTA", cn)
        comando.Parameters.AddWithValue("@COMPRA", codCompra)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
End Namespace
