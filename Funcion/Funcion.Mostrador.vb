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

    ''' <summary>The customer's type (CLIENTES.CODTIPOCLIENTE) as text, "0" when it has none.</summary>
    Public Function Verifica_TIPOCLIENTE(ByVal codCliente As String) As String
        Dim tipo As DataTable = Tabla_Parametros("SELECT ISNULL(CODTIPOCLIENTE, 0) FROM CLIENTES WHERE CODCLIENTE = @CLIENTE", "@CLIENTE", Val(codCliente))
        Return If(tipo.Rows.Count = 0, "0", CStr(Val(tipo.Rows(0)(0) & "")))
    End Function

    ''' <summary>Whether the customer has the branch of the distribution (CLIENTES.CODSUCURSAL) that the distribution's base needs.</summary>
    Public Function Verifica_Suc_Dis(ByVal codCliente As String) As Boolean
        Dim sucursal As DataTable = Tabla_Parametros("SELECT ISNULL(CODSUCURSAL, 0) FROM CLIENTES WHERE CODCLIENTE = @CLIENTE", "@CLIENTE", Val(codCliente))
        Return sucursal.Rows.Count > 0 AndAlso Val(sucursal.Rows(0)(0) & "") <> 0
    End Function

End Class
