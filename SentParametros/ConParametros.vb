Imports System.Data.SqlClient

''' <summary>
''' The company's accounting parameters (CONPARAMETRO): its accounts for purchases, sales, cost and
''' taxes, as the start and the accounting integration read them.
''' </summary>
Public Class ConParametros

    ''' <summary>
    ''' A reader over the company's CONPARAMETRO row. Closing the reader closes its connection.
    ''' </summary>
    Public Function BuscarParametro(ByVal codEmpresa As Long) As SqlDataReader
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Dim cmd As New SqlCommand("SELECT * FROM CONPARAMETRO WHERE CODEMPRESA = @EMPRESA", cnn)
        cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
