Namespace stock
Partial Module MdBuscador

    ''' <summary>
    ''' The product search of StockEnFalta's several products: Buscar_Tabla listing at most top rows
    ''' ("TOP 150"), whose choice comes back as a table (CODIGO, NUMCODIGO, DESCRIPCION) that the
    ''' screen adds to its list, without a row when nothing was chosen; the choice also stays in
    ''' Campo_clave_tablas and the other fields, as after Buscar_Tabla.
    ''' </summary>
    Public Function Buscar_Tabla_Modificable(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String,
                                             ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal top As String, ByVal group_by As String, ByVal having As String,
                                             ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String,
                                             ByVal opCampo3 As String, ByVal opCampo3Text As String, ByVal opCampo4 As String, ByVal opCampo4Text As String) As DataTable
        Buscar_Tabla(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having,
                     opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, "", top.ToUpper.Replace("TOP", ""))
        Dim elegidos As New DataTable("Buscar")
        For Each columna As String In {"CODIGO", "NUMCODIGO", "DESCRIPCION"}
            elegidos.Columns.Add(columna, GetType(String))
        Next
        If Campo_clave_tablas <> "0" Then elegidos.Rows.Add(Campo_clave_tablas, Campo_numero_tablas, Campo_descripcion_tablas)
        Return elegidos
    End Function

End Module
End Namespace
