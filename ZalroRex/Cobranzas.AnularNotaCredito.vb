Imports System.Data.SqlClient

Partial Public Class Cobranzas

    ''' <summary>
    ''' Anular Nota de Crédito: the receipt by which the credit note entered the cash is voided, its
    ''' amount and balance left at zero.
    ''' </summary>
    Public Function AnularNC_Caja(ByVal codCobranza As Long, ByVal decimales As Integer, ByVal codMoneda As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim cn As SqlConnection = ser.Abrir
        Try
            Dim comando As New SqlCommand("UPDATE COBRANZAS SET IMPORTECOBRO = 0, SALDOCOBRO = 0, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODCOBRANZA = @CODIGO AND CODEMPRESA = @EMPRESA", cn)
            comando.Parameters.AddWithValue("@USUARIO", codUsuario)
            comando.Parameters.AddWithValue("@CODIGO", codCobranza)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            Return comando.ExecuteNonQuery() > 0
        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
