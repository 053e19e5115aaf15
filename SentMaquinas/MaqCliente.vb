''' <summary>
''' The machines lent to a customer (MAQUINACLIENTE) as the Máquinas por Cliente screen keeps them:
''' each under the machine (CODMAQUINA), the customer's number for it (NUMMAQUINA) and its state
''' (ESTADOMAQUINA), with a note. The lists come as tables: "CODIGO", "DESCRIPCION" and the grid's
''' "RESULTADO".
''' </summary>
Public Class MaqCliente
    Dim funcion As New Funcion.Funcion

    ''' <summary>The customers that hold machines, by code.</summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Tabla("CODIGO", "SELECT DISTINCT CODCLIENTE FROM MAQUINACLIENTE WHERE CODEMPRESA = @EMPRESA ORDER BY CODCLIENTE", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The customer's code, number and name.</summary>
    Public Function DsRecorrerDescripcion(ByVal codCliente As Long, ByVal codEmpresa As Long) As DataTable
        Return Tabla("DESCRIPCION", "SELECT CODCLIENTE, RTRIM(NUMCLIENTE) AS NUMCLIENTE, RTRIM(APELLIDO) + ' ' + RTRIM(ISNULL(NOMBRE, '')) AS APELLIDO FROM CLIENTES " &
                     "WHERE CODCLIENTE = @CLIENTE AND CODEMPRESA = @EMPRESA", "@CLIENTE", codCliente, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The customer's machines for the grid: the machine's number (NUMMAQUINA), the customer's number
    ''' for it (NUMERO), its name, the state's number and description, and the note.
    ''' </summary>
    Public Function CargarPrecio(ByVal codCliente As Long, ByVal decimales As Integer, ByVal codEmpresa As Long) As DataTable
        Return Tabla("RESULTADO", "SELECT RTRIM(M.NUMMAQUINA) AS NUMMAQUINA, RTRIM(MC.NUMMAQUINA) AS NUMERO, RTRIM(M.DESMAQUINA) AS DESMAQUINA, RTRIM(E.NUMESTADO) AS NUMESTADO, " &
                     "RTRIM(E.DESCRIPCION) AS DESCRIPCION, ISNULL(MC.OBSERVACION, '') AS OBSERVACION FROM MAQUINACLIENTE MC INNER JOIN MAQUINA M ON M.CODMAQUINA = MC.CODMAQUINA " &
                     "LEFT JOIN ESTADOMAQUINA E ON E.CODESTADO = MC.CODESTADO WHERE MC.CODCLIENTE = @CLIENTE AND MC.CODEMPRESA = @EMPRESA ORDER BY M.NUMMAQUINA, MC.NUMMAQUINA",
                     "@CLIENTE", codCliente, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>True when the customer already holds that machine under that number.</summary>
    Public Function ExisteDetallePrecio(ByVal codCliente As Long, ByVal codSucursal As Long, ByVal codEmpresa As Long, ByVal codMaquina As Long, ByVal numMaquina As String) As Boolean
        Return Tabla("EXISTE", "SELECT 1 FROM MAQUINACLIENTE WHERE CODCLIENTE = @CLIENTE AND CODMAQUINA = @MAQUINA AND NUMMAQUINA = @NUMERO AND CODEMPRESA = @EMPRESA",
                     "@CLIENTE", codCliente, "@MAQUINA", codMaquina, "@NUMERO", numMaquina.Trim, "@EMPRESA", codEmpresa).Rows.Count > 0
    End Function

    Public Function Insertar(ByVal codCliente As Long, ByVal codMaquina As Long, ByVal codEstado As Long, ByVal observacion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                             ByVal numMaquina As String) As Boolean
        Return funcion.EjecutarAuditado("INSERT INTO MAQUINACLIENTE (CODCLIENTE, CODMAQUINA, NUMMAQUINA, CODESTADO, OBSERVACION, CODUSUARIO, CODEMPRESA, FECGRA) " &
                      "VALUES (@CLIENTE, @MAQUINA, @NUMERO, @ESTADO, @OBSERVACION, @USUARIO, @EMPRESA, GETDATE())", "Maquina por Cliente", numMaquina, "", 1, 0, 0, codUsuario, codEmpresa,
                      "@CLIENTE", codCliente, "@MAQUINA", codMaquina, "@NUMERO", numMaquina.Trim, "@ESTADO", codEstado, "@OBSERVACION", If(observacion, ""), "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The state and the note of the customer's machine under that number change.</summary>
    Public Function Modificar(ByVal codCliente As Long, ByVal codMaquina As Long, ByVal codEstado As Long, ByVal codSucursal As Long, ByVal observacion As String, ByVal codUsuario As Long,
                              ByVal codEmpresa As Long, ByVal numMaquina As String) As Boolean
        Return funcion.EjecutarAuditado("UPDATE MAQUINACLIENTE SET CODESTADO = @ESTADO, OBSERVACION = @OBSERVACION, CODUSUARIO = @USUARIO WHERE CODCLIENTE = @CLIENTE AND CODMAQUINA = @MAQUINA " &
                      "AND NUMMAQUINA = @NUMERO AND CODEMPRESA = @EMPRESA", "Maquina por Cliente", numMaquina, "", 0, 1, 0, codUsuario, codEmpresa,
                      "@ESTADO", codEstado, "@OBSERVACION", If(observacion, ""), "@USUARIO", codUsuario, "@CLIENTE", codCliente, "@MAQUINA", codMaquina, "@NUMERO", numMaquina.Trim, "@EMPRESA", codEmpresa)
    End Function

    Public Function Eliminar(ByVal codCliente As Long, ByVal codMaquina As Long, ByVal codEstado As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal numMaquina As String) As Boolean
        Return funcion.EjecutarAuditado("DELETE FROM MAQUINACLIENTE WHERE CODCLIENTE = @CLIENTE AND CODMAQUINA = @MAQUINA AND NUMMAQUINA = @NUMERO AND CODEMPRESA = @EMPRESA", "Maquina por Cliente", numMaquina, "", 0, 0, 1, codUsuario, codEmpresa,
                      "@CLIENTE", codCliente, "@MAQUINA", codMaquina, "@NUMERO", numMaquina.Trim, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>Every machine of the customer goes.</summary>
    Public Function EliminarTodo(ByVal codCliente As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return funcion.EjecutarAuditado("DELETE FROM MAQUINACLIENTE WHERE CODCLIENTE = @CLIENTE AND CODEMPRESA = @EMPRESA", "Maquina por Cliente", "Cliente: " & codCliente, "", 0, 0, 1, codUsuario, codEmpresa,
                      "@CLIENTE", codCliente, "@EMPRESA", codEmpresa)
    End Function

    Private Function Tabla(ByVal nombre As String, ByVal consulta As String, ByVal ParamArray valores() As Object) As DataTable
        Tabla = funcion.Tabla_Parametros(consulta, valores)
        Tabla.TableName = nombre
    End Function

End Class
