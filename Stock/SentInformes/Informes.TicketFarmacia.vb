Namespace SentInformes
''' <summary>The ticket of the pharmacy and manual sale screens.</summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's ticket as those screens hand it in (the sale's currency first, the amount collected,
    ''' the stamp of this machine and its validity, the user, ticket or invoice, the copy's text and
    ''' whether it was printed before): the ticket ImprimirTicket_NUEVO prints.
    ''' </summary>
    Public Sub ImprimirBoletaVenta(ByVal moneda As String, ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String,
                                   ByVal canDecimales As Integer, ByVal codEmpresa As Long, ByVal totalCobrado As String, ByVal vuelto As String, ByVal puerto As String,
                                   ByVal nroTimbrado As String, ByVal timbradoDetpc As String, ByVal fechaValidez As String, ByVal desdeValidez As String, ByVal codUsuario As Long,
                                   ByVal tipo As Long, ByVal texto As String, ByVal impreso As Integer)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, timbradoDetpc, fechaValidez, texto)
    End Sub

End Class
End Namespace
