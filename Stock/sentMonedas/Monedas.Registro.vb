Namespace sentMonedas
''' <summary>
''' The Moneda screen's rows of MONEDA: number, description, symbol and whether amounts in the
''' currency carry decimals (DECIMALES 1).
''' </summary>
Partial Public Class Monedas
    Private ReadOnly moneda As New SentTablas.Catalogo("MONEDA", "MONEDA", "Moneda")

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return moneda.Codigos(codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return moneda.Descripcion(codigo, "ISNULL(RTRIM(SIMBOLO), '') AS SIMBOLO", "ISNULL(DECIMALES, 0) AS DECIMALES")
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal simbolo As String, ByVal decimales As Boolean, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return moneda.Insertar(numero, descripcion, codUsuario, codEmpresa, "SIMBOLO", If(simbolo, ""), "DECIMALES", If(decimales, 1, 0))
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal simbolo As String, ByVal decimales As Boolean, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return moneda.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa, "SIMBOLO", If(simbolo, ""), "DECIMALES", If(decimales, 1, 0))
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return moneda.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
