Namespace stock
Partial Module MdBuscador

    ''' <summary>
    ''' The product search of the replenishment and points screens (F9): Buscar_Tabla over the
    ''' caller's tables and columns, with the company of the session closing a condition that the
    ''' caller leaves open ("... P.CODEMPRESA = "). The code typed ("CC" and the product box's text)
    ''' starts the search when there is one; the last two arguments, empty in every caller, add nothing.
    ''' </summary>
    Public Sub Buscar_Tabla_Vital(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String,
                                  ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal group_by As String, ByVal having As String,
                                  ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String,
                                  ByVal codigo As String, ByVal opCampo4 As String, ByVal opCampo4Text As String)
        If sentencia_where.TrimEnd.EndsWith("=") Then sentencia_where &= Principal.EmpCodigo
        Dim PrimerasPalabras As String = If(codigo.StartsWith("CC"), codigo.Substring(2), codigo).Trim
        Buscar_Tabla(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having,
                     opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, PrimerasPalabras)
    End Sub

End Module
End Namespace
