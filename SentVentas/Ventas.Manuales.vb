''' <summary>
''' The sale as the manual sale screen (VentasManuales) hands it in: its list of sales by the
''' voucher types it keeps, its save with the work order, ACR transfer, units and retentions it
''' carries, the change of a cash sale's payment form, and the reprint record of its invoice.
''' </summary>
Partial Public Class Ventas

    ''' <summary>The codes of the company's sales not cancelled (5) whose voucher type (TC) meets the condition the screen gives.</summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal condicion As String) As DataSet
        Return Leer("SELECT V.CODVENTA FROM VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
                    "WHERE V.CODEMPRESA = @EMPRESA AND V.ESTADO <> 5 " & condicion & " ORDER BY V.CODVENTA", "@EMPRESA", codigo_empresa)
    End Function

    ''' <summary>The product's prices in the company with what a price is chosen by (branch, list, currency, customer type), as the manual sale screen suggests one.</summary>
    Public Function PreciosProducto(ByVal codProducto As Long, ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT CODPRODUCTO, ISNULL(CODSUCURSAL, 0) AS CODSUCURSAL, ISNULL(CODLISTA, 0) AS CODLISTA, ISNULL(CODPRIORIDAD, 0) AS CODPRIORIDAD, CODMONEDA, " &
                    "ISNULL(CODTIPOCLIENTE, 0) AS CODTIPOCLIENTE, ISNULL(PRECIOVENTA, 0) AS PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA",
                    "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa).Tables(0)
    End Function

    ''' <summary>
    ''' Saves the manual sale through the full insertar (lines, stock, instalments and collection),
    ''' then the number written on it and its timbrado, the work order and the ACR transfer it
    ''' invoices, the retentions of its collection and the units it sold (TPY cards, equipment, SIM
    ''' cards, now of this sale). Gives the sale's code, 0 when nothing was saved.
    ''' </summary>
    Public Function InsertarNuevoManual(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal numSucursal As String,
                                        ByVal ip As String, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal numVentaTimbrado As String,
                                        ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String,
                                        ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer,
                                        ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal direnvio As String,
                                        ByVal codigo_ip As String, ByVal numCaja As Long, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable,
                                        ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal detTarjeta As DataTable, ByVal detDsn As DataTable, ByVal detSimcard As DataTable,
                                        ByVal dtRetencion As DataTable, ByVal codOT As Long, ByVal rangoTicket As Long, ByVal rangoComprobante As Long, ByVal total As String,
                                        ByVal codTransferencia As Long, ByVal numCelular As String, ByVal codCompro As Integer, ByVal IVA_VENTAS As Integer, ByVal IRE_VENTAS As Integer,
                                        ByVal IRP_RSP_VENTAS As Integer, ByVal NOIMPUTA_VENTAS As Integer, ByVal timbrado As String) As Long
        Dim codVenta As Long = insertar(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, numVentaTimbrado, fechaVenta, cotizacion1, cotizacion2,
                                        total_exenta, total_gravada, total_iva, total_descuento, porcendescuento, codvendedor, estado, tipoVenta, LineasVenta(detalles), detcobranza,
                                        modalidad, codigo_ip, 1, direnvio, ip, codCompro, "0", "0", 0, 0, 0, 0, numSucursal, "0", numSucursal, "", numCaja, vuelto,
                                        dtFormaCobro, dtCheque, dtTarjeta, dtNotaCredito, "0", "1", timbrado, CStr(IVA_VENTAS), CStr(IRE_VENTAS), CStr(IRP_RSP_VENTAS), CStr(NOIMPUTA_VENTAS))
        If codVenta = 0 Then Return 0
        ' A manual invoice keeps the number written on it, within its seller's range (the screen checks it).
        Escribir("UPDATE VENTAS SET NUMVENTA = @NUMERO, NUMVENTATIMBRADO = @TIMBRADA, NROTIMBRADO = ISNULL(NULLIF(@TIMBRADO, ''), NROTIMBRADO) WHERE CODVENTA = @VENTA",
                 "@NUMERO", numVenta, "@TIMBRADA", numVentaTimbrado, "@TIMBRADO", If(timbrado, ""), "@VENTA", codVenta)
        If codOT > 0 Then Escribir("INSERT INTO VENTASOT (CODVENTA, CODOT) VALUES (@VENTA, @OT)", "@VENTA", codVenta, "@OT", codOT)
        If codTransferencia > 0 Then Escribir("INSERT INTO VENTASASR (CODVENTA, CODTRANSFERENCIA) VALUES (@VENTA, @ASR)", "@VENTA", codVenta, "@ASR", codTransferencia)
        If dtRetencion IsNot Nothing Then
            For Each retencion As DataRow In dtRetencion.Rows
                Escribir("INSERT INTO VENTASRETENCION (CODVENTA, CODFORMACOBRO, NUMRETENCION, FECHARETENCION) VALUES (@VENTA, @LINEA, @NUMERO, @FECHA)",
                         "@VENTA", codVenta, "@LINEA", Val(retencion("Linea") & ""), "@NUMERO", retencion("Numero") & "", "@FECHA", retencion("FechaRet") & "")
            Next
        End If
        For Each rango As DataRow In If(detTarjeta, New DataTable).Rows
            Escribir("UPDATE TPYSTOCK SET CODVENTA = @VENTA WHERE CODPRODUCTO = @PRODUCTO AND RTRIM(NUMPTY) BETWEEN @DESDE AND @HASTA",
                     "@VENTA", codVenta, "@PRODUCTO", Val(rango("CodProducto") & ""), "@DESDE", (rango("DesdeCodigo") & "").Trim, "@HASTA", (rango("HastaCodigo") & "").Trim)
        Next
        For Each equipo As DataRow In If(detDsn, New DataTable).Rows
            Escribir("UPDATE EQUIPOSSTOCK SET CODVENTA = @VENTA WHERE CODEQUIPO = @UNIDAD", "@VENTA", codVenta, "@UNIDAD", Val(equipo("CodDsn") & ""))
        Next
        For Each simcard As DataRow In If(detSimcard, New DataTable).Rows
            Escribir("UPDATE SIMCCARDSTOCK SET CODVENTA = @VENTA WHERE CODSIMCARD = @UNIDAD", "@VENTA", codVenta, "@UNIDAD", Val(simcard("CodSimcard") & ""))
        Next
        Return codVenta
    End Function

    ''' <summary>
    ''' The payment form of a saved cash sale changed (MODIFICAR_CABECERA with the sale's own
    ''' customer): -1 when it was changed, 0 when not.
    ''' </summary>
    Public Function Modificar(ByVal cod_venta As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal detcobranza As DataTable,
                              ByRef formasCobro As DataTable, ByRef cheques As DataTable, ByVal tarjetas As DataTable, ByVal notasCredito As DataTable, ByVal modalidad As String,
                              ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal codMoneda As Long, ByVal vuelto As String, ByVal numCaja As Long) As Long
        Dim cliente As DataTable = Leer("SELECT CODCLIENTE FROM VENTAS WHERE CODVENTA = @VENTA", "@VENTA", cod_venta).Tables(0)
        If cliente.Rows.Count = 0 Then Return 0
        Return If(MODIFICAR_CABECERA(cod_venta, codUsuario, codEmpresa, codSucursal, detcobranza, formasCobro, cheques, tarjetas, notasCredito, modalidad, codComprobante,
                                     numVenta, fechaVenta.ToString("dd/MM/yyyy"), cotizacion1, cotizacion2, codMoneda, vuelto, numCaja, CLng(Val(cliente.Rows(0)(0) & ""))), -1, 0)
    End Function

    ''' <summary>A money transfer's sale changed as Modificar does, with its address (DIRENVIO).</summary>
    Public Function MODIFICAR_GIROS(ByVal cod_venta As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal detcobranza As DataTable,
                                    ByRef formasCobro As DataTable, ByRef cheques As DataTable, ByVal tarjetas As DataTable, ByVal notasCredito As DataTable, ByVal modalidad As String,
                                    ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                    ByVal codMoneda As Long, ByVal vuelto As String, ByVal numCaja As Long, ByVal direnvio As String) As Long
        Dim resultado As Long = Modificar(cod_venta, codUsuario, codEmpresa, codSucursal, detcobranza, formasCobro, cheques, tarjetas, notasCredito, modalidad, codComprobante,
                                          numVenta, fechaVenta, cotizacion1, cotizacion2, codMoneda, vuelto, numCaja)
        If resultado = -1 Then Escribir("UPDATE VENTAS SET DIRENVIO = @DIRECCION WHERE CODVENTA = @VENTA", "@DIRECCION", direnvio, "@VENTA", cod_venta)
        Return resultado
    End Function

    ''' <summary>A print of the sale's invoice recorded (enabled for another print until Deshabilitar_Reimpresion): -1 when recorded.</summary>
    Public Function Insertar_reimpresion_venta(ByVal codVenta As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                                               ByVal codComprobante As Integer, ByVal numero As String) As Long
        Return Registrar("VENTASREIMPRESION", codVenta, codUsuario, codEmpresa, codSucursal, codComprobante, numero)
    End Function

    ''' <summary>The sale's printed invoice no longer enabled for another print, by the user who printed it.</summary>
    Public Sub Deshabilitar_Reimpresion(ByVal codVenta As Long, ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codEmpresa As Long, ByVal codUsuario As Long)
        Escribir("UPDATE VENTASREIMPRESION SET HABILITADA = 0, CODUSUARIO = @USUARIO WHERE CODVENTA = @VENTA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE " &
                 "AND CODEMPRESA = @EMPRESA", "@USUARIO", codUsuario, "@VENTA", codVenta, "@SUCURSAL", codSucursal, "@COMPROBANTE", codComprobante, "@EMPRESA", codEmpresa)
    End Sub

End Class
