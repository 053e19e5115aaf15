Namespace Stock
Partial Public Class CobroAutomaticoCliente
    ''' <summary>The open instalments read as cargaFacturasAplicadas reads them, on the second database (BD2.ABD2, Total2.xml).</summary>
    Public Sub cargaFacturasAplicadas_CNN2()
        Cobranzas = New Global.ZalroRex.Cobranzas(New BD2.ABD2)
        cargaFacturasAplicadas()
    End Sub
End Class
End Namespace
