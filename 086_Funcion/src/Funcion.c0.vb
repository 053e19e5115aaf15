Imports System.Data.SqlClient

''' <summary>
''' The rows of the program's Buscar dialog (and BuscarCuenta's): CODIGO, NUMCODIGO and DESCRIPCION of
''' the table, sorted by the number (orden 0) or the description, as the search grid sorts them.
''' </summary>
Partial Public Class Funcion

    Public Function Buscar(ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String, ByVal nombre_tabla As String, ByVal codigo_empresa As String, ByVal orden As Integer) As SqlDataReader
        Return Buscar_Tabla(campo_codigo, campo_numero, campo_descripcion, nombre_tabla, "CODEMPRESA =", codigo_empresa, orden)
    End Function

    ''' <summary>
    ''' Buscar with the caller's condition, which ends in "CODEMPRESA = " and takes the company there.
    ''' </summary>
    Public Function Buscar_Tabla(ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String, ByVal nombre_tabla As String, ByVal condicion As String, ByVal codigo_empresa As String, ByVal orden As Integer) As SqlDataReader
        Return Lector("SELECT " & campo_codigo & " AS CODIGO, " & campo_numero & " AS NUMCODIGO, RTRIM(" & campo_descripcion & ") AS DESCRIPCION FROM " & nombre_tabla &
                      " WHERE " & condicion & " @EMPRESA ORDER BY " & If(orden = 0, "NUMCODIGO", "DESCRIPCION"), CLng(Val(codigo_empresa)))
    End Function

    ''' <summary>
    ''' The company's accounts, with their SUBCUENTA and whether they take entries (ASENTABLE), which
    ''' BuscarCuenta's callers filter on.
    ''' </summary>
    Public Function BuscarCuenta(ByVal codigo_empresa As String, ByVal orden As Integer, ByVal campo_codigo As String, ByVal campo_numero As String, ByVal campo_descripcion As String,
                                 ByVal campo_subcuenta As String, ByVal nombre_tabla As String, ByVal campo_empresa As String) As SqlDataReader
        Return Lector("SELECT " & campo_codigo & " AS CODIGO, " & campo_numero & " AS NUMCODIGO, RTRIM(" & campo_descripcion & ") AS DESCRIPCION, " & campo_subcuenta & " AS SUBCUENTA, " &
                      "ISNULL(ASENTABLE, 0) AS ASENTABLE FROM " & nombre_tabla & " WHERE " & campo_empresa & " = @EMPRESA ORDER BY " & If(orden = 0, "NUMCODIGO", "DESCRIPCION"), CLng(Val(codigo_empresa)))
    End Function

End Class
