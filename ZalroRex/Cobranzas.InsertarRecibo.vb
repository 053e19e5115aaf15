' Records one collection receipt in a single SQL Server transaction and returns its new
' CODCOBRANZA code, or 0 after an error. The code is reserved first, then every row of
' detFormaCobro is written to COBRANZAS, and the amounts in DetFactura are applied to sale
' instalments or CodPagare instalments. Checks, cards, credit notes and DEFINIDOS rows follow
' under the same code. One command object bound to the transaction runs every statement, so each
' step resets its SQL text and parameters. Any exception inside the Try shows a message and rolls
' the named transaction back, and the connection from ser.Abrir goes back through ser.Cerrar.
Imports System.Data.SqlClient
Partial Public Class Cobranzas
#Region "METODOS PUBLICOS"

#Region "RECIBOS"
    ''' <summary>
    ''' Amount and rate strings in the detail tables are expected with dots as thousands separators
    ''' and a comma as the decimal mark, for example "1.234,50". Each one is rewritten to "1234.50"
    ''' before it is sent. ImporteRecibo is the exception, because it goes through CDec and the
    ''' current culture.
    ''' </summary>
    Public Function Insertar_Recibo(ByVal CodUsuario As Long, ByVal CodSucursal As Long, ByVal CodEmpresa As Long,
                                    ByVal CodComprobante As Long, ByVal NumComprobante As String, ByVal TipoCobro As String,
                                    ByVal FechaCobro As String, ByVal TotalDescuento As Decimal,
                                    ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String, ByVal Cotizacion2MR As String,
                                    ByVal CodCliente As Long, ByVal CodCobrador As Long, ByVal detFormaCobro As DataTable,
                                    ByVal DetFactura As DataTable, ByVal DetCheque As DataTable,
                                    ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable,
                                    ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal Vuelto As Decimal, ByVal FechaProceso As String, ByVal ImporteRecibo As String) As Long
        ' CodMonedaN holds the currency of the current row and is written as CODMONEDA in the
        ' FACTURAAFECTADA and FACTURAAFECTADA2 inserts.
        Dim CodCobranza, contFilas, ValorNumerico, CodMonedaN, MaxCodigoAfectada, MaxCodigoDefinido As Long
        Dim contFac As Integer
        cnn = New SqlConnection
        ' CreateCommand and BeginTransaction are called on this connection straight away, so
        ' ser.Abrir has to return it already open.
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' Start a local transaction.
        Dim tx As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        ' SqlClient rejects a command on a connection with a pending local transaction unless the
        ' command's Transaction is set, so every statement below depends on this assignment.
        cmd.Transaction = tx
        ' The receipt number is the current maximum plus one, read inside the transaction with the
        ' range held until commit. If that result is zero it is raised to 1.
        cmd.CommandText = "SELECT ISNULL(MAX(CODCOBRANZA),0) FROM COBRANZAS WITH (UPDLOCK, HOLDLOCK)"
        ' For example, with codes up to 41 stored this gives 42. An empty table gives ISNULL 0
        ' plus 1, which is 1.
        CodCobranza = CLng(cmd.ExecuteScalar()) + 1
        If CodCobranza = 0 Then CodCobranza = 1
        ' A failure while opening the connection, starting the transaction or reading the maximum
        ' happens before this Try, so it reaches the caller without the rollback or ser.Cerrar
        ' below.
        Try
            Dim importeEntregado, entregado, TotalImporte, importe_recibo, ImporteMonedaPrincipalFactura, ImporteMonedaPrincipalEntregado, vuelto_MR, Total_MR As Decimal
            Dim tipo, Tentregado As String
            Dim CodForCobro As Long
            Dim DecimalPrincipal, canDecimales As Integer, CotizacionDia As Decimal
            Dim Seteado As Integer
            ' importe_recibo is stored in IMPORTERECIBO on every new COBRANZAS row of this
            ' receipt.
            importe_recibo = CDec(ImporteRecibo)
            ' TipoCobro is a string compared with vbFalse, whose value is 0, so a text such as "0"
            ' takes this branch. Here the whole receipt amount counts as delivered and becomes the
            ' SALDORECIBO text. Otherwise both values start at zero.
            If TipoCobro = vbFalse Then
                TotalImporte = CDec(ImporteRecibo)
                Tentregado = ImporteRecibo
            Else
                TotalImporte = 0
                Tentregado = CStr(0)
            End If
            ' The two replacements turn "1.234,50" into "1234,50" and then into "1234.50", a
            ' dot-decimal text that is sent as @SaldoRecibo.
            Tentregado = Tentregado.Replace(".", "")
            Tentregado = Tentregado.Replace(",", ".")
            ' Only flag is used further on. It becomes 1 when an instalment absorbs less than its
            ' entered amount, or when a zero-amount row stops the invoice loop.
            Dim Num_GCobro_Form, Num_Factura, num_pagare, flag As Integer
            Num_Factura = 0
            Num_GCobro_Form = 0
            num_pagare = 0
            flag = 0
            ' The invoice section is nested inside this If, so when detFormaCobro has no rows no
            ' instalment balance is changed either.
            If detFormaCobro.Rows.Count > 0 Then
                For cont As Integer = 0 To detFormaCobro.Rows.Count - 1
                    Dim importe As String = detFormaCobro.Rows(cont).Item("importe")
                    CodMonedaN = CInt(detFormaCobro.Rows(cont).Item("CodMoneda"))
                    ' Checks whether this receipt already has a row for the same currency and
                    ' payment type within the company. That decides between an insert and an
                    ' update below.
                    sql = "select isnull(CODCOBRANZA,0) as existe from COBRANZAS where " &
                         "CODCOBRANZA = " & CStr(CodCobranza) & " and MON_CODMONEDA = @CodMoneda" &
                         " and CODFORCOBRO = @CodTipoCobro" &
                         " AND CODEMPRESA = " & CodEmpresa & ""
                    cmd.CommandText = sql
                    ' The same command carries the previous statement's parameters, so they are
                    ' cleared before the new ones are added.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(cont).Item("CodMoneda"))
                    cmd.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(cont).Item("CodTipoCobro"))
                    dr = cmd.ExecuteReader
                    Dim NToM As Integer = 0 ' En caso de que la moneda en la cual paga el cliente no exista en el recibo sera NToM = 1
                    ' If the pair is not stored yet, Read finds no row and reading existe throws.
                    ' The empty Catch swallows that, NToM stays 0 and the row is inserted. A found
                    ' row returns its nonzero code, so NToM becomes 1 and the update path runs.
                    Try
                        dr.Read()
                        If dr.Item("existe") = 0 Then
                            NToM = 0
                        Else
                            NToM = 1
                        End If
                    Catch
                    Finally
                        dr.Close()
                    End Try
                    ' After the loop this holds the last row's payment type, and that one value is
                    ' written as CODFORCOBRO on every FACTURAAFECTADA and FACTURAAFECTADA2 row.
                    CodForCobro = CLng(detFormaCobro.Rows(cont).Item("CodTipoCobro"))
                    ' The amount is normalised the same way as Tentregado, and so are both rates
                    ' below. For example, "2.500,75" becomes "2500.75".
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    Dim cotizacion1 As String = detFormaCobro.Rows(cont).Item("cotizacion1")
                    Dim cotizacion2 As String = detFormaCobro.Rows(cont).Item("cotizacion2")
                    cotizacion1 = cotizacion1.Replace(".", "")
                    cotizacion1 = cotizacion1.Replace(",", ".")
                    cotizacion2 = cotizacion2.Replace(".", "")
                    cotizacion2 = cotizacion2.Replace(",", ".")
                    'grabar en la tabla cobranzas.
                    If NToM = 0 Then 'Guardo en la tabla cobranza
                        sql = ""
                        ' IMPORTECOBRO and SALDOCOBRO both start at the row amount. MON_CODMONEDA
                        ' and CODMONEDA both receive the row's currency, MONEDARECIBO receives
                        ' CodMonedaCobro, and FECGRA takes the server time.
                        sql = "INSERT INTO COBRANZAS(CODCOBRANZA, MON_CODMONEDA, CODFORCOBRO, CODCOMPROBANTE, NUMCOMPROBANTE, " &
                            "TIPCOBRO,  IMPORTECOBRO, SALDOCOBRO,FECHACOBRO, TOTALDESCUENTO, COTIZACION1, COTIZACION2, COTIZACION1MR, COTIZACION2MR, " &
                            "CODCLIENTE, CODCOBRADOR, MONEDARECIBO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODMONEDA, FECGRA, VUELTOMR, FECHAPROCESO, IMPORTERECIBO, SALDORECIBO) " &
                            "VALUES(" & CodCobranza & ", @CodMoneda, @CodTipoCobro, " & " " & CodComprobante & ", @NumComprobante, @TipoCobro, @Importe, @Importe, " &
                            "@FechaCobro, " & " @TotalDescuento, @Cotizacion1, @Cotizacion2, @Cotizacion1MR , @Cotizacion2MR , " & " " & CodCliente & ", " & CodCobrador & ", " & CodMonedaCobro & ", " & CodUsuario & "," & CodEmpresa & "," & CodSucursal & ", " &
                            " @CodMoneda, GETDATE(), @Vuelto, @FechaProceso, @ImporteRecibo, @SaldoRecibo)"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(cont).Item("CODMONEDA"))
                        cmd.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(cont).Item("CODTIPOCOBRO"))
                        cmd.Parameters.AddWithValue("@Importe", importe)
                        cmd.Parameters.AddWithValue("@Cotizacion1", cotizacion1)
                        cmd.Parameters.AddWithValue("@Cotizacion2", cotizacion2)
                        cmd.Parameters.AddWithValue("@ImporteRecibo", importe_recibo)
                        cmd.Parameters.AddWithValue("@TotalDescuento", TotalDescuento)
                        cmd.Parameters.AddWithValue("@Vuelto", Vuelto)
                        ' SALDORECIBO gets the normalised delivered text: the full receipt amount
                        ' when TipoCobro matched vbFalse, otherwise "0".
                        cmd.Parameters.AddWithValue("@SaldoRecibo", Tentregado)
                        ' Each optional string becomes "" when it is Nothing. A parameter whose
                        ' value is Nothing is not supplied to the server, and the INSERT would
                        ' fail for the missing parameter.
                        cmd.Parameters.AddWithValue("@NumComprobante", If(NumComprobante, ""))
                        cmd.Parameters.AddWithValue("@TipoCobro", If(TipoCobro, ""))
                        cmd.Parameters.AddWithValue("@FechaCobro", If(FechaCobro, ""))
                        cmd.Parameters.AddWithValue("@Cotizacion1MR", If(Cotizacion1MR, ""))
                        cmd.Parameters.AddWithValue("@Cotizacion2MR", If(Cotizacion2MR, ""))
                        cmd.Parameters.AddWithValue("@FechaProceso", If(FechaProceso, ""))
                        cmd.ExecuteNonQuery()
                    Else
                        'Hago update en cobranza si ya existe la moneda para el recibo.
                        sql = ""
                        ' A repeated currency and payment-type pair adds to the stored row instead
                        ' of creating a second one. For example, 100 already stored plus a new row
                        ' of 50 leaves both IMPORTECOBRO and SALDOCOBRO at 150.
                        sql = "UPDATE COBRANZAS SET IMPORTECOBRO = IMPORTECOBRO + @Importe, " &
                              "SALDOCOBRO = SALDOCOBRO + @Importe WHERE CODCOBRANZA = " & CodCobranza & " and MON_CODMONEDA = " &
                              "@CodMoneda and CODFORCOBRO = @CodTipoCobro AND CODEMPRESA = " & CodEmpresa & ""
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@Importe", importe)
                        cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(cont).Item("CodMoneda"))
                        cmd.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(cont).Item("CodTipoCobro"))
                        cmd.ExecuteNonQuery()
                    End If
                    DecimalPrincipal = CInt(detFormaCobro.Rows(cont).Item("DecimalMonedaPrincipal"))
                Next
                If DetFactura.Rows.Count > 0 Then
                    If flag <> 0 Then
                        If Num_GCobro_Form > 0 Then
                            Num_GCobro_Form = Num_GCobro_Form - 1
                        End If
                    End If
                    For contFac = 0 To DetFactura.Rows.Count - 1
                        ' impRecibo is the amount entered for this instalment and is reloaded on
                        ' each pass, so a leftover from one row is never carried to the next.
                        importeEntregado = DetFactura.Rows(contFac).Item("impRecibo")
                        Num_GCobro_Form = contFac
                        ' A row with zero or negative impRecibo ends the loop at the Else below,
                        ' and the rows after it are not applied.
                        If importeEntregado > 0 Then
                            flag = 0
                            CodMonedaN = DetFactura.Rows(contFac).Item("CODMONEDA")
                            Dim cotizacionD As Decimal = DetFactura.Rows(contFac).Item("COTIZACIONDEBITO")
                            Dim TotalM As Decimal = DetFactura.Rows(contFac).Item("Importe")
                            Dim SaldoM As Decimal = DetFactura.Rows(contFac).Item("SALDOMONEDAPRINCIPAL")
                            'MON_CODMONEDA = codigo de moneda del comprobante
                            'CODMONEDA = codigo de la moneda por donde estoy pagando.
                            Dim CodCuota As Long = DetFactura.Rows(contFac).Item("CUOTA")
                            CotizacionDia = DetFactura.Rows(contFac).Item("CotizacionDia")
                            canDecimales = DetFactura.Rows(contFac).Item("CantidadDecimales")
                            ' The amount applied is the smaller of the pending Importe and the
                            ' entered amount. For example, Importe 300 with 500 entered applies
                            ' 300, leaves 200 and sets flag to 1. Importe 300 with 120 entered
                            ' applies 120. When the two are equal, the full 300 is applied.
                            If TotalM > 0 Then
                                entregado = TotalM
                                If entregado > importeEntregado Then
                                    entregado = importeEntregado
                                    importeEntregado = 0
                                ElseIf entregado < importeEntregado Then
                                    importeEntregado = importeEntregado - entregado
                                    flag = 1
                                End If
                                TotalImporte = entregado
                                If flag = 1 Then
                                    If TotalM < TotalImporte Then
                                        TotalImporte = TotalM
                                        entregado = TotalM
                                    End If
                                End If
                                Dim CodAfectada As Long
                                Dim CodAfectada2 As Long
                                Dim cod_moneda As String = DetFactura.Rows(contFac).Item("CodMoneda")
                                ' CStr formats with the current culture. In a comma-decimal
                                ' culture, 120,5 becomes "120,5" and then "120.5", the form the
                                ' SQL parameters use.
                                Dim ImporteT As String = CStr(TotalImporte)
                                Dim cantidad As String = CStr(entregado)
                                Dim totalImporte2 As String = CStr(TotalImporte)
                                Dim importe2 As String = CStr(entregado)
                                totalImporte2 = totalImporte2.Replace(".", "")
                                totalImporte2 = totalImporte2.Replace(",", ".")
                                importe2 = importe2.Replace(".", "")
                                importe2 = importe2.Replace(",", ".")
                                ' A CodPagare of 0 marks a sale instalment, which is recorded in
                                ' FACTURAAFECTADA and FACTURACOBRAR. Any other value records the
                                ' payment in FACTURAAFECTADA2, PAGARECUOTAS and PAGARE.
                                If DetFactura.Rows(contFac).Item("CodPagare") = 0 Then
                                    sql = ""
                                    ' The new CODAFECTADA is the table maximum plus one. On an
                                    ' empty table MAX is NULL and adding 1 throws inside the Try,
                                    ' so CodAfectada is not assigned there and a zero value is
                                    ' raised to 1 in Finally.
                                    sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA"
                                    cmd.CommandText = sql
                                    dr = cmd.ExecuteReader
                                    Try
                                        dr.Read()
                                        CodAfectada = dr.Item("MAXAFECTADA") + 1
                                    Catch
                                    Finally
                                        dr.Close()
                                        If CodAfectada = 0 Then CodAfectada = 1
                                    End Try
                                    sql = ""
                                    ' Links the receipt to the sale instalment with the applied
                                    ' amount. The currency comes from the invoice row and the
                                    ' payment type from the last detFormaCobro row.
                                    sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, CODVENTA, CODNUMEROCUOTA, " &
                                          "CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                          "VALUES(" & CodAfectada & ", " & CodCobranza & ", @CodVenta, @Cuota, " &
                                          "" & CodMonedaN & ", " & CodForCobro & ", @Importe, " & CodUsuario & ", " & CodEmpresa & ", " & "Getdate())"
                                    cmd.CommandText = sql
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(contFac).Item("Codventa"))
                                    cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(contFac).Item("Cuota"))
                                    cmd.Parameters.AddWithValue("@Importe", totalImporte2)
                                    cmd.ExecuteNonQuery()
                                    sql = ""
                                    ' Lowers the instalment balance by the same applied amount,
                                    ' for example 300 minus 120 leaves 180.
                                    sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA- @Importe" &
                                            " WHERE CODVENTA = @CodVenta AND CODNUMEROCUOTA = @Cuota "
                                    cmd.CommandText = sql
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@Importe", importe2)
                                    cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(contFac).Item("Codventa"))
                                    cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(contFac).Item("Cuota"))
                                    cmd.ExecuteNonQuery()
                                    ' The pending Importe in the caller's DataTable is reduced by
                                    ' the applied amount, for example 300 to 180. A later rollback
                                    ' does not undo this change.
                                    DetFactura.Rows(contFac).Item("Importe") = DetFactura.Rows(contFac).Item("Importe") - TotalImporte
                                Else
                                    sql = ""
                                    ' Same maximum-plus-one numbering as above, using CODAFECTADA2
                                    ' and reusing the CodAfectada variable.
                                    sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2"
                                    cmd.CommandText = sql
                                    dr = cmd.ExecuteReader
                                    Try
                                        dr.Read()
                                        CodAfectada = dr.Item("MAXAFECTADA") + 1
                                    Catch
                                    Finally
                                        dr.Close()
                                        If CodAfectada = 0 Then CodAfectada = 1
                                    End Try
                                    sql = ""
                                    sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, CODPAGARE, NUMEROCUOTA, " &
                                          "CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                          "VALUES(" & CodAfectada & ", " & CodCobranza & ", @CodPagare, @Cuota, " &
                                          "" & CodMonedaN & ", " & CodForCobro & ", @Importe, " & CodUsuario & ", " & CodEmpresa & ", " & "Getdate())"
                                    cmd.CommandText = sql
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(contFac).Item("CodPagare"))
                                    cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(contFac).Item("Cuota"))
                                    cmd.Parameters.AddWithValue("@Importe", totalImporte2)
                                    cmd.ExecuteNonQuery()
                                    'UPDATE EN LA TABLA PAGARECUOTAS.
                                    sql = ""
                                    ' Both the instalment SALDO and the note total SALDOPAGARE
                                    ' drop by the same amount, so the total stays equal to the sum
                                    ' of its instalments.
                                    sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO- @Importe" &
                                        " WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @Cuota "
                                    cmd.CommandText = sql
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@Importe", importe2)
                                    cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(contFac).Item("CodPagare"))
                                    cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(contFac).Item("Cuota"))
                                    cmd.ExecuteNonQuery()
                                    'UPDATE EN LA TABLA PAGARE
                                    sql = ""
                                    sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE- @Importe" &
                                        " WHERE CODPAGARE = @CodPagare"
                                    cmd.CommandText = sql
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@Importe", importe2)
                                    cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(contFac).Item("CodPagare"))
                                    cmd.ExecuteNonQuery()
                                    DetFactura.Rows(contFac).Item("Importe") = DetFactura.Rows(contFac).Item("Importe") - TotalImporte
                                End If
                            End If
                        Else
                            ' Marks that the loop stopped on a row with no entered amount.
                            flag = 1
                            Exit For
                        End If
                    Next
                End If
            End If
            If DetCheque.Rows.Count > 0 Then
                ' Every check is inserted with CODESTADO 2. Its currency fills both COB_CODMONEDA
                ' and CODMONEDA.
                Dim codEstado As Long = 2
                For cont As Integer = 0 To DetCheque.Rows.Count - 1
                    Dim importe As String = DetCheque.Rows(cont).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    ' Like importe, the rates are stripped of dots before going through
                    ' Funcion.Cadenas.Reemplazar with comma and point.
                    Dim cotizacion1 As String = DetCheque.Rows(cont).Item("cotizacion1")
                    Dim cotizacion2 As String = DetCheque.Rows(cont).Item("cotizacion2")
                    sql = ""
                    sql = "INSERT INTO CHEQUERECIBIDO(CODCOBRANZA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, COB_CODMONEDA, " &
                         "CODFORCOBRO, NUMCHEQUE, CODMONEDA, CODBANCO, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, LIBRADOR, FECGRA) " &
                         "VALUES (" & CodCobranza & "," & CodSucursal & "," & codEstado & ", '" & CodUsuario & "'," & CodEmpresa & ", @CodMoneda, " &
                         "@CodTipoFP, @NumCheque, " &
                         "@CodMoneda, @CodBanco, " &
                         "@FechaVcto, @Importe, @Cotizacion1, " &
                         "@Cotizacion2, @Librador, " & " Getdate())"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CodMoneda", DetCheque.Rows(cont).Item("codmoneda"))
                    cmd.Parameters.AddWithValue("@CodTipoFP", DetCheque.Rows(cont).Item("codTipoFP"))
                    cmd.Parameters.AddWithValue("@Importe", importe)
                    cmd.Parameters.AddWithValue("@Cotizacion1", Funcion.Cadenas.Reemplazar(cotizacion1.Replace(".", ""), ",", "."))
                    cmd.Parameters.AddWithValue("@Cotizacion2", Funcion.Cadenas.Reemplazar(cotizacion2.Replace(".", ""), ",", "."))
                    ' ToString turns the check number, bank, due date and drawer into text before
                    ' they are sent.
                    cmd.Parameters.AddWithValue("@NumCheque", DetCheque.Rows(cont).Item("numerocheque").ToString())
                    cmd.Parameters.AddWithValue("@CodBanco", DetCheque.Rows(cont).Item("codbanco").ToString())
                    cmd.Parameters.AddWithValue("@FechaVcto", DetCheque.Rows(cont).Item("Vencimiento").ToString())
                    cmd.Parameters.AddWithValue("@Librador", DetCheque.Rows(cont).Item("librador").ToString())
                    cmd.ExecuteNonQuery()
                Next
            End If
            'Grabando Tarjeta.
            If DetTarjeta.Rows.Count > 0 Then
                ' Every card row is inserted with ESTADO 0. Its currency fills both CODMONEDA and
                ' CODMONEDATAR.
                Dim Estado As Long = 0
                For cont As Integer = 0 To DetTarjeta.Rows.Count - 1
                    Dim importe As String = DetTarjeta.Rows(cont).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    Dim cotizacion1 As String = DetTarjeta.Rows(cont).Item("cotizacion1")
                    Dim cotizacion2 As String = DetTarjeta.Rows(cont).Item("cotizacion2")
                    sql = ""
                    sql = "INSERT INTO TARJETA(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO,CODTARJETA, " &
                             "NUMTARJETA, CODMONEDATAR, IMPORTE, COTIZACION1, COTIZACION2) " &
                             "VALUES (" & CStr(CodCobranza) & "," & CStr(Estado) & ", @CodMoneda, " &
                              "@CodTipoFP, @CodTarjeta, @NumTarjeta, " &
                              "@CodMoneda, @Importe, @Cotizacion1, " &
                              " @Cotizacion2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CodMoneda", DetTarjeta.Rows(cont).Item("codmoneda"))
                    cmd.Parameters.AddWithValue("@CodTipoFP", DetTarjeta.Rows(cont).Item("codTipoFP"))
                    cmd.Parameters.AddWithValue("@CodTarjeta", DetTarjeta.Rows(cont).Item("codTarjeta"))
                    cmd.Parameters.AddWithValue("@Importe", importe)
                    cmd.Parameters.AddWithValue("@Cotizacion1", Funcion.Cadenas.Reemplazar(cotizacion1.Replace(".", ""), ",", "."))
                    cmd.Parameters.AddWithValue("@Cotizacion2", Funcion.Cadenas.Reemplazar(cotizacion2.Replace(".", ""), ",", "."))
                    cmd.Parameters.AddWithValue("@NumTarjeta", DetTarjeta.Rows(cont).Item("numeroTarjeta").ToString())
                    cmd.ExecuteNonQuery()
                Next
            End If
            If DetNCredito.Rows.Count > 0 Then
                ' Every credit note is inserted with ESTADO 0.
                Dim EstadoNC As Long = 0
                For cont As Integer = 0 To DetNCredito.Rows.Count - 1
                    Dim importe As String = DetNCredito.Rows(cont).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    Dim cotizacion1 As String = DetNCredito.Rows(cont).Item("cotizacion1")
                    Dim cotizacion2 As String = DetNCredito.Rows(cont).Item("cotizacion2")
                    sql = ""
                    sql = "INSERT INTO NOTACREDITO(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO,CODCOMPROBANTE, " &
                             "NUMNOTACREDITO, CODMONEDANC, IMPORTE, COTIZACION1, COTIZACION2) " &
                             "VALUES (" & CStr(CodCobranza) & "," & CStr(EstadoNC) & ", @CodMoneda, " &
                             "@CodTipoFP, @CodTipCom, @NroCredito, " &
                             "@CodMonedaNC, @Importe, @Cotizacion1, " &
                             " @Cotizacion2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CodMoneda", DetNCredito.Rows(cont).Item("Codmoneda"))
                    cmd.Parameters.AddWithValue("@CodTipoFP", DetNCredito.Rows(cont).Item("codTipoFP"))
                    cmd.Parameters.AddWithValue("@CodTipCom", DetNCredito.Rows(cont).Item("codTipCom"))
                    ' "Codmoneda" and "codmoneda" name the same column, because DataRow lookup by
                    ' name falls back to a case-insensitive match. CODMONEDA and CODMONEDANC
                    ' therefore receive the same value.
                    cmd.Parameters.AddWithValue("@CodMonedaNC", DetNCredito.Rows(cont).Item("codmoneda"))
                    cmd.Parameters.AddWithValue("@Importe", importe)
                    cmd.Parameters.AddWithValue("@Cotizacion1", Funcion.Cadenas.Reemplazar(cotizacion1.Replace(".", ""), ",", "."))
                    cmd.Parameters.AddWithValue("@Cotizacion2", Funcion.Cadenas.Reemplazar(cotizacion2.Replace(".", ""), ",", "."))
                    cmd.Parameters.AddWithValue("@NroCredito", DetNCredito.Rows(cont).Item("NroCredito").ToString())
                    cmd.ExecuteNonQuery()
                Next
            End If
            'Grabando el Definido.
            If DetDefinido.Rows.Count > 0 Then
                ' CodDefinido is declared outside the loop. Each row reads the maximum again
                ' inside the transaction, so it sees the rows already inserted: with a maximum of
                ' 7, two rows get 8 and 9.
                Dim CodDefinido As Long
                For cont As Integer = 0 To DetDefinido.Rows.Count - 1
                    Dim importe As String = DetDefinido.Rows(cont).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    Dim cotizacion1 As String = DetDefinido.Rows(cont).Item("cotizacion1")
                    Dim cotizacion2 As String = DetDefinido.Rows(cont).Item("cotizacion2")
                    sql = ""
                    sql = "SELECT MAX(CODDEFINIDO)AS MAXDEFINIDO FROM DEFINIDOS"
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Try
                        dr.Read()
                        ' On an empty table MAX is NULL, adding 1 throws, and the zero value is
                        ' raised to 1 in Finally.
                        CodDefinido = dr.Item("MAXDEFINIDO") + 1
                    Catch
                    Finally
                        dr.Close()
                        If CodDefinido = 0 Then CodDefinido = 1
                    End Try
                    sql = ""
                    sql = "INSERT INTO DEFINIDOS(CODDEFINIDO , CODCOBRANZA, CODMONEDA, CODFORCOBRO, DESDEFINIDO) " &
                             "VALUES (" & CodDefinido & ", " & CodCobranza & ", @CodMoneda, " &
                              "@CodTipoFP, @DesDefinido)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CodMoneda", DetDefinido.Rows(cont).Item("codmoneda"))
                    cmd.Parameters.AddWithValue("@CodTipoFP", DetDefinido.Rows(cont).Item("codTipoFP"))
                    cmd.Parameters.AddWithValue("@DesDefinido", DetDefinido.Rows(cont).Item("DesDefinido").ToString())
                    cmd.ExecuteNonQuery()
                Next
            End If
            ' The commit comes only after every section has run, so the receipt, the balance
            ' changes and all detail rows are saved together or not at all.
            tx.Commit()
            Insertar_Recibo = CodCobranza
        Catch ex As Exception
            ' The exception text is shown here and again after the rollback attempt.
            MsgBox(ex.Message)
            Try
                ' Rolls back to the name given in BeginTransaction, which undoes every statement
                ' run since the receipt code was read.
                tx.Rollback("GeneraCobro")
            Catch sqlex As SqlException
                ' tx.Connection becomes Nothing once the transaction has completed, so this
                ' message only appears while the transaction still has a connection.
                If tx.Connection Is Nothing = False Then
                    MsgBox("Error" & vbNewLine & sqlex.Message)
                    Insertar_Recibo = 0
                End If
            End Try
            MsgBox("Error" & vbNewLine & ex.Message)
            Insertar_Recibo = 0
        Finally
            ' Hands the connection back to ser.Cerrar after both the commit and the error paths.
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region
#End Region
End Class
