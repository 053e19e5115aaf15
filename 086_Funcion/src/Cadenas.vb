''' <summary>
''' Text helpers. They are Shared, so files that import Funcion.Cadenas call them without an
''' instance, and an instance serves as well.
''' </summary>
Public Class Cadenas

    ''' <summary>
    ''' Every occurrence of buscar replaced by reemplazo; Nothing counts as empty text.
    ''' </summary>
    Public Shared Function Reemplazar(ByVal cadena As String, ByVal buscar As String, ByVal reemplazo As String) As String
        Return If(cadena, "").Replace(buscar, reemplazo)
    End Function

    ''' <summary>
    ''' At most the first largo characters.
    ''' </summary>
    Public Shared Function Truncar(ByVal cadena As String, ByVal largo As Integer) As String
        Return Left(cadena, largo)
    End Function

    ''' <summary>
    ''' The text without leading and trailing spaces.
    ''' </summary>
    Public Shared Function AllTrim(ByVal cadena As String) As String
        Return Trim(cadena)
    End Function

End Class
