Namespace SentMarcaVehiculos
''' <summary>
''' The vehicle brands (MARCAVEHICULO) of the MarcaVehiculo screen, which names the table for the
''' audit (nombreTabla) on each write.
''' </summary>
Public Class MarcaVehiculos

    Private Shared Function Tabla(ByVal nombreTabla As String) As SentTablas.Catalogo
        Return New SentTablas.Catalogo("MARCAVEHICULO", "MARCAVEHICULO", nombreTabla)
    End Function

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Tabla("").Codigos(codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return Tabla("").Descripcion(codigo)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal nombreTabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Tabla(nombreTabla).Insertar(numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal nombreTabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Tabla(nombreTabla).Modificar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal nombreTabla As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return Tabla(nombreTabla).Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
