Namespace SentInformes
''' <summary>
''' The printouts of the counter sales screens (VentasMinoristas, VentasMinoristas2,
''' VentasMinoristas2015, VentasMinoristasCaja, VentasSalon): the sale's ticket voucher and invoice
''' in the invoice's layout, and its ticket on the ticket printer.
''' </summary>
Partial Public Class Informes

    ''' <summary>The sale's ticket voucher (boleta): the invoice of ImpFactura2 with the amount in words.</summary>
    Public Function ImpBoletaVenta(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean) As DataSet
        Return ImpFactura2(codVenta, canDecimales, letras, original, 1)
    End Function

    ''' <summary>The counter sale's ticket voucher, as ImpBoletaVenta.</summary>
    Public Function ImpBoletaMinorista(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean) As DataSet
        Return ImpBoletaVenta(codVenta, canDecimales, letras, original)
    End Function

    ''' <summary>
    ''' The sale's invoice: ImpFactura2 with the amount in words. The weight, price type, branch
    ''' and machine the screen hands in are not printed.
    ''' </summary>
    Public Function ImpFacturaVenta(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean, ByVal pesoTotal As String,
                                    ByVal tipoPrecio As Integer, ByVal codSucursalPertenece As Object, ByVal ipMaquina As String) As DataSet
        Return ImpFactura2(codVenta, canDecimales, letras, original, 1)
    End Function

    ''' <summary>The invoice of a sale with containers, as ImpFacturaVenta; the containers' total is not printed.</summary>
    Public Function ImpFacturaVentaMinorista(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean, ByVal totalEnvase As String,
                                             ByVal pesoTotal As String, ByVal tipoPrecio As Integer, ByVal codSucursalPertenece As Object, ByVal ipMaquina As String) As DataSet
        Return ImpFacturaVenta(codVenta, canDecimales, letras, original, pesoTotal, tipoPrecio, codSucursalPertenece, ipMaquina)
    End Function

    ''' <summary>
    ''' The sale's ticket on the ticket printer (ImprimirTicket_NUEVO) with the collector, change,
    ''' amount collected, port, timbrado and its validity; the user and containers' total are not printed.
    ''' </summary>
    Public Sub ImprimirTiketTmu(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String,
                                ByVal totalEnvase As String, ByVal nroTimbrado As String, ByVal fechaValidez As String, ByVal fechaValidezInicio As String, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, totalCobrado, puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

    ''' <summary>
    ''' The sale's invoice of the net and Tigre sales screens: ImpFactura2 (the sale's invoice with the
    ''' amount in words); the layout's file and the copy flag the screen hands in are not used.
    ''' </summary>
    Public Function ImpfacturaNUEVO(ByVal rutaEsquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                    ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Object) As DataSet
        Return ImpFactura2(codVenta, canDecimales, letras, True, 1)
    End Function

    ''' <summary>The net sale's invoice, as ImpfacturaNUEVO.</summary>
    Public Function ImpfacturaPelrevikNETO(ByVal rutaEsquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                           ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Object) As DataSet
        Return ImpfacturaNUEVO(rutaEsquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales, letras, original)
    End Function

    ''' <summary>
    ''' The self-printed invoice: ImpfacturaautoimpresorDE with the timbrado, its start and end of
    ''' validity and the copy number the screen prints.
    ''' </summary>
    Public Function Impfacturaautoimpresorfinal2(ByVal rutaEsquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                                 ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Object, ByVal timbrado As String,
                                                 ByVal habTimbrado As String, ByVal inicioVigencia As String, ByVal finVigencia As String, ByVal copia As Integer, ByVal texto As String) As DataSet
        Return ImpfacturaautoimpresorDE(Esquema(), codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales, timbrado, inicioVigencia, finVigencia, "COPIA " & copia)
    End Function

End Class
End Namespace
