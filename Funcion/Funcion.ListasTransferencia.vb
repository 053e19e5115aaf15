''' <summary>
''' The lists of the transfer screen's combo: the customer price types (TIPOCLIENTE) and the
''' companies (EMPRESA), each row a CODIGO and a NOMBRE in a table named Table.
''' </summary>
Partial Public Class Funcion

    ''' <summary>The company's customer types: CODIGO the type's number (NUMTIPOCLIENTE), NOMBRE its description.</summary>
    Public Function tipocliente(ByVal codigo_empresa As Long) As DataSet
        Return Lista("SELECT RTRIM(NUMTIPOCLIENTE) AS CODIGO, RTRIM(DESTIPOCLIENTE) AS NOMBRE FROM TIPOCLIENTE WHERE CODEMPRESA = @EMPRESA ORDER BY NUMTIPOCLIENTE",
                     "@EMPRESA", codigo_empresa)
    End Function

    ''' <summary>The companies: CODIGO the company's code, NOMBRE its name.</summary>
    Public Function Empresa() As DataSet
        Return Lista("SELECT CODEMPRESA AS CODIGO, RTRIM(DESEMPRESA) AS NOMBRE FROM EMPRESA ORDER BY CODEMPRESA")
    End Function

    ''' <summary>The rows of the query (name and value pairs bound) as table "Table" of a DataSet.</summary>
    Public Function Lista(ByVal consulta As String, ByVal ParamArray parametros() As Object) As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable = Tabla_Parametros(consulta, parametros)
        dt.TableName = "Table"
        ds.Tables.Add(dt)
        Return ds
    End Function

End Class
