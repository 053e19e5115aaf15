' Applies a receipt that is being modified to the customer's pending invoice installments and
' promissory-note installments, all inside one SQL transaction. A first pass spreads each payment
' form's remaining balance over the invoice rows in order, tracking how much principal-currency
' amount each invoice has already absorbed, and takes each share off the receipt's per-form
' balance. A second pass walks the invoice rows again and uses each row's impRecibo amount. For
' each row it lowers the receipt balance, records the affected document, reduces the installment
' or note balance and logs an application row under one shared application number. An audit entry
' follows, then the commit; any exception rolls everything back and the function returns False.
Imports System.Data.SqlClient

Partial Public Class Cobranzas2
#Region "Modificar_Recibo"
    ''' <summary>
    ''' Returns True after the commit and False after a failure, once the error has been shown in a
    ''' message box. The two loops read only detFormaCobro and DetFactura, and CodCobranza and
    ''' CodEmpresa key the receipt updates. The caller's DetFactura table is changed in place: each
    ''' posted amount is subtracted from that row's Importe column.
    ''' </summary>
    Public Function Modificar_Recibo(ByVal CodCobranza As Long, ByVal CodUsuario As Long,
                                      ByVal CodSucursal As Long, ByVal CodEmpresa As Long, ByVal CodComprobante As Long,
                                      ByVal NumComprobante As String, ByVal TipoCobro As String, ByVal FechaCobro As String,
                                      ByVal TotalDescuento As Decimal, ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String, ByVal Cotizacion2MR As String,
                                      ByVal CodCliente As Long, ByVal CodCobrador As Long, ByVal detFormaCobro As DataTable, ByVal DetFactura As DataTable,
                                      ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable, ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal Vuelto As Decimal, ByVal ImporteRecibo As String) As Boolean
        cnn = New SqlConnection()
        ' BeginTransaction on the following lines needs the connection returned by ser.Abrir to be
        ' open. Every command issued through cmd runs on this one connection and transaction, so
        ' an error anywhere undoes all of them together.
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim tr As SqlTransaction
        ' ReadCommitted is the isolation level; the name given here is passed again to Rollback in
        ' the error handler, which undoes the whole transaction.
        tr = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        cmd.Transaction = tr
        Dim CodTipoCobro As Long
        Dim codformcobro2 As Integer
        Dim ImporteAplicado As Decimal
        Dim ImporteCobro As String
        Dim montoCuota As String
        ' One application number for the whole call: every APLICACIONRECIBO row inserted below
        ' reuses CodVariable, which groups all applications made by this modification. It is read
        ' through sentfuncion.Maximo rather than through cmd.
        Dim CodVariable As Long = sentfuncion.Maximo("CODAPLICACION", "APLICACIONRECIBO") + 1
        ' When Maximo plus one comes out as 0, numbering starts at 1.
        If CodVariable = 0 Then
            CodVariable = 1
        End If
        Dim totalAsignado As Decimal
        Dim totalAFacturar As Decimal
        Dim totalFormCobro As Decimal
        Dim EsMayor As Integer
        Dim montoDolares As Decimal
        Dim montoMonedaPrincipal As Decimal
        Dim montoGuaranies As Decimal
        Dim SaldoMonedaPrincipal As Decimal
        Dim totalAsignadoDef As Decimal
        Dim EsMenor As Integer
        Dim EsMenorDef As Integer
        Dim CodAfectada As Long
        Dim Salir As Integer
        Dim Existe As Integer
        Dim HizoCredito As Integer
        Dim i As Integer
        Dim codmoneda As Integer
        Dim codformcobro As Long
        Dim codMonedaFactura As Long
        Dim cotizacionDebito As Decimal
        Dim cotizacionDia As Decimal
        Dim decimalesFactura As Integer
        Dim Cotiza1 As String
        Dim cotiza2 As String
        Dim Cotiza1Hoy As String
        Dim Cotiza2Hoy As String
        Dim imp As String
        Dim i1 As Long
        Dim j As Integer
        Dim CantidadDecimales As Integer
        Dim CotizacionAplicada1 As Decimal
        Dim CotizacionAplicada2 As Decimal
        Try

            ' j is the invoice index where the next payment form starts distributing, and
            ' HizoCredito marks that the previous form ran out before reaching the end of the
            ' invoice list.
            j = 0
            HizoCredito = 0
            Salir = 0
            Existe = 0
            ' aplicadoFactura holds, for each invoice row, the principal-currency amount already
            ' assigned by earlier payment forms, so a later form only covers what remains of a
            ' partly paid invoice. With no invoice rows the upper bound is -1 and the array is
            ' empty.
            Dim aplicadoFactura(DetFactura.Rows.Count - 1) As Decimal
            If detFormaCobro.Rows.Count > 0 Then
                For i = 0 To (detFormaCobro.Rows.Count - 1)
                    imp = detFormaCobro.Rows(i)("importe")
                    codmoneda = detFormaCobro.Rows(i)("CodMoneda")     'este es el codigo de la moneda con el cual se declaro el documento 
                    ' Amounts arrive as text such as 1.234,56; removing the dots and turning the
                    ' comma into a dot gives 1234.56, the form the SQL literals below need. The
                    ' four quotation strings get the same conversion.
                    imp = imp.Replace(".", "")
                    imp = imp.Replace(",", ".")
                    codformcobro = detFormaCobro.Rows(i)("CodTipoCobro")       'este es el codigo de la forma de cobro   
                    ' CotizacionAplicada1 converts principal-currency shares back into this form's
                    ' currency further down, and CantidadDecimales is the rounding used for that
                    ' result.
                    CotizacionAplicada1 = detFormaCobro.Rows(i)("cotizacion1")
                    CotizacionAplicada2 = detFormaCobro.Rows(i)("cotizacion2")
                    Cotiza1 = detFormaCobro.Rows(i)("cotizacion1hoy")          'cotizacion de la moneda del documento de la moneda principal
                    cotiza2 = detFormaCobro.Rows(i)("cotizacion2hoy")          'cotizacion de la moneda del documento de la moneda principal
                    Cotiza1Hoy = detFormaCobro.Rows(i)("cotizacion1recibohoy")    'cotizacion de la moneda del recibo de la moneda principal
                    Cotiza2Hoy = detFormaCobro.Rows(i)("cotizacion2recibohoy")    'cotizacion de la moneda del recibo de la moneda principal
                    CantidadDecimales = detFormaCobro.Rows(i)("CantidadDecimales")
                    Cotiza1 = Cotiza1.Replace(".", "")
                    Cotiza1 = Cotiza1.Replace(",", ".")
                    cotiza2 = cotiza2.Replace(".", "")
                    cotiza2 = cotiza2.Replace(",", ".")
                    Cotiza1Hoy = Cotiza1Hoy.Replace(".", "")
                    Cotiza1Hoy = Cotiza1Hoy.Replace(",", ".")
                    Cotiza2Hoy = Cotiza2Hoy.Replace(".", "")
                    Cotiza2Hoy = Cotiza2Hoy.Replace(",", ".")
                    sql = ""
                    If DetFactura.Rows.Count > 0 Then
                        ' SaldoFC is what remains of this payment form to spread, compared against
                        ' invoice totals already multiplied by COTIZACIONDEBITO.
                        totalFormCobro = CDec(detFormaCobro.Rows(i)("SaldoFC"))
                        codformcobro2 = CInt(detFormaCobro.Rows(i)("DecimalMonedaPrincipal"))
                        ' When the previous form ran dry, j points one past the invoice where it
                        ' stopped, so stepping back makes this form resume on that partly paid
                        ' invoice, and aplicadoFactura keeps it from paying the covered part
                        ' twice. Example: form A with 500000 stops inside an invoice worth 700000;
                        ' form B restarts on that invoice and assigns only 200000.
                        If HizoCredito <> 0 Then
                            If j > 0 Then
                                j -= 1
                            End If
                        End If
                        ' Stop distributing once the starting index lies past the last invoice
                        ' row.
                        If j = DetFactura.Rows.Count Then
                            Exit For
                        End If
                        Dim indFactura As Integer
                        For indFactura = j To DetFactura.Rows.Count - 1
                            j = indFactura
                            If totalFormCobro > 0 Then
                                HizoCredito = 0
                                codMonedaFactura = DetFactura.Rows(indFactura)("CODMONEDA")
                                cotizacionDebito = DetFactura.Rows(indFactura)("COTIZACIONDEBITO")
                                totalAFacturar = DetFactura.Rows(indFactura)("Importe")
                                SaldoMonedaPrincipal = DetFactura.Rows(indFactura)("SALDOMONEDAPRINCIPAL")
                                i1 = DetFactura.Rows(indFactura)("CUOTA")
                                cotizacionDia = DetFactura.Rows(indFactura)("CotizacionDia")
                                decimalesFactura = DetFactura.Rows(indFactura)("CantidadDecimales")
                                If totalAFacturar > 0 Then
                                    totalAsignado = totalAFacturar
                                    ' Importe times COTIZACIONDEBITO, rounded to the invoice's
                                    ' decimals, gives the invoice's principal-currency total;
                                    ' subtracting what earlier forms assigned leaves its open
                                    ' part. Example: Importe 100 at 7000 with 0 decimals gives
                                    ' 700000, and after 500000 from an earlier form 200000 is
                                    ' still open.
                                    totalAsignado = Math.Round(totalAsignado * cotizacionDebito, decimalesFactura) - aplicadoFactura(indFactura)
                                    ' Either the form covers the whole open part and keeps a
                                    ' remainder for the next invoice, or it gives all it has left
                                    ' and drops to zero, so the next iteration ends this form.
                                    If totalAsignado > totalFormCobro Then
                                        totalAsignado = totalFormCobro
                                        totalFormCobro = 0.0
                                    ElseIf totalAsignado <= totalFormCobro Then
                                        totalFormCobro = totalFormCobro - totalAsignado
                                        ' EsMenor is set once any invoice has been fully covered
                                        ' and is not cleared again during the call.
                                        EsMenor = 1
                                    End If
                                    montoMonedaPrincipal = totalAsignado
                                    aplicadoFactura(indFactura) += totalAsignado
                                    ' The assigned share is converted back twice: divided by the
                                    ' form's quotation for the amount taken off the receipt's
                                    ' per-form balance, and by the invoice's quotation for the
                                    ' invoice-currency amount. Example: 200000 at 7000 with 0
                                    ' decimals is 28.57, rounded to 29.
                                    montoDolares = Math.Round(totalAsignado / CotizacionAplicada1, CantidadDecimales)
                                    montoGuaranies = Math.Round(totalAsignado / cotizacionDebito, decimalesFactura)
                                    totalAsignado = Math.Round(totalAsignado / cotizacionDebito, decimalesFactura)
                                    ' Rounding the division can exceed the invoice's own Importe;
                                    ' while the flag is set, the invoice-currency amount is capped
                                    ' at Importe.
                                    If EsMenor = 1 Then
                                        If totalAFacturar < montoGuaranies Then
                                            montoGuaranies = totalAFacturar
                                            totalAsignado = totalAFacturar
                                        End If
                                    End If
                                    ImporteCobro = CStr(totalAsignado)
                                    montoCuota = CStr(montoGuaranies)
                                    Dim cadenaDolares As String = CStr(montoDolares)
                                    ImporteCobro = ImporteCobro.Replace(".", "")
                                    ImporteCobro = ImporteCobro.Replace(",", ".")
                                    montoCuota = montoCuota.Replace(".", "")
                                    montoCuota = montoCuota.Replace(",", ".")
                                    ' CStr writes the amount with the current culture's
                                    ' separators; the replacements expect a comma decimal and turn
                                    ' it into a dot-decimal literal for the SQL text.
                                    cadenaDolares = cadenaDolares.Replace(".", "")
                                    cadenaDolares = cadenaDolares.Replace(",", ".")
                                    Dim NumFormaCobro As String = sentfuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", CStr(detFormaCobro.Rows(i)("CODTIPOCOBRO")), CodEmpresa)
                                    Dim NumCobranza As String = sentfuncion.Descripcion_Tabla("NUMCOMPROBANTE", "COBRANZAS", "CODCOBRANZA", CStr(CodCobranza), CodEmpresa)
                                    Dim Moneda As String = sentfuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CStr(detFormaCobro.Rows(i)("CODMONEDA")), CodEmpresa)
                                    sql = ""
                                    ' Takes the converted share off SALDOCOBRO for this receipt,
                                    ' limited to the row's currency and payment form, so each
                                    ' form's balance shrinks by what it paid to this invoice. The
                                    ' amount is concatenated as a literal, while the currency and
                                    ' form codes go in as parameters that are cleared afterwards
                                    ' so the next command starts empty.
                                    sql = "UPDATE COBRANZAS SET SALDOCOBRO = SALDOCOBRO - " + cadenaDolares + " WHERE CODCOBRANZA = " & CodCobranza & " and MON_CODMONEDA = @CodMoneda and CODFORCOBRO = @CodTipoCobro AND CODEMPRESA = " & CodEmpresa & ""
                                    cmd.CommandText = sql
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(i)("CodMoneda"))
                                    cmd.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(i)("CodTipoCobro"))
                                    cmd.ExecuteNonQuery()
                                    cmd.Parameters.Clear()
                                End If
                            Else
                                ' The form is used up, or started at zero or below: flag it so the
                                ' next form steps back one invoice, and leave the invoice loop.
                                HizoCredito = 1
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
            If DetFactura.Rows.Count > 0 Then
                If HizoCredito <> 0 Then
                    If j > 0 Then
                        j -= 1
                    End If
                End If
                ' Second pass: the amount posted to each invoice row is read directly from its
                ' impRecibo column rather than from the distribution above, and is applied without
                ' any quotation conversion.
                For i = 0 To (DetFactura.Rows.Count - 1)
                    montoGuaranies = CDec(DetFactura.Rows(i)("impRecibo"))
                    j = i
                    If montoGuaranies > 0 Then
                        HizoCredito = 0
                        codMonedaFactura = CLng(DetFactura.Rows(i)("CODMONEDA"))
                        cotizacionDebito = CDec(DetFactura.Rows(i)("COTIZACIONDEBITO"))
                        totalAFacturar = CDec(DetFactura.Rows(i)("Importe"))
                        SaldoMonedaPrincipal = CDec(DetFactura.Rows(i)("SALDOMONEDAPRINCIPAL"))
                        i1 = CLng(DetFactura.Rows(i)("CUOTA"))
                        cotizacionDia = CDec(DetFactura.Rows(i)("CotizacionDia"))
                        decimalesFactura = CInt(DetFactura.Rows(i)("CantidadDecimales"))
                        If totalAFacturar > 0 Then
                            totalAsignado = totalAFacturar
                            ' The posted amount is the smaller of the row's Importe and impRecibo.
                            ' Example: Importe 100 with impRecibo 60 posts 60, and Importe 100
                            ' with impRecibo 150 posts 100.
                            If totalAsignado > montoGuaranies Then
                                totalAsignado = montoGuaranies
                                montoGuaranies = 0.0
                            ElseIf totalAsignado <= montoGuaranies Then
                                montoGuaranies = montoGuaranies - totalAsignado
                                EsMenorDef = 1
                            End If
                            totalAsignadoDef = totalAsignado
                            If EsMenorDef = 1 Then
                                If totalAFacturar < totalAsignadoDef Then
                                    totalAsignadoDef = totalAFacturar
                                    totalAsignado = totalAFacturar
                                End If
                            End If
                            Dim Moneda As String = CStr(DetFactura.Rows(i)("CodMoneda"))
                            Dim cadenaMonto1 As String = CStr(totalAsignado)
                            Dim cadenaMonto2 As String = CStr(totalAsignadoDef)
                            Dim cadenaMovimiento1 As String = CStr(totalAsignado)
                            Dim cadenaMovimiento2 As String = CStr(totalAsignadoDef)
                            ' Both strings carry the same value turned into dot-decimal text; the
                            ' first is recorded as the applied amount and the second is subtracted
                            ' from balances.
                            cadenaMovimiento1 = cadenaMovimiento1.Replace(".", "")
                            cadenaMovimiento1 = cadenaMovimiento1.Replace(",", ".")
                            cadenaMovimiento2 = cadenaMovimiento2.Replace(".", "")
                            cadenaMovimiento2 = cadenaMovimiento2.Replace(",", ".")
                            sql = ""
                            ' Lowers the receipt's overall SALDORECIBO by the posted amount, once
                            ' for each applied row.
                            sql = "UPDATE COBRANZAS SET SALDORECIBO = SALDORECIBO - " + cadenaMovimiento2 + " WHERE CODCOBRANZA = " & CodCobranza & " AND CODEMPRESA = " & CodEmpresa & ""
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                            ' CodPagare 0 means a sale installment, tracked in FACTURAAFECTADA and
                            ' FACTURACOBRAR; any other value means a promissory-note installment,
                            ' tracked in FACTURAAFECTADA2, PAGARECUOTAS and PAGARE. The same value
                            ' is stored as TIPOAFECTADO in APLICACIONRECIBO.
                            If DetFactura.Rows(i)("CodPagare") = 0 Then
                                sql = ""
                                ' UPDLOCK with HOLDLOCK keeps the read range locked until the
                                ' transaction ends, so a concurrent transaction running the same
                                ' query waits instead of reading the same maximum and taking the
                                ' same number.
                                sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA WITH (UPDLOCK, HOLDLOCK)"
                                cmd.CommandText = sql
                                dr = cmd.ExecuteReader
                                ' Any read or conversion error is swallowed and CodAfectada keeps
                                ' its previous value; if that is still 0, as on the first row,
                                ' numbering starts at 1. The reader is closed in Finally because
                                ' the next command runs on the same connection.
                                Try
                                    dr.Read()
                                    CodAfectada = CLng(dr.Item("MAXAFECTADA") + 1)
                                Catch
                                Finally
                                    dr.Close()
                                    If CodAfectada = 0 Then
                                        CodAfectada = 1
                                    End If
                                End Try
                                sql = ""
                                ' codmoneda and codformcobro still hold the values of the last
                                ' payment-form row read in the first loop, or 0 when detFormaCobro
                                ' was empty, so every affected row in this call is recorded under
                                ' that currency and form.
                                sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, CODVENTA, CODNUMEROCUOTA, CODMONEDA, " _
                                      & "CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & CodAfectada & ", " & CodCobranza _
                                      & ", @CodVenta, @Cuota, " & codmoneda _
                                      & ", " & codformcobro & ", " & "" & cadenaMovimiento1 & ", " & CodUsuario _
                                      & ", " & CodEmpresa & ", getdate())"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(i)("Codventa"))
                                cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                sql = ""
                                ' Lowers the open balance of this sale's installment; the
                                ' parameters were cleared just before, so @CodVenta and @Cuota are
                                ' added again.
                                sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA- " & cadenaMovimiento2 & " WHERE CODVENTA = @CodVenta AND CODNUMEROCUOTA = @Cuota"
                                cmd.CommandText = sql
                                cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(i)("Codventa"))
                                cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                sql = ""
                                ' Logs the application under the shared CodVariable and the new
                                ' CodAfectada. FECHAAPLICACION gets today's date as dd/mm/yyyy
                                ' text (style 103), and the quotation strings again come from the
                                ' last payment-form row.
                                sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO," _
                                            & " COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO) VALUES(" & CodVariable & ", " & CodAfectada _
                                            & ", " & CodCobranza & ", " & codmoneda & ", " & codformcobro & ", convert(varchar(10), getdate(), 103), " &
                                                "@CodPagare, @Cotiza1, @Cotiza2, " & CodUsuario & ", " & CodEmpresa & ",  @Cotiza1Hoy, @Cotiza2Hoy, @CodVenta, @Cuota, " & cadenaMovimiento1 & ")"
                                cmd.CommandText = sql
                                cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i)("CodPagare"))
                                cmd.Parameters.AddWithValue("@Cotiza1", Cotiza1)
                                cmd.Parameters.AddWithValue("@Cotiza2", cotiza2)
                                cmd.Parameters.AddWithValue("@Cotiza1Hoy", Cotiza1Hoy)
                                cmd.Parameters.AddWithValue("@Cotiza2Hoy", Cotiza2Hoy)
                                cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(i)("Codventa"))
                                cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                ' Subtracts the posted amount from the caller's row, so the
                                ' in-memory Importe reflects what remains open.
                                DetFactura.Rows(i)("Importe") = DetFactura.Rows(i)("Importe") - totalAsignadoDef
                            Else
                                sql = ""
                                ' Same numbering as for FACTURAAFECTADA, on the note table's own
                                ' key, with the same lock and the same fallback to 1.
                                sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2 WITH (UPDLOCK, HOLDLOCK)"
                                cmd.CommandText = sql
                                dr = cmd.ExecuteReader
                                Try
                                    dr.Read()
                                    CodAfectada = CLng(dr.Item("MAXAFECTADA") + 1)

                                Catch
                                Finally
                                    dr.Close()
                                    If CodAfectada = 0 Then
                                        CodAfectada = 1
                                    End If
                                End Try
                                sql = ""
                                sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, CODPAGARE, NUMEROCUOTA, CODMONEDA, " _
                                     & "CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & CodAfectada & ", " & CodCobranza _
                                     & ", @CodPagare, @Cuota" _
                                     & ", " & codmoneda & ", " & "" & codformcobro & ", " & cadenaMovimiento1 _
                                     & ", " & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i)("CodPagare"))
                                cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                sql = ""
                                ' The posted amount comes off both the note installment's SALDO
                                ' and, just after, the note's overall SALDOPAGARE.
                                sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO- " + cadenaMovimiento2 + " WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @Cuota"
                                cmd.CommandText = sql
                                cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i)("CodPagare"))
                                cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                sql = ""
                                sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE- " + cadenaMovimiento2 + " WHERE CODPAGARE = @CodPagare"
                                cmd.CommandText = sql
                                cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i)("CodPagare"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                ' Same application record as in the invoice branch, here pointing
                                ' at the CodAfectada taken from FACTURAAFECTADA2.
                                sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO," _
                                            & " COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO) VALUES(" & CodVariable & ", " & CodAfectada _
                                            & ", " & CodCobranza & ",  " & codmoneda & ", " & codformcobro & ", convert(varchar(10), getdate(), 103), " &
                                                "@CodPagare, @Cotiza1, @Cotiza2, " & CodUsuario & ", " & CodEmpresa & ",  @Cotiza1Hoy, @Cotiza2Hoy, @CodVenta, @Cuota, " & cadenaMovimiento1 & ")"
                                cmd.CommandText = sql
                                cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i)("CodPagare"))
                                cmd.Parameters.AddWithValue("@Cotiza1", Cotiza1)
                                cmd.Parameters.AddWithValue("@Cotiza2", cotiza2)
                                cmd.Parameters.AddWithValue("@Cotiza1Hoy", Cotiza1Hoy)
                                cmd.Parameters.AddWithValue("@Cotiza2Hoy", Cotiza2Hoy)
                                cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(i)("Codventa"))
                                cmd.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                DetFactura.Rows(i)("Importe") = DetFactura.Rows(i)("Importe") - totalAsignadoDef
                            End If
                        End If
                    Else
                        ' Rows must be ordered with the amounts first: the first row whose
                        ' impRecibo is zero or negative ends the loop, and no later row is
                        ' applied.
                        HizoCredito = 1
                        Exit For
                    End If
                Next
            End If
            ' Writes one audit entry for the whole application, passing branch, document type,
            ' customer name and currency descriptions together with the DetFactura row count as
            ' text. It receives cmd, which still carries the open transaction, and it runs inside
            ' the Try, so an exception there also rolls back the updates.
            auditoria.InsertarMovimiento("Aplicación de Recibo Anticipo", sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(CodSucursal), CodEmpresa), (sentfuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(CodComprobante), CodEmpresa) & " Cliente = " & sentfuncion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", CStr(CodCliente), CodEmpresa)), NumComprobante, sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(CodMonedaCobro), CodEmpresa), Cotizacion1MR, Cotizacion2MR, FechaCobro, FechaCobro, "", ImporteRecibo, CStr(DetFactura.Rows.Count), 1, 0, 0, CodUsuario, CodEmpresa, cmd)
            tr.Commit()
            ' Returning inside the Try still runs the Finally block, so the connection is closed
            ' on success too.
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolling back by the transaction name undoes the whole transaction. If the
                ' rollback throws a SqlException while the transaction still has a connection,
                ' that message is shown and the function returns at once; otherwise the original
                ' error message is shown next.
                tr.Rollback("GeneraCobro")
            Catch ex2 As SqlException
                If Not tr.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on every exit path: the connection is closed here and then handed to
            ' ser.Cerrar.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function
#End Region
End Class
