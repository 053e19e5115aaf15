Imports System.IO

''' <summary>
''' Starts the outside services' stand-in (stubs/Servicios) on free ports of this machine, its data in a
''' temporary folder, for the tests of the program's calls to those services, and stops it after them.
''' </summary>
Public Class ServiciosFixture
    Implements IDisposable

    ''' <summary>The web services' address, http://localhost:N/.</summary>
    Public ReadOnly Direccion As String
    Public ReadOnly PuertoCorreo As Integer = SqlServerFixture.PuertoLibre()
    ''' <summary>What the stand-in keeps of what it is sent, a folder a service.</summary>
    Public ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "servicios-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly proceso As Process

    Public Sub New()
        Dim puerto = SqlServerFixture.PuertoLibre()
        proceso = SqlServerFixture.Iniciar("Servicios", $"--http {puerto} --smtp {PuertoCorreo} --data ""{Carpeta}""", puerto)
        Direccion = $"http://localhost:{puerto}/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlServerFixture.Detener(proceso, Carpeta)
    End Sub

End Class
