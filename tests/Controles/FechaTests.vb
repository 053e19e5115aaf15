Imports Xunit

Public Class FechaTests

    Private Const MalEscrita As String = "La fecha esta mal escrita"

    Private Class Caja
        Inherits Fecha.Fecha

        Public Function Tecla(ByVal c As Char) As KeyPressEventArgs
            SelectionStart = TextLength
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return e
        End Function

        Public Sub Salir()
            OnValidated(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub Leaving_WritesAReadableDateInFull()
        Using New Cultura("es-PY")
            Dim caja As New Caja With {.Text = "1/2/24"}
            caja.Salir()
            Assert.Equal("01/02/2024", caja.Text)
            Assert.Equal("01/02/2024", caja.FechaCadena)
            Assert.Equal(New Date(2024, 2, 1), caja.FechaDate)
            Assert.Equal("0", caja.Mensaje)
        End Using
    End Sub

    <Theory>
    <InlineData("31/02/2024")>
    <InlineData("16/11/201")>
    <InlineData("Fecha1")>
    Public Sub AWrongDate_IsReportedAndGivesNoDate(ByVal texto As String)
        Using New Cultura("es-PY")
            Dim caja As New Caja With {.Text = texto}
            caja.Salir()
            Assert.Equal(texto, caja.Text)
            Assert.Equal(MalEscrita, caja.Mensaje)
            Assert.Equal("", caja.FechaCadena)
            Assert.Equal("", caja.FechaTimeCadena)
            Assert.Equal(New Date(1900, 1, 1), caja.FechaDate)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyMask_IsNoDateAndNoMessage()
        Dim caja As New Caja With {.Text = "  /  /    "}
        Assert.Equal("0", caja.Mensaje)
        Assert.Equal("", caja.FechaCadena)
        caja.Salir()
        Assert.Equal("", caja.Text)
    End Sub

    <Fact>
    Public Sub Separador_FromTheDateFormat_IsWrittenAndRead()
        Dim caja As New Caja With {.Separador = "-", .FechaDate = New Date(2015, 11, 16)}
        Assert.Equal("16-11-2015", caja.Text)
        Assert.Equal("16-11-2015", caja.FechaCadena)
        Assert.StartsWith("16-11-2015 ", caja.FechaTimeCadena)

        ' 1 January 1900, the designer's value, stands for no date.
        caja.FechaDate = New Date(1900, 1, 1)
        Assert.Equal("", caja.Text)
    End Sub

    <Fact>
    Public Sub Typing_AddsTheSeparatorAndRefusesOtherKeys()
        Dim caja As New Caja With {.Text = "16"}
        Assert.False(caja.Tecla("1"c).Handled)
        Assert.Equal("16/", caja.Text)
        Assert.True(caja.Tecla("/"c).Handled)
        Assert.True(caja.Tecla("x"c).Handled)
        Assert.True(caja.Tecla("*"c).Handled)
        Assert.False(caja.Tecla(ChrW(8)).Handled)
    End Sub

End Class
