Namespace Stock
Partial Module Pantallas

    ''' <summary>
    ''' The rates' boxes of a screen take the decimals of the company's first currency: the
    ''' decimals of the amounts where it has them, none where it has none.
    ''' </summary>
    Public Sub DecimalesCotizacion(ByVal ParamArray cotizaciones() As TxtMoneda.TxtMoneda)
        Dim decimales As Integer = If(New Funcion.Funcion().DecimalPrincipal(EmpCodigo), CANDECIMALESIMPORTE, 0)
        For Each cotizacion As TxtMoneda.TxtMoneda In cotizaciones
            cotizacion.TxtMonedaDecimales = decimales
        Next
    End Sub

End Module
End Namespace
