''' <summary>
''' The helpers of Funcion as a module: files that import Funcion or Funcion.sentFuncion call them
''' without an object, as sentFuncion.X or by name alone.
''' </summary>
Public Module sentFuncion

    Private ReadOnly instancia As New Funcion

    Public Function Descripcion_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long, Optional ByVal opcion As Object = Nothing) As String
        Return instancia.Descripcion_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Validar_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String, Optional ByVal opcion As Object = Nothing) As Long
        Return instancia.Validar_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Maximo(ByVal nombre_campo As String, ByVal nombre_tabla As String) As Long
        Return instancia.Maximo(nombre_campo, nombre_tabla)
    End Function

    Public Function Moneda_Cotizacion(ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, ByVal fecha As String) As DataSet
        Return instancia.Moneda_Cotizacion(codigo_empresa, codigo_moneda, fecha)
    End Function

End Module
