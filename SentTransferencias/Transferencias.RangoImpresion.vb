Imports System.Data.SqlClient

Partial Public Class Transferencias

    ''' <summary>The company's transfers (T) that meet the range printing screen's condition (RangoImpresionTransferencia), in number order: code and number.</summary>
    Public Function ObtenerTransferencias(ByVal condicion As String, ByVal codEmpresa As Long) As SqlDataReader
        Return Lector("SELECT T.CODTRANSFERENCIA, RTRIM(T.NUMTRANSFERENCIA) AS NUMTRANSFERENCIA FROM TRANFERENCIA T WHERE T.CODEMPRESA = @EMPRESA " & condicion &
                      " ORDER BY T.NUMTRANSFERENCIA, T.CODTRANSFERENCIA", "@EMPRESA", codEmpresa)
    End Function

End Class
