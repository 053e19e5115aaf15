Namespace Stock
Partial Public Class CobroCliente
    ''' <summary>The receipt saved as Grabar saves it, on the second database (BD2.ABD2, Total2.xml): the receipt of a Telveza return.</summary>
    Public Sub Grabar_CNN2()
        ZalroRex = New Global.ZalroRex.Cobranzas(New BD2.ABD2)
        Grabar()
    End Sub
End Class
End Namespace
