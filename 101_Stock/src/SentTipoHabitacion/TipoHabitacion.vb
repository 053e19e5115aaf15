Namespace SentTipoHabitacion
''' <summary>
''' The room types of the motel (TIPOHABITACION) of the TipoHabitacion screen; ACTIVO is 1 for a
''' type in use.
''' </summary>
Public Class TipoHabitacion
    Private ReadOnly tabla As New SentTablas.Catalogo("TIPOHABITACION", "TIPOHABITACION", "Tipo de Habitacion")

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return tabla.Codigos(codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return tabla.Descripcion(codigo, "ACTIVO")
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal activo As Long) As Boolean
        Return tabla.Insertar(numero, descripcion, codUsuario, codEmpresa, "ACTIVO", activo)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal activo As Long) As Boolean
        Return tabla.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa, "ACTIVO", activo)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
