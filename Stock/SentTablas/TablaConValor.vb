Namespace SentTablas
''' <summary>
''' The data class of a maintenance screen whose table holds, besides a code, a number and a
''' description per company (see Catalogo), one more value per row (a flag or the code of another
''' table's row), which the screens pass last.
''' </summary>
Public MustInherit Class TablaConValor
    Private ReadOnly tabla As Catalogo
    Private ReadOnly columna As String

    Protected Sub New(ByVal nombreTabla As String, ByVal sufijo As String, ByVal nombreAuditoria As String, ByVal columna As String)
        tabla = New Catalogo(nombreTabla, sufijo, nombreAuditoria)
        Me.columna = columna
    End Sub

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return tabla.Codigos(codEmpresa)
    End Function

    ''' <summary>
    ''' The number, the description and the value (0 when it has none).
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return tabla.Descripcion(codigo, "ISNULL(" & columna & ", 0) AS " & columna)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal valor As Long) As Boolean
        Return tabla.Insertar(numero, descripcion, codUsuario, codEmpresa, columna, valor)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal valor As Long) As Boolean
        Return tabla.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa, columna, valor)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
