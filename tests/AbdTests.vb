Imports System.IO
Imports Xunit

' In the SqlServer collection so that its change of Total.xml never runs beside the tests that read it.
<Collection("SqlServer")>
Public Class AbdTests

    <Fact>
    Public Sub Leer_TakesConectFromTotalXmlBesideTheAssembly()
        Dim dir = Path.GetDirectoryName(GetType(Abd.Abd).Assembly.Location)
        Dim file = Path.Combine(dir, "Total.xml")
        Dim before = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        Try
            IO.File.WriteAllText(file, "<configuration><Usuario><add key=""Otro"" value=""x""/><add key=""Conect"" value=""Data Source=localhost,14330""/></Usuario></configuration>")
            Assert.Equal("Data Source=localhost,14330", New Abd.Abd().Conect)
        Finally
            If before Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, before)
        End Try
    End Sub

End Class
