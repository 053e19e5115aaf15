Namespace stock
Partial Module MdBuscador

    ''' <summary>
    ''' The customer's history search of the tinting screens: Buscar_Tabla over the caller's tables and
    ''' columns, with the grouping and having that it hands in; the dialog lists the rows in its own order
    ''' (it reads no order_by), so the order given adds nothing.
    ''' </summary>
    Public Sub Buscar_Tabla_OrderBy(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String,
                                    ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal group_by As String, ByVal order_by As String, ByVal having As String,
                                    ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String,
                                    ByVal opCampo4 As String, ByVal opCampo4Text As String)
        Buscar_Tabla(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having,
                     opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text)
    End Sub

End Module
End Namespace
