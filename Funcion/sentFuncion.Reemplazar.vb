Partial Public Module sentFuncion

    ''' <summary>Cadenas.Reemplazar by name alone, as the screens that import Funcion call it.</summary>
    Public Function Reemplazar(ByVal cadena As String, ByVal buscar As String, ByVal reemplazo As String) As String
        Return Cadenas.Reemplazar(cadena, buscar, reemplazo)
    End Function

End Module
