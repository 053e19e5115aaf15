Partial Public Class Clientes

    ''' <summary>Obra: the codes of the company's works (OBRA), by code, as table "Table".</summary>
    Public Function DsRecorrerCodigoObra(ByVal codEmpresa As Long) As DataSet
        Return funcion.Lista("SELECT CODOBRA FROM OBRA WHERE CODEMPRESA = @EMPRESA ORDER BY CODOBRA", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The work with its number, description and customer (number, code and name).</summary>
    Public Function DsRecorrerDescripcionObra(ByVal codObra As Long, ByVal codEmpresa As Long) As DataSet
        Return funcion.Lista("SELECT O.CODOBRA, RTRIM(O.NUMOBRA) AS NUMOBRA, RTRIM(O.DESOBRA) AS DESOBRA, O.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
                                        "RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS CLIENTE FROM OBRA O LEFT JOIN CLIENTES C ON C.CODCLIENTE = O.CODCLIENTE " &
                                        "WHERE O.CODOBRA = @OBRA AND O.CODEMPRESA = @EMPRESA", "@OBRA", codObra, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>A new work of the customer, under the next code.</summary>
    Public Function InsertarObra(ByVal numObra As String, ByVal desObra As String, ByVal codCliente As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return funcion.EjecutarAuditado("INSERT INTO OBRA (CODOBRA, NUMOBRA, DESOBRA, CODCLIENTE, CODEMPRESA, CODUSUARIO, FECGRA) " &
                          "SELECT ISNULL(MAX(CODOBRA), 0) + 1, @NUMERO, @DESCRIPCION, @CLIENTE, @EMPRESA, @USUARIO, GETDATE() FROM OBRA",
                          "Obra", numObra, desObra, 1, 0, 0, codUsuario, codEmpresa, "@NUMERO", numObra.Trim, "@DESCRIPCION", desObra.Trim, "@CLIENTE", codCliente, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
    End Function

    ''' <summary>The work's description and customer change; its number stays.</summary>
    Public Function ModificarObra(ByVal codObra As Long, ByVal desObra As String, ByVal codCliente As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return funcion.EjecutarAuditado("UPDATE OBRA SET DESOBRA = @DESCRIPCION, CODCLIENTE = @CLIENTE, CODUSUARIO = @USUARIO WHERE CODOBRA = @OBRA",
                          "Obra", CStr(codObra), desObra, 0, 1, 0, codUsuario, codEmpresa, "@DESCRIPCION", desObra.Trim, "@CLIENTE", codCliente, "@USUARIO", codUsuario, "@OBRA", codObra)
    End Function

    ''' <summary>The work goes.</summary>
    Public Function EliminarObra(ByVal codObra As String) As Boolean
        Return funcion.EjecutarAuditado("DELETE FROM OBRA WHERE CODOBRA = @OBRA", "Obra", codObra, "", 0, 0, 1, 0, 0, "@OBRA", Val(codObra))
    End Function

End Class
