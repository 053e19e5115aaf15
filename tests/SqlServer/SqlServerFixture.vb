Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer) on a free port of this machine, with a new database
''' in a temporary folder holding the schema and the seed (Stock/Database), for the tests that
''' need a database, and stops it after them. It writes Total.xml and Total_Producto.xml beside the test
''' assembly, so that the program's own data classes connect to it as they do beside the exe.
''' Use: put the test class in &lt;Collection("SqlServer")&gt; and take a SqlServerFixture in its Sub New.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    Public ReadOnly ConnectionString As String
    Private ReadOnly proceso As Process
    Private ReadOnly carpeta As String

    Public Sub New()
        Dim puerto = PuertoLibre()
        Dim salida = AppDomain.CurrentDomain.BaseDirectory
        carpeta = Path.Combine(Path.GetTempPath(), "sqlserver-" & Guid.NewGuid().ToString("N"))
        proceso = Iniciar("SqlServer", $"--port {puerto} --data ""{carpeta}"" --run ""{Path.Combine(Raiz(), "Stock", "Database", "seed.sql")}""", puerto)
        ConnectionString = $"Data Source=localhost,{puerto};Initial Catalog=Net;User ID=sa;Password=Stock.2024"
        Dim xml = $"<?xml version=""1.0"" encoding=""utf-8""?><configuration><Usuario><add key=""Conect"" value=""{ConnectionString}""/></Usuario></configuration>"
        File.WriteAllText(Path.Combine(salida, "Total.xml"), xml)
        File.WriteAllText(Path.Combine(salida, "Total_Producto.xml"), xml)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlClient.SqlConnection.ClearAllPools()
        Detener(proceso, carpeta)
    End Sub

    ''' <summary>A port of this machine that nothing listens on.</summary>
    Public Shared Function PuertoLibre() As Integer
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        PuertoLibre = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
    End Function

    ''' <summary>The checkout's root, the folder of Stock.sln.</summary>
    Public Shared Function Raiz() As String
        Raiz = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(Raiz, "Stock.sln"))
            Raiz = Path.GetDirectoryName(Raiz)
        Loop
    End Function

    ''' <summary>Starts the stand-in stubs/NAME (its NAME.exe, the last built) with those arguments, and waits until it listens on puerto.</summary>
    Public Shared Function Iniciar(ByVal nombre As String, ByVal argumentos As String, ByVal puerto As Integer) As Process
        Dim exe = Directory.GetFiles(Path.Combine(Raiz(), "stubs", nombre, "bin"), nombre & ".exe", SearchOption.AllDirectories).
            OrderByDescending(Function(f) File.GetLastWriteTimeUtc(f)).First()
        Dim inicio = If(Type.GetType("Mono.Runtime") Is Nothing, New ProcessStartInfo(exe, argumentos), New ProcessStartInfo("mono", $"""{exe}"" {argumentos}"))
        inicio.UseShellExecute = False
        Dim proceso = Process.Start(inicio)
        Dim limite = DateTime.Now.AddSeconds(60)
        Do
            Try
                Using c As New TcpClient("localhost", puerto)
                End Using
                Exit Do
            Catch ex As SocketException When DateTime.Now < limite AndAlso Not proceso.HasExited
                Threading.Thread.Sleep(200)
            End Try
        Loop
        Return proceso
    End Function

    ''' <summary>Stops a stand-in that Iniciar started and deletes its data folder.</summary>
    Public Shared Sub Detener(ByVal proceso As Process, ByVal carpeta As String)
        If Not proceso.HasExited Then proceso.Kill()
        proceso.WaitForExit(10000)
        Try
            Directory.Delete(carpeta, True)
        Catch ex As IOException
        End Try
    End Sub

End Class

<CollectionDefinition("SqlServer")>
Public Class SqlServerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class
