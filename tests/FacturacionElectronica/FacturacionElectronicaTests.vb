Imports Xunit

''' <summary>
''' The check digit of a RUC or a CDC as the electronic documents compute it. A sale sent as an electronic
''' invoice to the service stand-in is in ServicioFacturacionTests.
''' </summary>
Public Class FacturacionElectronicaTests

    <Fact>
    Public Sub ElDigitoVerificador_DeRucYCdcConocidos()
        Assert.Equal("1", FnFE.FuncionFE.getDV("80069563"))
        Assert.Equal("8", FnFE.FuncionFE.getDV("80000519"))
        Assert.Equal("4", FnFE.FuncionFE.getDV("0180069563100100100000061202111291759571469"))
    End Sub

End Class
