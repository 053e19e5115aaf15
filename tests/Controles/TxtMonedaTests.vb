Imports Xunit

Public Class TxtMonedaTests

    ''' <summary>Exposes the keys and the validation that the form sends the box.</summary>
    Private Class Caja
        Inherits TxtMoneda.TxtMoneda

        Public Function Tecla(ByVal c As Char) As KeyPressEventArgs
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return e
        End Function

        Public Sub Salir()
            OnValidated(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub TextoSQL_RoundsToTheDecimalsAndKeepsTheSqlValue()
        Using New Cultura("es-PY")
            Dim caja As New Caja With {.TxtMonedaDecimales = 2}
            caja.TextoSQL("1234,567")
            Assert.Equal("1.234,57", caja.Text)
            Assert.Equal("1234.57", caja.TxtMonedaBase)
            Assert.Equal(1234.57D, caja.ValorDecimal)

            ' Midpoints go away from zero, as the forms round with Math.Round.
            caja.TxtMonedaDecimales = 0
            caja.TextoSQL(CStr(-2.5D))
            Assert.Equal("-3", caja.Text)
            Assert.Equal("-3", caja.TxtMonedaBase)
        End Using
    End Sub

    <Fact>
    Public Sub TextoSQL_WithoutDecimalsKeepsThoseOfTheValue()
        Using New Cultura("es-PY")
            Dim caja As New Caja With {.TxtMonedaDecimales = ""}
            caja.TextoText("1234567,125")
            Assert.Equal("1.234.567,125", caja.Text)
            Assert.Equal("1234567.125", caja.TxtMonedaBase)
        End Using
    End Sub

    <Fact>
    Public Sub TxtMonedaDecimales_GivenAsText_ServesMathRoundAsTheFormsCallIt()
        Dim caja As New Caja With {.TxtMonedaDecimales = "2"}
        Assert.Equal(12.35D, Math.Round(12.345D, caja.TxtMonedaDecimales, MidpointRounding.AwayFromZero))
    End Sub

    <Fact>
    Public Sub AnUnreadableValue_LeavesTheBoxBlankAndTheBaseZero()
        Using New Cultura("es-PY")
            Dim caja As New Caja With {.TxtMonedaDecimales = 2}
            caja.TextoSQL("100")
            caja.TextoSQL("12a")
            Assert.Equal("", caja.Text)
            Assert.Equal("0", caja.TxtMonedaBase)
            Assert.Equal(0D, caja.ValorDecimal)
        End Using
    End Sub

    <Fact>
    Public Sub Typing_TakesDigitsOneDecimalSeparatorAndALeadingMinus()
        Using New Cultura("es-PY")
            Dim caja As New Caja
            Assert.True(caja.Tecla("a"c).Handled)
            Assert.False(caja.Tecla("7"c).Handled)
            Assert.False(caja.Tecla(ChrW(13)).Handled)

            ' The point key writes the culture's decimal comma, once.
            Dim punto = caja.Tecla("."c)
            Assert.False(punto.Handled)
            Assert.Equal(","c, punto.KeyChar)
            caja.Text = "12,5"
            caja.SelectionStart = caja.TextLength
            Assert.True(caja.Tecla(","c).Handled)

            Assert.True(caja.Tecla("-"c).Handled)
            caja.SelectionStart = 0
            Assert.False(caja.Tecla("-"c).Handled)
        End Using
    End Sub

    <Fact>
    Public Sub Leaving_FormatsWhatWasTypedBeforeTheFormsValidatedHandler()
        Using New Cultura("es-PY")
            Dim caja As New Caja With {.TxtMonedaDecimales = 2}
            Dim visto As String = Nothing
            Dim baseVista As String = Nothing
            AddHandler caja.Validated, Sub()
                                           visto = caja.Text
                                           baseVista = caja.TxtMonedaBase
                                       End Sub
            caja.Text = "1234,5"
            caja.Salir()
            Assert.Equal("1.234,50", visto)
            Assert.Equal("1234.5", baseVista)

            caja.Text = "TxtMoneda1"
            caja.Salir()
            Assert.Equal("", visto)
            Assert.Equal("0", baseVista)
        End Using
    End Sub

End Class
