Imports System.Data.SqlClient

Partial Public Class TransferenciasProduccion

    ''' <summary>The transfer's state, date (dd/mm/yyyy) and stamp, as the void of an electronic remission asks the tax authority about it.</summary>
    Public Function Dttransferencia(ByVal codigo As Long) As DataTable
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Try
            Dim comando As New SqlCommand("SELECT ISNULL(ESTADO, 0) AS ESTADO, CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103) AS FECHA, ISNULL(RTRIM(NROTIMBRADO), '') AS NROTIMBRADO " &
                                          "FROM TRANFERENCIA WHERE CODTRANSFERENCIA = @CODIGO", cn)
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            Dim tabla As New DataTable
            Call New SqlDataAdapter(comando).Fill(tabla)
            Return tabla
        Finally
            cn.Close()
        End Try
    End Function

End Class
