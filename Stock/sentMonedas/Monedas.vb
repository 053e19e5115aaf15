Imports System.Data.SqlClient

Namespace sentMonedas
''' <summary>
''' The company's currencies (MONEDA) for the screens' lists.
''' </summary>
Public Class Monedas
    Private ser As New BD.ABD

    ''' <summary>
    ''' CODMONEDA, NUMMONEDA, DESMONEDA and SIMBOLO of each currency, by number.
    ''' </summary>
    Public Function ComBoMonedas(ByVal codEmpresa As Long) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter("SELECT CODMONEDA, RTRIM(NUMMONEDA) AS NUMMONEDA, RTRIM(DESMONEDA) AS DESMONEDA, ISNULL(RTRIM(SIMBOLO), '') AS SIMBOLO " &
                                         "FROM MONEDA WHERE CODEMPRESA = @EMPRESA ORDER BY NUMMONEDA", cnn)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
End Namespace
