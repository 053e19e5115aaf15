Namespace SentClientesCtaBancaria
''' <summary>
''' The customers' bank accounts (CLIENTESCTABANCARIA) of the ClientesCtaBancaria screen: a
''' customer has one account (NUMCUENTA, with its holder) at each bank.
''' </summary>
Public Class ClientesCtaBancaria
    Private Const NOMBRE As String = "Cuentas Bancarias de Clientes"
    ''' <summary>
    ''' Eliminar's tipo: all the customer's accounts, or the one at the bank given.
    ''' </summary>
    Private Const TODAS As Integer = 1

    ''' <summary>The customers that have accounts.</summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT C.CODCLIENTE FROM CLIENTES C WHERE C.CODEMPRESA = @EMPRESA " &
            "AND EXISTS (SELECT 1 FROM CLIENTESCTABANCARIA B WHERE B.CODCLIENTE = C.CODCLIENTE) ORDER BY C.CODCLIENTE", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The customer's accounts, one row per bank.</summary>
    Public Function DsRecorrerDescripcion(ByVal codEmpresa As Long, ByVal codCliente As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT C.CODBANCO, ISNULL(RTRIM(B.NUMBANCO), '') AS NUMBANCO, ISNULL(RTRIM(B.DESBANCO), '') AS BANCO, " &
            "ISNULL(RTRIM(C.TITULAR), '') AS TITULAR, RTRIM(C.NUMCUENTA) AS CUENTA FROM CLIENTESCTABANCARIA C LEFT JOIN BANCO B ON B.CODBANCO = C.CODBANCO " &
            "WHERE C.CODEMPRESA = @EMPRESA AND C.CODCLIENTE = @CLIENTE ORDER BY B.NUMBANCO", "@EMPRESA", codEmpresa, "@CLIENTE", codCliente)
    End Function

    Public Function Insertar(ByVal codCliente As Long, ByVal numCliente As String, ByVal codBanco As Long, ByVal numBanco As String, ByVal titular As String, ByVal numCuenta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "INSERT INTO CLIENTESCTABANCARIA (CODCLIENTE, CODBANCO, TITULAR, NUMCUENTA, CODUSUARIO, CODEMPRESA, FECGRA) " &
            "VALUES (@CLIENTE, @BANCO, @TITULAR, @CUENTA, @USUARIO, @EMPRESA, GETDATE())"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, numBanco & " - " & numCuenta, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql,
            "@CLIENTE", codCliente, "@BANCO", codBanco, "@TITULAR", If(titular, ""), "@CUENTA", If(numCuenta, ""), "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    Public Function Modificar(ByVal codCliente As Long, ByVal numCliente As String, ByVal codBanco As Long, ByVal numBanco As String, ByVal titular As String, ByVal numCuenta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "UPDATE CLIENTESCTABANCARIA SET TITULAR = @TITULAR, NUMCUENTA = @CUENTA, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            "WHERE CODCLIENTE = @CLIENTE AND CODBANCO = @BANCO AND CODEMPRESA = @EMPRESA"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, numBanco & " - " & numCuenta, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
            "@TITULAR", If(titular, ""), "@CUENTA", If(numCuenta, ""), "@USUARIO", codUsuario, "@CLIENTE", codCliente, "@BANCO", codBanco, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' tipo 1 deletes all the customer's accounts; any other value the one at the bank given.
    ''' </summary>
    Public Function Eliminar(ByVal codCliente As Long, ByVal numCliente As String, ByVal tipo As Integer, ByVal codBanco As Long, ByVal numBanco As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "DELETE FROM CLIENTESCTABANCARIA WHERE CODCLIENTE = @CLIENTE AND CODEMPRESA = @EMPRESA"
        If tipo <> TODAS Then sql &= " AND CODBANCO = @BANCO"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, If(tipo = TODAS, "", numBanco), SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa, sql,
            "@CLIENTE", codCliente, "@EMPRESA", codEmpresa, "@BANCO", codBanco)
    End Function
End Class
End Namespace
