Namespace SentRUC
''' <summary>
''' The tax authority's list of taxpayers kept in the database (LISTARUC), searched by the RUC with
''' its check digit.
''' </summary>
Public Class RUCPY
    Private sentfuncion As New Funcion.Funcion

    ''' <summary>
    ''' The column of the row whose expression equals the value, as text; "0" when there is none.
    ''' The names are the caller's, written in its code.
    ''' </summary>
    Public Function Existe_RUC(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal valor As String) As String
        Return sentfuncion.Descripcion_Tabla_sin_Empresa(nombre_campo, nombre_tabla, campo_buscado, valor)
    End Function
End Class
End Namespace
