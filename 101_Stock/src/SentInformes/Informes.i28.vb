Namespace SentInformes
''' <summary>
''' The reports of the screens from VentasMarcasCliente to the end of V: the sale's invoice and
''' ticket of VentasOrdenes and the listings of the V report screens.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's invoice (impFACTURACION): ImpfacturaautoimpresorDE's layout for the company and
    ''' branch of the sale. The amount in words (letras) and the copy come from the screen.
    ''' </summary>
    Public Function ImpFactura2(ByVal codVenta As Long, ByVal canDecimales As Integer, ByVal letras As String, ByVal original As Boolean, ByVal copia As Integer) As DataSet
        Dim codEmpresa As Long = CLng(Val(Escalar("SELECT CODEMPRESA FROM VENTAS WHERE CODVENTA = @CODIGO", codVenta)))
        Dim codSucursal As Long = CLng(Val(Escalar("SELECT CODSUCURSAL FROM VENTAS WHERE CODVENTA = @CODIGO", codVenta)))
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim ds As DataSet = ImpfacturaautoimpresorDE(Esquema(), codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codVenta, canDecimales,
                                                     copia:=If(original, "ORIGINAL", "COPIA " & copia))
        Dim cabecera As DataTable = ds.Tables("Cabecera")
        If Not cabecera.Columns.Contains("LETRAS") Then cabecera.Columns.Add("LETRAS", GetType(String))
        For Each fila As DataRow In cabecera.Rows
            fila("LETRAS") = If(letras, "")
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Prints the sale's ticket (the vouchers of the ticket range): ImprimirTicket_NUEVO with the
    ''' collector, the change, the port, the timbrado and its validity that the screen hands in.
    ''' The machine's address, the voucher type and the text are not printed.
    ''' </summary>
    Public Sub ImprimirBoletaVenta(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                   ByVal codEmpresa As Long, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String, ByVal fechaValidez As String,
                                   ByVal ipMaquina As String, ByVal tipo As String, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, "", puerto, nroTimbrado, fechaValidez, texto:=texto)
    End Sub

End Class
End Namespace
