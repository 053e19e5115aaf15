Namespace SentInformes
''' <summary>
''' The tickets of the counter sales screens (VentasMinoristas, VentasMinoristasCaja, VentasMayoristas):
''' the sale's voucher (cash or credit, electronic or printed before the authority's answer) and
''' its delivery of goods, each the sale's ticket of ImprimirTicket_NUEVO on the ticket printer. The
''' QR picture, the video recorder's address and the last-copy flag that the screens hand in are
''' not printed: the ticket's layout carries the document's own data.
''' </summary>
Partial Public Class Informes

    Public Sub ComprobanteImpTkt_ELECTRONICOMCREDITO(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                     ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                     ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                     ByVal diferencia As Object, ByVal total As Object, ByVal texto1 As String, ByVal texto2 As String, ByVal texto As String,
                                                     ByVal qr As Object, ByVal otro As Object, ByVal ipDvr As String, ByVal puertoDvr As String, ByVal ipMaquina As String, ByVal ultimo As Boolean)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    Public Sub ComprobanteImpTkt_ELECTRONICOCONTADO(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                    ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                    ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                    ByVal total As Object, ByVal texto1 As String, ByVal texto As String, ByVal texto2 As String, ByVal qr As Object, ByVal otro As Object,
                                                    ByVal otro2 As Object, ByVal ipDvr As String, ByVal puertoDvr As String, ByVal ipMaquina As String, ByVal ultimo As Boolean)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    Public Sub ComprobanteImpTkt_ELECTRONICOMCREDITO_NVR(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                         ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                         ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                         ByVal diferencia As Object, ByVal numeroCaja As String, ByVal ipDvr As String, ByVal puertoDvr As String, ByVal ipMaquina As String,
                                                         ByVal total As Object, ByVal texto1 As String, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    Public Sub ComprobanteImpTkt_ELECTRONICOCONTADO_NVR(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                        ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                        ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                        ByVal numeroCaja As String, ByVal ipDvr As String, ByVal puertoDvr As String, ByVal ipMaquina As String,
                                                        ByVal total As Object, ByVal texto1 As String, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    Public Sub ImpresionDeEntregaDeMercaderias500Contado(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                         ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                         ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                         ByVal total As Object, ByVal texto1 As String, ByVal texto As String, ByVal otro As Object, ByVal otro2 As Object, ByVal otro3 As Object)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    Public Sub impresionEntregaMercaderiasCredito(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                  ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                  ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                  ByVal total As Object, ByVal texto1 As String, ByVal texto As String, ByVal texto2 As String, ByVal otro As Object, ByVal otro2 As Object)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    ''' <summary>The credit sale's ticket printed before the authority answers (its difference is the credit's).</summary>
    Public Sub ImprimirTiketTmuCredito_temporal(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                ByVal diferencia As Object, ByVal texto As String, Optional ByVal descripcion As String = "")
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    Public Sub ImprimirTiketTmuCredito_Mayorista_temporal(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                          ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                          ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                          ByVal diferencia As Object, ByVal texto As String, ByVal descripcion As String)
        ImprimirTiketTmuCredito_temporal(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, codUsuario, vuelto, totalCobrado, puerto, totalEnvase, nroTimbrado,
                                         fechaValidez, fechaValidezInicio, diferencia, texto, descripcion)
    End Sub

    ''' <summary>The cash sale's ticket printed before the authority answers: the counter's ticket (ImprimirTiketTmu).</summary>
    Public Sub ImprimirTiketTmu_temporal(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                         ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                         ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                         ByVal texto As String, Optional ByVal descripcion As String = "")
        ImprimirTiketTmu(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, codUsuario, vuelto, totalCobrado, puerto, totalEnvase & "", nroTimbrado, fechaValidez,
                         fechaValidezInicio, texto)
    End Sub

    Public Sub ImprimirTiketTmu_MAYORISTA_temporal(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                   ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                                   ByVal totalEnvase As Object, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String,
                                                   ByVal texto As String, ByVal descripcion As String)
        ImprimirTiketTmu_temporal(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, codUsuario, vuelto, totalCobrado, puerto, totalEnvase, nroTimbrado,
                                  fechaValidez, fechaValidezInicio, texto, descripcion)
    End Sub

End Class
End Namespace
