''' <summary>
''' Validar_Tabla for a decimal column, such as a price.
''' </summary>
Partial Public Class Funcion

    Public Function Validar_Tabla_Con_Decimal(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Decimal
        Dim valor As Object = Consultar("SELECT MAX(" & nombre_campo & ") AS MAXIMO FROM " & nombre_tabla & " WHERE " & campo_buscado & " = @VALOR AND CODEMPRESA = @EMPRESA", If(variable_ingresada, ""), If(codigo_empresa, ""))
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        Return CDec(valor)
    End Function

End Class

Partial Public Module sentFuncion

    Public Function Validar_Tabla_Con_Decimal(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Decimal
        Return instancia.Validar_Tabla_Con_Decimal(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

End Module
