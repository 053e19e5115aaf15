Namespace SentInformes
Partial Public Class Informes

    ''' <summary>The authority's reasons (MOTIVOEMISION) of the company, for the Motivo screen's list.</summary>
    Public Function infMotivo(ByVal tipo As Integer, ByVal titulo As String) As DataSet
        Return ListadoTabla("MOTIVOEMISION", "MOTIVOEMISION", Orden(tipo, "MOTIVOEMISION"), titulo)
    End Function

    ''' <summary>The manual sale's invoice (impFactura): the sale's lines with their units, as ImpfacturaConcel reads them.</summary>
    Public Function ImpfacturaFenlazo(ByVal codVenta As Object, ByVal canDecimales As Integer, ByVal tarjetas As String, ByVal simcard As String, ByVal esn As String,
                                      ByVal cargaExpres As String) As ArrayList
        Return ImpfacturaConcel(codVenta, canDecimales, tarjetas, simcard, esn, cargaExpres)
    End Function

    ''' <summary>The same invoice for the impFacturaTorvelix layout.</summary>
    Public Function ImpfacturaTorvelix(ByVal codVenta As Object, ByVal canDecimales As Integer, ByVal tarjetas As String, ByVal simcard As String, ByVal esn As String,
                                       ByVal cargaExpres As String) As ArrayList
        Return ImpfacturaConcel(codVenta, canDecimales, tarjetas, simcard, esn, cargaExpres)
    End Function

    ''' <summary>
    ''' A money transfer's ticket: the sale's ticket (ImprimirTicket_NUEVO) with the data of the two
    ''' parties that the screen asked for (sender and beneficiary), the address and the text, each
    ''' given one on a line of the ticket's text.
    ''' </summary>
    Public Sub ImprimirBoletaGiros(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                   ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                   Optional ByVal ipMaquina As String = "", Optional ByVal dato1 As String = "", Optional ByVal dato2 As String = "", Optional ByVal dato3 As String = "",
                                   Optional ByVal dato4 As String = "", Optional ByVal dato5 As String = "", Optional ByVal dato6 As String = "", Optional ByVal dato7 As String = "",
                                   Optional ByVal dato8 As String = "", Optional ByVal direccion As String = "", Optional ByVal texto As String = "")
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, "", puerto, nroTimbrado, fechaValidez,
                             texto:=String.Join(vbCrLf, {dato1, dato2, dato3, dato4, dato5, dato6, dato7, dato8, direccion, texto}.Where(Function(d) Not String.IsNullOrWhiteSpace(d))))
    End Sub

    ''' <summary>The receipt of a money transfer paid out: the ticket with the beneficiary's data only.</summary>
    Public Sub ImprimirBoletaGirosRecibo(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                         ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                         Optional ByVal ipMaquina As String = "", Optional ByVal dato1 As String = "", Optional ByVal dato2 As String = "", Optional ByVal dato3 As String = "",
                                         Optional ByVal dato4 As String = "", Optional ByVal direccion As String = "", Optional ByVal texto As String = "")
        ImprimirBoletaGiros(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, puerto, nroTimbrado, fechaValidez, ipMaquina,
                            dato1, dato2, dato3, dato4, direccion:=direccion, texto:=texto)
    End Sub

End Class
End Namespace
