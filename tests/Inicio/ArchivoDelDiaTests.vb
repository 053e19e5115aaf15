Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' The C# project's start (Stock.CSharp.exe, Program.Main), run in an empty folder as `mono` runs it
''' there: it leaves today's month folder and its empty day file, and a second run keeps the file.
''' </summary>
Public Class ArchivoDelDiaTests

    <Fact>
    Public Sub MainDejaLaCarpetaDelMesYElArchivoDelDia()
        Dim inicio As MethodInfo = Assembly.Load("Stock.CSharp").EntryPoint
        Dim anterior As String = Environment.CurrentDirectory
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(carpeta)
        Try
            Environment.CurrentDirectory = carpeta
            inicio.Invoke(Nothing, New Object() {New String() {}})
            Dim archivo As String = Path.Combine(carpeta, Today.ToString("yyyy-MM"), Today.ToString("yyyy-MM-dd") & ".txt")
            Assert.True(File.Exists(archivo))
            Assert.Equal(0L, New FileInfo(archivo).Length)

            File.WriteAllText(archivo, "registro")
            inicio.Invoke(Nothing, New Object() {New String() {}})
            Assert.Equal("registro", File.ReadAllText(archivo))
            Assert.Single(Directory.GetFileSystemEntries(carpeta))
        Finally
            Environment.CurrentDirectory = anterior
            Directory.Delete(carpeta, True)
        End Try
    End Sub
End Class
