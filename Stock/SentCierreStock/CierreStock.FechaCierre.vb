Imports System.Data.SqlClient

Namespace SentCierreStock
Partial Public Class CierreStock

    ''' <summary>
    ''' The end of the company's last closed period, or Nothing while it has closed none.
    ''' </summary>
    Public Function FechaCierre(ByVal codEmpresa As Long) As Object
        Using cnn As SqlConnection = ser.Abrir()
            Dim cmd As New SqlCommand("SELECT MAX(FECHAFINCIERRE) FROM STOCKCIERRE WHERE CODEMPRESA = @EMPRESA", cnn)
            cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            Dim fin As Object = cmd.ExecuteScalar()
            Return If(IsDBNull(fin), Nothing, fin)
        End Using
    End Function

End Class
End Namespace
