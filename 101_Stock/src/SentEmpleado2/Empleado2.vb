Namespace SentEmpleado2
''' <summary>
''' The employees (EMPLEADO2) of the Empleado2 screen, each with a post (CODCARGO) from the
''' company's posts (CARGOCONTACTO).
''' </summary>
Public Class Empleado2
    Private ReadOnly tabla As New SentTablas.Catalogo("EMPLEADO2", "EMPLEADO2", "Empleados")

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return tabla.Codigos(codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        Return tabla.Descripcion(codigo, "ISNULL(CODCARGO, 0) AS CODCARGO")
    End Function

    ''' <summary>
    ''' The posts for the screen's list, as CODIGO and DESCRIPCION.
    ''' </summary>
    Public Function Cargos(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT CODCARGO AS CODIGO, RTRIM(DESCARGO) AS DESCRIPCION FROM CARGOCONTACTO WHERE CODEMPRESA = @EMPRESA ORDER BY DESCARGO",
                                         "@EMPRESA", codEmpresa)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codCargo As Long) As Boolean
        Return tabla.Insertar(numero, descripcion, codUsuario, codEmpresa, "CODCARGO", codCargo)
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codCargo As Long) As Boolean
        Return tabla.Modificar(codigo, numero, descripcion, codUsuario, codEmpresa, "CODCARGO", codCargo)
    End Function

    Public Function Eliminar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return tabla.Eliminar(codigo, numero, descripcion, codUsuario, codEmpresa)
    End Function
End Class
End Namespace
