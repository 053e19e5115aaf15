''' <summary>
''' The helpers of Funcion as a module: files that import Funcion or Funcion.sentFuncion call them
''' without an object, as sentFuncion.X or by name alone.
''' </summary>
Public Module sentFuncion

    Private ReadOnly instancia As New Funcion

    Public Function Descripcion_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String, Optional ByVal opcion As Object = Nothing) As String
        Return instancia.Descripcion_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Descripcion_Tabla2(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long) As String
        Return instancia.Descripcion_Tabla2(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Descripcion_Tabla2(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As String
        Return instancia.Descripcion_Tabla2(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    Public Function Validar_Tabla(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String, Optional ByVal opcion As Object = Nothing) As Long
        Return instancia.Validar_Tabla(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function Validar_Tabla_Sin_Empresa(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String) As Long
        Return instancia.Validar_Tabla_Sin_Empresa(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada)
    End Function

    Public Function Validar_NumCodigo(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal condicion As String, ByVal codigo_empresa As String) As Boolean
        Return instancia.Validar_NumCodigo(nombre_campo, nombre_tabla, condicion, codigo_empresa)
    End Function

    Public Function Maximo(ByVal nombre_campo As String, ByVal nombre_tabla As String) As Long
        Return instancia.Maximo(nombre_campo, nombre_tabla)
    End Function

    Public Function ExecuteScalar(ByVal consulta As String) As Object
        Return instancia.ExecuteScalar(consulta)
    End Function

    Public Function TraeImporte(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Decimal
        Return instancia.TraeImporte(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function DsRecorrerTabla(ByVal campo_numero As String, ByVal nombre_tabla As String, ByVal campo_codigo As String, ByVal codigo As String, ByVal codigo_empresa As Long) As DataSet
        Return instancia.DsRecorrerTabla(campo_numero, nombre_tabla, campo_codigo, codigo, codigo_empresa)
    End Function

    Public Function Predeterminado(ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String, ByVal nombre_tabla As String, ByVal codigo_empresa As Long, Optional ByVal campo_prioridad As String = "PRIORIDAD") As DataSet
        Return instancia.Predeterminado(campo_codigo, campo_numero, campo_descripcion, nombre_tabla, codigo_empresa, campo_prioridad)
    End Function

    Public Function Obtener_Fecha(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As String
        Return instancia.Obtener_Fecha(nombre_campo, nombre_tabla, campo_buscado, variable_ingresada, codigo_empresa)
    End Function

    Public Function fechaUltimoInventario(ByVal codigo_producto As Long, ByVal codigo_sucursal As Long) As String
        Return instancia.fechaUltimoInventario(codigo_producto, codigo_sucursal)
    End Function

    Public Function Moneda_Cotizacion(ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, ByVal fecha As String) As DataSet
        Return instancia.Moneda_Cotizacion(codigo_empresa, codigo_moneda, fecha)
    End Function

    Public Function DecimalPrincipal(ByVal codigo_empresa As Long) As Boolean
        Return instancia.DecimalPrincipal(codigo_empresa)
    End Function

    Public Function FunFechaServidor() As String
        Return instancia.FunFechaServidor()
    End Function

    Public Function Entrar_OpciondeMenu(ByVal codUsuario As Long, ByVal modulo As String, ByVal codEmpresa As Long, ByVal numSistemas As String) As Long
        Return instancia.Entrar_OpciondeMenu(codUsuario, modulo, codEmpresa, numSistemas)
    End Function

    Public Function crear_validated_codigo(ByVal boton As Control, ByVal caja_numero As Control, ByVal caja_descripcion As Control, ByVal campo_codigo As String, ByVal nombre_tabla As String, ByVal campo_numero As String, ByVal codigo_empresa As Long) As String
        Return instancia.crear_validated_codigo(boton, caja_numero, caja_descripcion, campo_codigo, nombre_tabla, campo_numero, codigo_empresa)
    End Function

    Public Function Ajuste(ByVal importe As Decimal, ByVal decimales As Integer) As Decimal
        Return instancia.Ajuste(importe, decimales)
    End Function

    Public Function AjusteDecimalesString(ByVal importe As Decimal, ByVal decimales As Integer) As String
        Return instancia.AjusteDecimalesString(importe, decimales)
    End Function

    Public Function getDV(ByVal numero As String) As String
        Return instancia.getDV(numero)
    End Function

End Module
