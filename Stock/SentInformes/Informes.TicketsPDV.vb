Namespace SentInformes
''' <summary>The tickets of the point-of-sale screen VentasPDVnuevo that no other screen prints.</summary>
Partial Public Class Informes

    ''' <summary>
    ''' The legal ticket (voucher type 16) of VentasPDVnuevo: the cash sale screen's ticket (ImprimirBoletaVenta);
    ''' the ticket range, the user and the machine that the screen hands in are not printed.
    ''' </summary>
    Public Sub ImprimirBoletaVentaLegal(ByVal impresora As String, ByVal rangoTicket As Long, ByVal codVenta As Long, ByVal codSucursal As Long,
                                        ByVal canDecimales As Integer, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal ipMaquina As String)
        ImprimirBoletaVenta(impresora, codVenta, codSucursal, canDecimales, codEmpresa, "")
    End Sub

End Class
End Namespace
