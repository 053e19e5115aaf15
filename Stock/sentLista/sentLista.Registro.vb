Namespace sentLista
''' <summary>
''' The Lista de Precios screen (TipoListaPrecio): the company's price lists to move through, one
''' list's row, its change and its deletion, and the currencies and lists that a list takes.
''' </summary>
Partial Public Class sentLista
    Private ReadOnly tabla As New SentTablas.Catalogo("TIPOLISTA", "LISTA", "Tipo de Lista")

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return tabla.Codigos(codEmpresa)
    End Function

    ''' <summary>
    ''' The number, the description, the currency, the percentage and rounding over the base list and
    ''' the base list (0 for none).
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return tabla.Descripcion(codigo, "ISNULL(CODMONEDA, 0) AS CODMONEDA", "ISNULL(PORCENTAJE, 0) AS PORCENTAJE", "ISNULL(REDONDEO, 0) AS REDONDEO",
                                 "ISNULL(CODLISTABASE, 0) AS CODLISTABASE")
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codMoneda As Long,
                              ByVal porcentaje As Decimal, ByVal redondeo As Integer, ByVal codListaBase As Long) As Boolean
        Return tabla.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa, "CODMONEDA", codMoneda, "PORCENTAJE", porcentaje, "REDONDEO", redondeo,
                               "CODLISTABASE", Sentencia.Nulo(codListaBase))
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Function Monedas(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODMONEDA AS CODIGO, RTRIM(DESMONEDA) AS DESCRIPCION FROM MONEDA WHERE CODEMPRESA = @EMPRESA ORDER BY CODMONEDA",
                                         "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The lists that can be another's base: "NINGUNA" (0) first.
    ''' </summary>
    Public Function Listas(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT 0 AS CODIGO, 'NINGUNA' AS DESCRIPCION UNION ALL " &
                                         "SELECT CODLISTA, RTRIM(DESLISTA) FROM TIPOLISTA WHERE CODEMPRESA = @EMPRESA", "@EMPRESA", codEmpresa)
    End Function
End Class
End Namespace
