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

    ''' <summary>
    ''' largo characters from position inicio, counting from 1.
    ''' </summary>
    Public Shared Function Extrae(ByVal cadena As String, ByVal inicio As Integer, ByVal largo As Integer) As String
        Return Mid(If(cadena, ""), inicio, largo)
    End Function

    ''' <summary>
    ''' The text repeated veces times; none when veces is 0 or less.
    ''' </summary>
    Public Shared Function Replicate(ByVal cadena As String, ByVal veces As Integer) As String
        Dim resultado As New Text.StringBuilder
        For i As Integer = 1 To veces
            resultado.Append(cadena)
        Next
        Return resultado.ToString()
    End Function

    ''' <summary>
    ''' The last largo characters.
    ''' </summary>
    Public Shared Function Derecha(ByVal cadena As String, ByVal largo As Integer) As String
        Return Right(cadena, largo)
    End Function

    ''' <summary>
    ''' True when cadena holds buscado.
    ''' </summary>
    Public Shared Function Contiene(ByVal buscado As String, ByVal cadena As String) As Boolean
        Return InStr(cadena, buscado) > 0
    End Function

End Class
