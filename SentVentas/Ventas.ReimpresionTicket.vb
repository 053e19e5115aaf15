Imports System.Data.SqlClient

Partial Public Class Ventas

    ''' <summary>
    ''' What the reprint of a sale's ticket takes from its collection: the change given (VUELTO of the
    ''' cash entry that collected it, 0 when none) and the collector's name (the entry's, else the sale's).
    ''' </summary>
    Public Function DsRecorrerDescripcionParaReimpresion(ByVal codVenta As Long) As DataTable
        Dim dt As New DataTable
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim consulta As New SqlCommand("SELECT TOP 1 V.CODVENTA, ISNULL(CI.VUELTO, 0) AS VUELTO, ISNULL(RTRIM(CB.DESCOBRADOR), '') AS DESCOBRADOR FROM VENTAS V " &
                                           "LEFT JOIN CAJAFACTURASCOBRADAS CF ON CF.CODVENTA = V.CODVENTA LEFT JOIN CAJAINGRESOS CI ON CI.CODINGRESO = CF.CODINGRESO " &
                                           "LEFT JOIN COBRADOR CB ON CB.CODCOBRADOR = ISNULL(CI.CODCOBRADOR, V.CODCOBRADOR) WHERE V.CODVENTA = @CODVENTA ORDER BY CI.CODINGRESO DESC", cn)
            consulta.Parameters.AddWithValue("@CODVENTA", codVenta)
            Call New SqlDataAdapter(consulta).Fill(dt)
        Finally
            ser.Cerrar(cn)
        End Try
        Return dt
    End Function

End Class
