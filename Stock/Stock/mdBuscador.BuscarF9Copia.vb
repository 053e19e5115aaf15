Namespace stock
Partial Module MdBuscador

    ''' <summary>
    ''' The product search (F9) of the CompraCOPIA screens: Buscar_TablaF9 with the same arguments;
    ''' the last two, empty and 0 in every caller, add nothing.
    ''' </summary>
    Public Sub Buscar_TablaF9COPIA(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String,
                                   ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal group_by As String, ByVal having As String,
                                   ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String,
                                   ByVal opCampo4 As String, ByVal opCampo4Text As String, ByVal PrimerasPalabras As String, ByVal opcion As Integer, ByVal texto As String, ByVal valor As Integer)
        Buscar_TablaF9(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having,
                       opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, PrimerasPalabras, opcion)
    End Sub

End Module
End Namespace
