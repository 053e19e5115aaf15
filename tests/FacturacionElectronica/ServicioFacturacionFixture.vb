Imports System.IO

''' <summary>
''' Starts the electronic-document service stand-in (stubs/ServicioFacturacion) on a free port of this
''' machine, with its documents in a temporary folder, for the tests of the electronic documents, and
''' stops it after them. Url is its address, for the settings to point at.
''' </summary>
Public Class ServicioFacturacionFixture
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly proceso As Process
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "servicio-facturacion-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Dim puerto = SqlServerFixture.PuertoLibre()
        proceso = SqlServerFixture.Iniciar("ServicioFacturacion", $"--port {puerto} --data ""{carpeta}""", puerto)
        Url = $"http://127.0.0.1:{puerto}/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlServerFixture.Detener(proceso, carpeta)
    End Sub

End Class
