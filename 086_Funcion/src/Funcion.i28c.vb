Partial Public Class Funcion

    ''' <summary>
    ''' The balance of a customer and its associated customers that share its credit limit, as
    ''' SaldoCliente weighs it: the condition is the screen's, put after the customer's code
    ''' ("n OR (CL.CODCLIENTEASOCIADO = m ...)", CL the customers' table).
    ''' </summary>
    Public Function SaldoClienteAsociadoPRB_(ByVal condicionCliente As String, ByVal codMoneda As Object, ByVal cotizacion As String, ByVal hastaFecha As String, ByVal codEmpresa As Long) As Decimal
        Dim saldo As Decimal = 0
        For Each cliente As DataRow In Tabla_Parametros("SELECT CL.CODCLIENTE FROM CLIENTES CL WHERE CL.CODCLIENTE = " & condicionCliente).Rows
            saldo += SaldoCliente(cliente(0), codMoneda, cotizacion, hastaFecha, codEmpresa)
        Next
        Return saldo
    End Function

End Class
