Namespace SentClientesFichas
''' <summary>
''' The customers' record numbers at each branch (CLIENTESFICHAS) of the ClientesFichas screen: a
''' customer has one record (NUMFICHA) per branch.
''' </summary>
Public Class ClientesFichas
    Private Const NOMBRE As String = "Fichas de Clientes"
    ''' <summary>
    ''' Eliminar's tipo: all the customer's records, or the one of the branch given.
    ''' </summary>
    Private Const TODAS As Integer = 1

    ''' <summary>
    ''' The customers that have records, with their number and name (DESCRIPCION).
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT C.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
            "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS DESCRIPCION FROM CLIENTES C " &
            "WHERE C.CODEMPRESA = @EMPRESA AND EXISTS (SELECT 1 FROM CLIENTESFICHAS F WHERE F.CODCLIENTE = C.CODCLIENTE) ORDER BY C.CODCLIENTE",
            "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The customer's records, one row per branch, with the date of the customer's last sale at that
    ''' branch (ULTIMA, dd/mm/yyyy, blank when there is none).
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codEmpresa As Long, ByVal codCliente As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT F.CODCLIENTE, F.CODSUCURSAL, ISNULL(S.NUMSUCURSAL, 0) AS NUMSUCURSAL, ISNULL(RTRIM(S.DESSUCURSAL), '') AS DESSUCURSAL, " &
            "RTRIM(F.NUMFICHA) AS NUMFICHA, ISNULL(CONVERT(VARCHAR(10), (SELECT MAX(V.FECHAVENTA) FROM VENTAS V " &
            "WHERE V.CODCLIENTE = F.CODCLIENTE AND V.CODSUCURSAL = F.CODSUCURSAL), 103), '') AS ULTIMA " &
            "FROM CLIENTESFICHAS F LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = F.CODSUCURSAL " &
            "WHERE F.CODEMPRESA = @EMPRESA AND F.CODCLIENTE = @CLIENTE ORDER BY S.NUMSUCURSAL",
            "@EMPRESA", codEmpresa, "@CLIENTE", codCliente)
    End Function

    Public Function Insertar(ByVal codCliente As Long, ByVal numCliente As String, ByVal codSucursal As Long, ByVal numSucursal As String, ByVal numFicha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "INSERT INTO CLIENTESFICHAS (CODCLIENTE, CODSUCURSAL, NUMFICHA, CODUSUARIO, CODEMPRESA, FECGRA) " &
            "VALUES (@CLIENTE, @SUCURSAL, @FICHA, @USUARIO, @EMPRESA, GETDATE())"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, numSucursal & " - " & numFicha, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql,
            "@CLIENTE", codCliente, "@SUCURSAL", codSucursal, "@FICHA", If(numFicha, ""), "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    Public Function Modificar(ByVal codCliente As Long, ByVal numCliente As String, ByVal codSucursal As Long, ByVal numSucursal As String, ByVal numFicha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "UPDATE CLIENTESFICHAS SET NUMFICHA = @FICHA, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            "WHERE CODCLIENTE = @CLIENTE AND CODSUCURSAL = @SUCURSAL AND CODEMPRESA = @EMPRESA"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, numSucursal & " - " & numFicha, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
            "@FICHA", If(numFicha, ""), "@USUARIO", codUsuario, "@CLIENTE", codCliente, "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' tipo 1 deletes all the customer's records; any other value the one of the branch given.
    ''' </summary>
    Public Function Eliminar(ByVal codCliente As Long, ByVal numCliente As String, ByVal tipo As Integer, ByVal codSucursal As Long, ByVal numSucursal As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "DELETE FROM CLIENTESFICHAS WHERE CODCLIENTE = @CLIENTE AND CODEMPRESA = @EMPRESA"
        If tipo <> TODAS Then sql &= " AND CODSUCURSAL = @SUCURSAL"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, If(tipo = TODAS, "", numSucursal), SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa, sql,
            "@CLIENTE", codCliente, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal)
    End Function
End Class
End Namespace
