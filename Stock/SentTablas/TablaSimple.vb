Namespace SentTablas
''' <summary>
''' The data class of a maintenance screen whose table holds only a code, a number and a
''' description per company (see Catalogo), under the names the screens call.
''' </summary>
Public MustInherit Class TablaSimple
    Private ReadOnly tabla As Catalogo

    Protected Sub New(ByVal nombreTabla As String, ByVal sufijo As String, ByVal nombreAuditoria As String)
        tabla = New Catalogo(nombreTabla, sufijo, nombreAuditoria)
    End Sub

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return tabla.Codigos(codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return tabla.Descripcion(codigo)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Insertar(numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
