Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The reprints of the Reimpresión de Comprobantes screen: the sale's ticket that is not booked
''' (NO_CONTABLE, and the same after a stay) and the self-printed invoice's data.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's ticket, not booked, on the printer: printed as ImprimirTicket_NUEVO prints it,
    ''' with the timbrado and validity handed in and no printer port.
    ''' </summary>
    Public Sub ImprimirTicket_NO_CONTABLE(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                          ByVal codEmpresa As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal nroTimbrado As String,
                                          ByVal fechaValidez As String, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, "", nroTimbrado, fechaValidez, "", "", texto)
    End Sub

    ''' <summary>The ticket of a sale made after a stay (it has a room), printed as any ticket that is not booked.</summary>
    Public Sub ImprimirTicket_NO_CONTABLE_POSTESTADIA(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                                      ByVal codEmpresa As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal nroTimbrado As String,
                                                      ByVal fechaValidez As String, ByVal texto As String)
        ImprimirTicket_NO_CONTABLE(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, nroTimbrado, fechaValidez, texto)
    End Sub

    ''' <summary>
    ''' The self-printed invoice of the sale, as ImpfacturaautoimpresorDE lays it out: the start and
    ''' end of the timbrado's validity are those of this machine's point of issue (DETPC) for the
    ''' voucher type handed in. The collection's id is not printed.
    ''' </summary>
    Public Function impFacturaAutoimpreso(ByVal esquema As String, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codVenta As Long, ByVal canDecimales As Integer,
                                          ByVal idCobro As Integer, ByVal codComprobante As Long, ByVal ipMaquina As String) As DataSet
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim punto As String = "FROM DETPC WHERE CODCOMPROBANTE = @CODIGO AND CODSUCURSAL = @SUCURSAL AND IP = @IP"
        Dim habilitacion As String = Escalar("SELECT CONVERT(VARCHAR(10), MAX(INICIOVALIDEZTIMBRADO), 103) " & punto, codComprobante, "@SUCURSAL", CStr(codSucursal), "@IP", ipMaquina)
        Dim vigencia As String = Escalar("SELECT CONVERT(VARCHAR(10), MAX(VALIDEZ), 103) " & punto, codComprobante, "@SUCURSAL", CStr(codSucursal), "@IP", ipMaquina)
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codVenta, canDecimales, "", habilitacion, vigencia)
    End Function

End Class
End Namespace
