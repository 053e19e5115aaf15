Namespace SentInformes
''' <summary>
''' The reports of the sales screens from VariacionPrecioCantidad to VentasManual: the rows that each
''' prints, with the screen's texts as columns for its header.
''' </summary>
Partial Public Class Informes

    ''' <summary>
    ''' Ventas con Tarjetas de Crédito: the card coupons with which the sales were collected, one row
    ''' a coupon, its amount in the report's currency. The condition uses V (VENTAS), S (SUCURSAL),
    ''' C (CAJA), TU (TURNO) and CL (CLIENTES).
    ''' </summary>
    Public Function infVentaTarjetaCredito(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                           ByVal moneda As Object, ByVal desMoneda As String, ByVal cotizacion As String, ByVal decimales As Integer, ByVal caja As String,
                                           ByVal turnoDesde As String, ByVal turnoHasta As String, ByVal condiciones As String, ByVal codEmpresa As Long) As DataSet
        Return LlenarInforme("VentaTarjetaCredito", "SELECT S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(C.NUMEROCAJA), '') AS NUMEROCAJA, " &
            "RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " &
            "LTRIM(RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(T.DESTARJETA, '')) AS TARJETA, " &
            "RTRIM(ISNULL(CT.NUMTARJETA, '')) AS NUMTARJETA, " & EnMoneda("CT.IMPORTE", "CT") & " AS IMPORTE " &
            "FROM VENTAS V INNER JOIN CAJAFACTURASCOBRADAS CF ON CF.CODVENTA = V.CODVENTA INNER JOIN CAJAINGRESOS I ON I.CODINGRESO = CF.CODINGRESO " &
            "INNER JOIN CAJATARJETAS CT ON CT.CODINGRESO = I.CODINGRESO LEFT JOIN TIPOTARJETA T ON T.CODTARJETA = CT.CODTARJETA " &
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
            "LEFT JOIN CAJA C ON C.NUMCAJA = I.NUMCAJA LEFT JOIN TURNO TU ON TU.CODTURNO = V.CODTURNO " &
            "WHERE V.CODEMPRESA = @EMPRESA " & condiciones & " ORDER BY S.NUMSUCURSAL, TARJETA, V.FECHAVENTA, V.NUMVENTA",
            ConMoneda(moneda, cotizacion, decimales, "MONEDA", desMoneda, "FECHADESDE", fechaDesde, "FECHAHASTA", fechaHasta, "DESDESUCURSAL", sucursalDesde,
                      "HASTASUCURSAL", sucursalHasta, "CAJA", caja, "DESDETURNO", turnoDesde, "HASTATURNO", turnoHasta))
    End Function

    ''' <summary>
    ''' A sale as its screen holds it, before or after it is saved: the header's texts (branch, voucher,
    ''' number, currency, customer, date, vendor, totals) and its lines, laid out as infConsultaPT does it.
    ''' </summary>
    Public Function infConsultaVenta(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Object, ByVal desSucursal As String,
                                     ByVal comprobante As String, ByVal numero As String, ByVal codMoneda As Object, ByVal desMoneda As String, ByVal decimales As Integer,
                                     ByVal lineas As DataTable, ByVal numCliente As String, ByVal cliente As String, ByVal fecha As String, ByVal desComprobante As String,
                                     ByVal vendedor As String, ByVal numMoneda As String, ByVal total1 As String, ByVal total2 As String, ByVal total3 As String,
                                     ByVal total4 As String) As DataSet
        Dim datos As DataSet = infConsultaPT(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, comprobante, numero, codMoneda, desMoneda, decimales, lineas,
                                             numCliente, cliente, fecha, desComprobante, vendedor, numMoneda, total1, total2)
        Dim cabecera As DataTable = datos.Tables("CABECERA")
        For Each columna As String() In {({"NUMPROVEEDOR", "NUMCLIENTE"}), ({"PROVEEDOR", "CLIENTE"}), ({"OBSERVACION", "VENDEDOR"})}
            cabecera.Columns(columna(0)).ColumnName = columna(1)
        Next
        cabecera.Columns.Add("TOTAL3", GetType(String))
        cabecera.Columns.Add("TOTAL4", GetType(String))
        cabecera.Rows(0)("TOTAL3") = total3
        cabecera.Rows(0)("TOTAL4") = total4
        Return datos
    End Function

    ''' <summary>
    ''' The sale's invoice of the telephone stores (Ventas_modifica): a row a line (barcode,
    ''' description, quantity, price, VAT rate, amount, rounded to canDecimales) under the sale's
    ''' number, date and customer, and the units each line sold (SERIES): the equipment's ESN and the
    ''' SIM cards' numbers on lines of those product lines, the TPY ranges on card lines but the
    ''' express top-up product's.
    ''' </summary>
    Public Function ImpfacturaConcel(ByVal codVenta As Object, ByVal canDecimales As Integer, ByVal tarjetas As String, ByVal simcard As String, ByVal esn As String,
                                     ByVal cargaExpres As String) As ArrayList
        Dim lineas As DataTable = LlenarInforme("Factura", "SELECT RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
            "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE, RTRIM(ISNULL(C.RUC, '')) AS RUC, D.CODPRODUCTO, P.CODLINEA, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDADVENTA AS CANTIDAD, ROUND(D.PRECIOVENTABRUTO, @DECIMALES) AS PRECIO, " &
            "D.IVA, ROUND(D.CANTIDADVENTA * D.PRECIOVENTABRUTO, @DECIMALES) AS IMPORTE FROM VENTAS V INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE V.CODVENTA = @VENTA ORDER BY D.LINEANUMERO",
            "@VENTA", Val(codVenta & ""), "@DECIMALES", canDecimales).Tables(0)
        lineas.Columns.Add("SERIES", GetType(String))
        For Each fila As DataRow In lineas.Rows
            Dim linea As Double = Val(fila("CODLINEA") & ""), producto As Double = Val(fila("CODPRODUCTO") & "")
            Dim consulta As String = ""
            If linea = Val(esn) Then
                consulta = "SELECT RTRIM(ESN) FROM EQUIPOSSTOCK WHERE CODVENTA = @VENTA AND CODPRODUCTO = @PRODUCTO ORDER BY ESN"
            ElseIf linea = Val(simcard) Then
                consulta = "SELECT RTRIM(NUMSINCARD) FROM SIMCCARDSTOCK WHERE CODVENTA = @VENTA AND CODPRODUCTO = @PRODUCTO ORDER BY NUMSINCARD"
            ElseIf linea = Val(tarjetas) AndAlso producto <> Val(cargaExpres) Then
                consulta = "SELECT MIN(RTRIM(NUMPTY)) + ' - ' + MAX(RTRIM(NUMPTY)) FROM TPYSTOCK WHERE CODVENTA = @VENTA AND CODPRODUCTO = @PRODUCTO HAVING COUNT(*) > 0"
            End If
            If consulta = "" Then Continue For
            fila("SERIES") = String.Join(", ", LlenarInforme("Series", consulta, "@VENTA", Val(codVenta & ""), "@PRODUCTO", producto).Tables(0).Rows.Cast(Of DataRow).Select(Function(s) s(0) & ""))
        Next
        Return New ArrayList(lineas.DefaultView)
    End Function

    ''' <summary>The cash sale screen's ticket (VentasCaja): ImprimirTicket_NUEVO with no collector, change, port or timbrado handed in (the sale's timbrado is printed).</summary>
    Public Sub ImprimirBoletaVenta(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal canDecimales As Integer, ByVal codEmpresa As Long,
                                   ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, "", canDecimales, codEmpresa, "0", "", "", "", "", texto:=texto)
    End Sub

    ''' <summary>
    ''' The sale-with-collection screen's ticket (VentasCobro): ImprimirTicket_NUEVO with the collector, the change,
    ''' the port and the timbrado that the screen hands in, the branch's point's (DETPC) timbrado and validity
    ''' first. The price list, the user and whether the sale is on credit are not printed.
    ''' </summary>
    Public Sub ImprimirBoletaVenta(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal cobrador As String, ByVal canDecimales As Integer,
                                   ByVal codEmpresa As Long, ByVal lista As String, ByVal vuelto As String, ByVal puerto As String, ByVal nroTimbrado As String,
                                   ByVal timbradoDetpc As String, ByVal fechaValidez As String, ByVal codUsuario As Long, ByVal tipoFactura As Long, ByVal texto As String)
        ImprimirTicket_NUEVO(impresora, codVenta, codSucursal, cobrador, canDecimales, codEmpresa, vuelto, "", puerto, nroTimbrado, fechaValidez, timbradoDetpc, fechaValidez, texto)
    End Sub

    ''' <summary>
    ''' The ticket of what a sale of the warehouse sales screen (VentasLX) sold beyond the stock: the sale's
    ''' number, date and customer, and a line for each product whose quantity was authorized without stock
    ''' (VENTASDETALLE.CANTIDADAUTORIZADA), with that quantity and the one sold, laid out as the tinting
    ''' order's ticket (Reportes.infPresupuestonuevo) lays a document out.
    ''' </summary>
    Public Sub ImprimirTicketStockNegativo(ByVal impresora As String, ByVal codVenta As String)
        Dim cabecera As String = "SELECT RTRIM(E.DESEMPRESA) AS Campo1, RTRIM(S.DESSUCURSAL) AS Campo2, RTRIM(V.NUMVENTA) AS Campo3, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS Campo4, " &
            "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS Campo5, '' AS Campo6, '' AS Campo7, '' AS Campo8, 'STOCK NEGATIVO' AS Campo9, " &
            "0 AS Numero1, 0 AS Numero2, 0 AS Numero3, 0 AS Numero4, 0 AS Numero5 FROM VENTAS V LEFT JOIN EMPRESA E ON E.CODEMPRESA = V.CODEMPRESA " &
            "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE WHERE V.CODVENTA = @CODIGO"
        Dim detalle As String = "SELECT RTRIM(P.CODIGOBARRA) AS Campo1, RTRIM(P.DESPRODUCTO) AS Campo2, D.CANTIDADAUTORIZADA AS Numero1, D.CANTIDADVENTA AS Numero2, 0 AS Numero3, 0 AS Numero4 " &
            "FROM VENTASDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = @CODIGO AND ISNULL(D.CANTIDADAUTORIZADA, 0) > 0 ORDER BY D.LINEANUMERO"
        Dim reporte As New Reportes.infPresupuestonuevo
        reporte.SetDataSource(Comprobante(Esquema(), cabecera, detalle, 0, "", "", CLng(Val(codVenta)), 0))
        reporte.PrintOptions.PrinterName = impresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>The cash sale screen's electronic ticket: the same ticket, which prints the document's CDC.</summary>
    Public Sub ImprimirBoletaVentaElectronica(ByVal impresora As String, ByVal codVenta As Long, ByVal codSucursal As Long, ByVal canDecimales As Integer,
                                              ByVal codEmpresa As Long, ByVal texto As String)
        ImprimirBoletaVenta(impresora, codVenta, codSucursal, canDecimales, codEmpresa, texto)
    End Sub

    ''' <summary>The cash sale screen's self-invoice (impFacturaNuevoFormato2): the sale's invoice as impFacturaNuevoFormato gives it.</summary>
    Public Function impFacturaNuevoFormato2(ByVal esquema As String, ByVal codEmpresa As Long, ByVal desEmpresa As String, ByVal codSucursal As Long,
                                            ByVal desSucursal As String, ByVal codVenta As Long, ByVal canDecimales As Integer) As DataSet
        Return impFacturaNuevoFormato(esquema, codEmpresa, desEmpresa, codSucursal, desSucursal, codVenta, canDecimales)
    End Function

End Class
End Namespace
