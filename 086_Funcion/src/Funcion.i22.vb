Partial Public Class Funcion

    ''' <summary>
    ''' The lowest value of the column over the table (which may carry its WHERE), as a date dd/MM/yyyy;
    ''' empty where there is none. A caller may name more than one column: the one the query names
    ''' DESCRIPCION is read (so "0), MAX(FECHACIERRE" reads the latest date).
    ''' </summary>
    Public Function MinimoFecha(ByVal nombre_campo As String, ByVal nombre_tabla As String) As String
        Dim valor As Object = Consultar("SELECT MIN(" & nombre_campo & ") AS DESCRIPCION FROM " & nombre_tabla, Nothing)
        If IsDBNull(valor) OrElse valor Is Nothing Then Return ""
        Return CDate(valor).ToString("dd/MM/yyyy")
    End Function

End Class
