Imports Xunit

Public Class TxtContaTests

    Private Const FormatoCuenta As String = "#&##&##&##&###"

    Private Class Caja
        Inherits TxtConta.TxtConta

        Public Function Tecla(ByVal c As Char) As KeyPressEventArgs
            SelectionStart = TextLength
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return e
        End Function
    End Class

    <Fact>
    Public Sub SetText_LaysTheCodeOutByLevels()
        Dim caja As New Caja With {.Mask = FormatoCuenta}
        caja.SetText("1011001001")
        Assert.Equal("1.01.10.01.001", caja.Text)
        Assert.Equal("1011001001", caja.Cuenta)
        Assert.Equal(5L, caja.NivelCuenta)

        caja.SetText("1.01")
        Assert.Equal("1.01", caja.Text)
        Assert.Equal(2L, caja.NivelCuenta)
    End Sub

    <Fact>
    Public Sub Mask_SetAfterTheText_LaysItOutAgain()
        Dim caja As New Caja With {.Text = "10110"}
        caja.Mask = FormatoCuenta
        Assert.Equal("1.01.10", caja.Text)
        Assert.Equal(3L, caja.NivelCuenta)
    End Sub

    <Fact>
    Public Sub Reset_ClearsTheBox_AndTextContaReadsNoCodeAsZero()
        Dim caja As New Caja With {.Mask = FormatoCuenta, .Cuenta = "101"}
        caja.Reset = True
        Assert.Equal("", caja.Text)
        Assert.Equal("", caja.Cuenta)

        Dim otra As New TextConta.TxtConta With {.Mask = FormatoCuenta, .Cuenta = "101"}
        otra.Reset = True
        Assert.Equal("0", otra.Cuenta)
    End Sub

    <Fact>
    Public Sub Typing_AddsTheLevelSeparatorAndStopsAtTheMask()
        Dim caja As New Caja With {.Mask = FormatoCuenta, .Text = "1"}
        Assert.False(caja.Tecla("0"c).Handled)
        Assert.Equal("1.", caja.Text)
        Assert.True(caja.Tecla("a"c).Handled)

        caja.SetText("1011001001")
        Assert.True(caja.Tecla("5"c).Handled)
    End Sub

End Class
