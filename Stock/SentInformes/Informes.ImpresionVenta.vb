Imports System.Data.SqlClient

Namespace SentInformes
''' <summary>
''' The printed copies of a sale that the sales screen (Ventas) prints: its delivery note, its invoice
''' and its ticket, laid out as the other documents (Cabecera and Detalle).
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' The sale's delivery note (impNotaRemision): Cabecera holds company, branch, the sale's number
    ''' and date, customer, RUC and address (Campo1-7); Detalle a row a line: code and description
    ''' (Campo1-2) and the quantity sent (Numero1).
    ''' </summary>
    Public Function ImpNotaRemision(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                    ByVal codVenta As Long, ByVal canDecimales As Integer) As DataSet
        Dim cabecera As String = "SELECT @EMPRESADES AS Campo1, RTRIM(ISNULL(S.DESSUCURSAL, '')) AS Campo2, RTRIM(V.NUMVENTA) AS Campo3, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS Campo4, " &
              "RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS Campo5, RTRIM(ISNULL(C.RUC, '')) AS Campo6, RTRIM(ISNULL(C.DIRECCION, '')) AS Campo7 " &
              "FROM VENTAS V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL WHERE V.CODVENTA = @CODIGO"
        Dim detalle As String = "SELECT RTRIM(ISNULL(P.CODIGOBARRA, '')) AS Campo1, RTRIM(ISNULL(P.DESPRODUCTO, '')) AS Campo2, ROUND(D.CANTIDADVENTA, @DECIMALES) AS Numero1 " &
              "FROM VENTASDETALLE D LEFT JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = @CODIGO ORDER BY D.LINEANUMERO"
        Return Comprobante(esquema, cabecera, detalle, codEmpresa, desEmpresa, "", codVenta, canDecimales)
    End Function

    ''' <summary>The same delivery note, for the company of the sale.</summary>
    Public Function ImpNotaRemisionLegal(ByVal esquema As String, ByVal codVenta As Long, ByVal canDecimales As Integer) As DataSet
        Dim codEmpresa As Long = CLng(Val(Escalar("SELECT CODEMPRESA FROM VENTAS WHERE CODVENTA = @CODIGO", codVenta)))
        Return ImpNotaRemision(esquema, codEmpresa, Empresa(codEmpresa), 0, codVenta, canDecimales)
    End Function

    ''' <summary>The sale's invoice (impFacturaUltimoNuevo), as ImpfacturaautoimpresorDE lays it out.</summary>
    Public Function ImpFacturaUltimoNuevo(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                          ByVal codVenta As Long, ByVal canDecimales As Integer) As DataSet
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Return ImpfacturaautoimpresorDE(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales)
    End Function

    ''' <summary>
    ''' Prints the sale's ticket on the printer: the invoice of ImpfacturaautoimpresorDE with the
    ''' timbrado of the point of issue (else the sale's), the validity and the collector handed in.
    ''' The change, the amount collected and the printer's port are not printed.
    ''' </summary>
    Public Sub ImprimirTicket_NUEVO(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                    ByVal codEmpresa As Long, ByVal vuelto As String, ByVal totalCobrado As String, ByVal puerto As String, ByVal nroTimbrado As String,
                                    ByVal fechaValidez As String, Optional ByVal timbradoDetpc As String = "", Optional ByVal validez As String = "", Optional ByVal texto As String = "")
        Dim desSucursal As String = Escalar("SELECT RTRIM(DESSUCURSAL) FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO", codSucursal)
        Dim ds As DataSet = ImpfacturaautoimpresorDE(Esquema(), codEmpresa, Empresa(codEmpresa), codSucursal, desSucursal, codVenta, canDecimales,
                                                     If(timbradoDetpc <> "", timbradoDetpc, nroTimbrado), "", If(validez <> "", validez, fechaValidez), "", cobrador)
        Dim reporte As New Reportes.ImpFacturaElectronica
        reporte.SetDataSource(ds)
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>The sale printed as an order (impPedido) and as a draft (infFacturaBorrador): its invoice's data.</summary>
    Public Function ImpPedido(ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                              ByVal codVenta As Long, ByVal canDecimales As Integer) As DataSet
        Return ImpfacturaautoimpresorDE(Esquema(), codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales)
    End Function

    Public Function impFacturaBorrador(ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long, ByVal desSucursal As String,
                                       ByVal codVenta As Long, ByVal canDecimales As Integer) As DataSet
        Return ImpPedido(codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales)
    End Function

End Class
End Namespace
