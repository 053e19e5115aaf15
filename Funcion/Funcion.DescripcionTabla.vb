Partial Public Class Funcion

    ''' <summary>
    ''' Descripcion_Tabla's lookup with every row that matches, in a table whose column DESCRIPCION
    ''' holds the field: a caller may close the condition itself and leave the rest as a comment.
    ''' </summary>
    Public Function Descripcion_Tabla_DataTable(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As DataTable
        Return Tabla_Parametros("SELECT " & nombre_campo & " AS DESCRIPCION FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA",
                                "@VALOR", If(variable_ingresada, ""), "@EMPRESA", If(codigo_empresa, ""))
    End Function

End Class
