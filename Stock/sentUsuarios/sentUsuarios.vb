Namespace sentUsuarios
''' <summary>
''' The users' data class under the name that the start gives it (Principal.VerificarModulos):
''' sentUsuario.Usuario, with the module check of Stock > Módulos > Verificar Módulos.
''' </summary>
Public Class sentUsuarios
    Inherits sentUsuario.Usuario

    ''' <summary>
    ''' Registers the module of the system for the company when it is not there yet, and gives the
    ''' user who registers it every right on it, as the module is new to everyone. A module that
    ''' is already registered is left as it is. False when a step fails.
    ''' </summary>
    Public Function InsertarModulos(ByVal Codigo_De_Empresa As Long, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Sistemas As Long, ByVal Descripcion_De_Modulo As String) As Boolean
        If ExisteModulo(Descripcion_De_Modulo, Codigo_De_Sistemas, Codigo_De_Empresa) Then
            Return True
        End If
        If Not InsertarModulo(Descripcion_De_Modulo, Codigo_De_Sistemas, Codigo_De_Usuario, Codigo_De_Empresa) Then
            Return False
        End If
        Dim sentFuncion As New Funcion.Funcion
        Dim Codigo_De_Modulo As Long = sentFuncion.Validar_Tabla("CODMODULO", "MODULOS", "CODSISTEMAS = " & Codigo_De_Sistemas & " AND DESMODULO", Descripcion_De_Modulo, Codigo_De_Empresa)
        Return InsertarModulosUsuario(Codigo_De_Modulo, Codigo_De_Usuario, 1, 1, 1, 1, 1, 1, 1, 1, 1, Codigo_De_Empresa)
    End Function
End Class
End Namespace
