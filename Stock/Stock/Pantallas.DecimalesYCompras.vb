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

    ''' <summary>
    ''' The purchase screens that are copies of one another (CompraCOPIA, CompraCOPIAFennobex,
    ''' CompraCOPIAVerificacion, whose boxes share their names) emptied by name: the bindings, the
    ''' purchase's header, its totals and its PDA, giro phone and check; the branch and the currency stay.
    ''' </summary>
    Public Sub VaciarCompra(ByVal pantalla As Form)
        SinEnlaces(pantalla, False)
        SinEnlaces(pantalla, True)
        For Each nombre As String In {"TextBox1", "TextBox2", "TextBox3", "TextBox4", "TextBox5", "TextBox7", "TextBox11", "TextBox12", "TextBox13", "TextBox23", "TextBox24",
                                      "TextBox26", "TextBox27", "TextBox28", "Label19", "Label20", "Label29", "Label32", "Label35", "Label62", "Label64", "TxtMoneda7", "TxtMoneda8",
                                      "TxtMoneda9", "TxtMoneda10", "TxtMoneda11", "TxtMoneda12", "TxtMoneda23", "TxtMoneda29", "TxtMoneda33"}
            Vaciar(pantalla.Controls.Find(nombre, True))
        Next
    End Sub

    ''' <summary>
    ''' The decimals of a currency (by its column, NUMMONEDA or CODMONEDA): those of the amounts where
    ''' it has them, none where it has none; the amount boxes named take them.
    ''' </summary>
    Public Function DecimalesMoneda(ByVal campo As String, ByVal moneda As Object, ByVal pantalla As Form, ByVal ParamArray importes() As String) As Integer
        Dim decimales As Integer = If(CBool(Val(New Funcion.Funcion().Descripcion_Tabla("DECIMALES", "MONEDA", campo, CStr(moneda), EmpCodigo))), CANDECIMALESIMPORTE, 0)
        For Each nombre As String In importes
            For Each importe As TxtMoneda.TxtMoneda In pantalla.Controls.Find(nombre, True)
                importe.TxtMonedaDecimales = decimales
            Next
        Next
        Return decimales
    End Function

End Module
End Namespace
