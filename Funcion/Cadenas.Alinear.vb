Partial Public Class Cadenas

    ''' <summary>
    ''' The text aligned to the left in a field of largo characters: relleno's first character
    ''' fills it on the right; a longer text is cut to largo.
    ''' </summary>
    Public Shared Function AlinearIzq(ByVal cadena As String, ByVal relleno As String, ByVal largo As Integer) As String
        Return Left(If(cadena, "").PadRight(largo, CChar(relleno)), largo)
    End Function

End Class
