Imports System.Data.SqlClient

''' <summary>What the electronic-document screens of 101 read of the sales.</summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The batches (NROLOTE, the protocol the authority gave, VENTASDE.PROTOCOLO) of the company's
    ''' electronic sales that the filter of the screen (condicion: "AND ..." on V, the sale, and
    ''' T, its voucher type) keeps and that are not approved yet, with how many sales each holds (CANT).
    ''' </summary>
    Public Function ConsultarVentasElectronicasPorPeriodo(ByVal condicion As String, ByVal codEmpresa As Long) As DataTable
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand("SELECT D.PROTOCOLO AS NROLOTE, COUNT(*) AS CANT FROM VENTAS V " &
                                      "INNER JOIN VENTASDE D ON D.CODVENTA = V.CODVENTA " &
                                      "LEFT JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE " &
                                      "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(D.PROTOCOLO, '') <> '' AND ISNULL(D.ESTADOSET, '') NOT LIKE 'Aprobado%' " &
                                      condicion & " GROUP BY D.PROTOCOLO", cn)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            Dim lotes As New DataTable("Lotes")
            Call New SqlDataAdapter(cmd).Fill(lotes)
            Return lotes
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
