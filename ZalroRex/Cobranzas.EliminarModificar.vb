' Applies and reverses collections against receivables in SQL Server, each inside one
' ReadCommitted transaction. Eliminar adds every applied amount back to its sale installment or
' pagaré balance, then deletes the collection and its dependent rows. Modificar walks the payment
' forms in order and spends each form's SaldoFC across the DetFactura rows. For each row it writes
' affected-invoice and APLICACIONRECIBO records and lowers the balances that Eliminar later
' restores. Both methods share the class fields cnn and sql, commit before returning True, and on
' any failure roll back, show a message box and return False. AsignarParametro lets one SqlCommand
' carry the same parameter names through many statements.
Imports System.Data.SqlClient
Imports BD
Partial Public Class Cobranzas

    ''' <summary>
    ''' Expects DetFactura to have Importe, Codventa, Cuota and CodPagare columns. An empty table
    ''' skips the balance restore, so only the deletes run.
    ''' </summary>
    Public Function Eliminar(ByVal valor_de_la_clave_primaria As String, DetFactura As DataTable) As Boolean
        cnn = New SqlConnection
        Dim b As BD.ABD = New BD.ABD
        cnn = b.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand

        ' The transaction is stored in the class field myTrans. Its name is passed back to
        ' Rollback in the Catch block.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "CobranzasEliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            ' Added once and trimmed. Every DELETE below filters on it.
            cmd.Parameters.AddWithValue("@CodCobranza", valor_de_la_clave_primaria.Trim)

            If (DetFactura.Rows.Count > 0) Then
                Dim i As Integer

                For i = 0 To DetFactura.Rows.Count - 1
                    Dim importe As Decimal = CDec(DetFactura.Rows(i)("Importe"))
                    ' The same command is reused for every row, so the parameters are overwritten
                    ' instead of added again.
                    AsignarParametro(cmd, "@Importe", importe)
                    AsignarParametro(cmd, "@CodVenta", DetFactura.Rows(i)("Codventa"))
                    AsignarParametro(cmd, "@Cuota", DetFactura.Rows(i)("Cuota"))
                    AsignarParametro(cmd, "@CodPagare", DetFactura.Rows(i)("CodPagare"))

                    ' A CodPagare of 0 marks a sale installment in FACTURACOBRAR, and any other
                    ' value marks a pagaré. This mirrors the branch in Modificar that subtracted
                    ' the same amounts.
                    If DetFactura.Rows(i)("CodPagare") = 0 Then
                        sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA+ @Importe WHERE CODVENTA = @CodVenta AND CODNUMEROCUOTA = @Cuota"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Else
                        sql = ""
                        ' Pagaré amounts are restored both on the installment and on the pagaré
                        ' total below, matching the two decrements in Modificar.
                        sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO+ @Importe WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @Cuota"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        sql = ""
                        sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE+ @Importe WHERE CODPAGARE = @CodPagare"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    End If
                Next
            End If


            sql = ""
            ' Dependent tables are cleared first, and the COBRANZAS header row is deleted last.
            sql = "DELETE FROM CHEQUERECIBIDO WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "DELETE FROM TARJETA WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM NOTACREDITO WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM DEFINIDOS WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM APLICACIONRECIBO WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM FACTURAAFECTADA WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM FACTURAAFECTADA2 WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COBRANZAS WHERE CODCOBRANZA = @CodCobranza"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()




            ' Nothing is written until this commit, so a failure in any statement above leaves
            ' balances and rows unchanged.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If Rollback itself fails with a SqlException while the connection is still set,
                ' only that error is shown. Otherwise the original error is shown below.
                myTrans.Rollback("CobranzasEliminar")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbNewLine & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False

        Finally
            ' Finally also runs after the Return statements, so the connection is closed on
            ' success and on failure.
            b.Cerrar(cnn)
        End Try


    End Function
    ''' <summary>
    ''' DetFactura rows are consumed in order, and their Importe column is reduced in place, so the
    ''' caller's table shows what remains unpaid. Only detFormaCobro, DetFactura, the code arguments
    ''' and FechaCobro are read by the shown logic.
    ''' </summary>
    Public Function Modificar(ByVal CodCobranza As Int64, ByVal CodUsuario As Int64, ByVal CodSucursal As Int64, ByVal CodEmpresa As Int64, ByVal CodComprobante As Int64, ByVal NumComprobante As String, ByVal TipoCobro As String, ByVal FechaCobro As String, ByVal TotalDescuento As Decimal, ByVal CodMonedaCobro As Int64, ByVal Cotizacion1MR As String, Cotizacion2MR As String, ByVal CodCliente As Int64, ByVal CodCobrador As Int64, ByVal detFormaCobro As DataTable, ByVal DetFactura As DataTable, ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable, ByVal DetDefinido As DataTable, canDecimalRecibo As Integer, Vuelto As Decimal) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' This local variable shadows the class field myTrans, so the transaction used by Eliminar
        ' is not touched here.
        Dim myTrans As SqlTransaction

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        ' A Nothing date becomes an empty string. It is stored as FECHAAPLICACION on every
        ' APLICACIONRECIBO row.
        cmd.Parameters.AddWithValue("@FechaCobro", If(FechaCobro, ""))
        Dim sec As Int64
        ' A single application code is shared by all APLICACIONRECIBO rows inserted in this call.
        ' A result of 0 is raised to 1.
        Dim codaplicacion As Int64 = (sentfuncion.Maximo("CODAPLICACION", "APLICACIONRECIBO") + 1)
        If codaplicacion = 0 Then
            codaplicacion = 1
        End If

        Dim Saldoo As Decimal = 0
        Try
            ' bandtotal is the DetFactura index where the previous payment form stopped. sw is 1
            ' when that stop happened because the form's balance ran out.
            Dim sw As Integer = 0
            Dim band2 As Integer = 0
            Dim bandtotal As Integer = 0
            Dim band As Integer = 0

            If detFormaCobro.Rows.Count > 0 Then
                Dim s As Integer
                For s = 0 To detFormaCobro.Rows.Count - 1
                    Dim impor As String = detFormaCobro.Rows(s).Item("importe")
                    impor = impor.Replace(".", "")
                    impor = impor.Replace(",", ".")
                    ' cotizacion1 converts the applied amount into the currency of this payment
                    ' form.
                    Dim cotizacion1 As Decimal = detFormaCobro.Rows(s).Item("cotizacion1")
                    Dim cotizacion2 As Decimal = detFormaCobro.Rows(s).Item("cotizacion2")
                    Dim cotizacion1hoy As String = detFormaCobro.Rows(s).Item("cotizacion1hoy")
                    Dim cotizacion2hoy As String = detFormaCobro.Rows(s).Item("cotizacion2hoy")
                    Dim cotizacion1recibohoy As String = detFormaCobro.Rows(s).Item("cotizacion1recibohoy")
                    Dim cotizacion2recibohoy As String = detFormaCobro.Rows(s).Item("cotizacion2recibohoy")
                    Dim cantDecimales As Integer = detFormaCobro.Rows(s).Item("CantidadDecimales")

                    ' Strips thousands dots and turns the decimal comma into a dot, so "1.234,56"
                    ' becomes "1234.56".
                    cotizacion1hoy = cotizacion1hoy.Replace(".", "")
                    cotizacion1hoy = cotizacion1hoy.Replace(",", ".")
                    cotizacion2hoy = cotizacion2hoy.Replace(".", "")
                    cotizacion2hoy = cotizacion2hoy.Replace(",", ".")
                    cotizacion1recibohoy = cotizacion1recibohoy.Replace(".", "")
                    cotizacion1recibohoy = cotizacion1recibohoy.Replace(",", ".")
                    cotizacion2recibohoy = cotizacion2recibohoy.Replace(".", "")
                    cotizacion2recibohoy = cotizacion2recibohoy.Replace(",", ".")
                    sql = ""



                    If DetFactura.Rows.Count > 0 Then


                        ' saldofc is this form's remaining budget. Each applied row lowers it
                        ' until it reaches zero.
                        Dim saldofc As Decimal = detFormaCobro.Rows(s).Item("SaldoFC")
                        Dim deci As Integer = detFormaCobro.Rows(s).Item("DecimalMonedaPrincipal")

                        ' The next form restarts one row back, because the row where the previous
                        ' form ran out may be only partly paid. Fully paid rows have Importe 0 and
                        ' are skipped by the check at 196.
                        If sw <> 0 Then
                            If bandtotal > 0 Then
                                bandtotal = bandtotal - 1
                            End If

                        End If

                        If bandtotal = DetFactura.Rows.Count Then
                            Exit For
                        End If
                        Dim k As Integer
                        ' Setting bandtotal on every pass records the resume point if the loop
                        ' exits early at 319.
                        For k = bandtotal To DetFactura.Rows.Count - 1
                            bandtotal = k
                            If saldofc > 0 Then
                                sw = 0
                                Dim codmoneda As Int64 = CLng(DetFactura.Rows(k).Item("CODMONEDA"))
                                Dim CotDebito As Decimal = CDec(DetFactura.Rows(k).Item("COTIZACIONDEBITO"))
                                Dim importeaplicar As Decimal = CDec(DetFactura.Rows(k).Item("Importe"))
                                Saldoo = CDec(DetFactura.Rows(k).Item("SALDOMONEDAPRINCIPAL"))
                                Dim cuota As Int64 = CLng(DetFactura.Rows(k).Item("CUOTA"))
                                Dim cotizaciondevalor As Decimal = CDec(DetFactura.Rows(k).Item("CotizacionDia"))
                                Dim cantdec As Integer = DetFactura.Rows(k).Item("CantidadDecimales")
                                Dim Aplicado As Decimal
                                Dim AplicadoPagare As Decimal
                                Dim aplicadomonedacobro As Decimal
                                Dim aplicadomonedafactura As Decimal

                                ' Rows whose Importe is zero or negative are skipped, including
                                ' rows already fully paid by an earlier form.
                                If importeaplicar > 0 Then
                                    Aplicado = importeaplicar
                                    ' Converts the row's Importe with CotDebito, rounded to the
                                    ' row's decimals using banker's rounding. For example, 100 ×
                                    ' 7000 gives 700000.
                                    Aplicado = Decimal.Round(Decimal.Multiply(Aplicado, CotDebito), CInt(cantdec))
                                    ' With saldofc at 500000, Aplicado is capped to 500000 and the
                                    ' form is exhausted. If saldofc exactly equals Aplicado, the
                                    ' ElseIf branch also leaves saldofc at 0 and sets band.
                                    If Aplicado > saldofc Then
                                        Aplicado = saldofc
                                        saldofc = 0
                                    ElseIf Aplicado <= saldofc Then
                                        saldofc = Decimal.Subtract(saldofc, Aplicado)
                                        band = 1
                                    End If
                                    'comienza el aplicado en moneda Factura
                                    AplicadoPagare = Aplicado
                                    ' Continuing the example with cotizacion1 = 7000 and 2
                                    ' decimals: 500000 / 7000 = 71.43, the amount taken off the
                                    ' form's SALDOCOBRO.
                                    aplicadomonedacobro = Decimal.Round(Decimal.Divide(Aplicado, cotizacion1), cantDecimales)
                                    'Comienza el aplicado en PyG
                                    aplicadomonedafactura = Decimal.Round(Decimal.Divide(Aplicado, CotDebito), cantdec)
                                    Aplicado = Decimal.Round(Decimal.Divide(Aplicado, CotDebito), cantdec)
                                    ' Once band is set, the value converted back to invoice
                                    ' currency is capped at the row's Importe. This stops rounding
                                    ' from applying more than is owed.
                                    If band = 1 Then
                                        If importeaplicar < aplicadomonedafactura Then
                                            aplicadomonedafactura = importeaplicar
                                            Aplicado = importeaplicar
                                        End If
                                    End If

                                    ' Every statement in this row shares these parameters. The
                                    ' values stay on the command for the next row unless
                                    ' overwritten.
                                    AsignarParametro(cmd, "@Aplicado", Aplicado)
                                    AsignarParametro(cmd, "@AplicadoFactura", aplicadomonedafactura)
                                    AsignarParametro(cmd, "@AplicadoMonedaCobro", aplicadomonedacobro)
                                    AsignarParametro(cmd, "@CodCobranza", CodCobranza)
                                    AsignarParametro(cmd, "@CodMoneda", detFormaCobro.Rows(s).Item("CodMoneda"))
                                    AsignarParametro(cmd, "@CodForCobro", detFormaCobro.Rows(s).Item("CodTipoCobro"))
                                    AsignarParametro(cmd, "@CodEmpresa", CodEmpresa)
                                    AsignarParametro(cmd, "@CodUsuario", CodUsuario)
                                    AsignarParametro(cmd, "@CodAplicacion", codaplicacion)
                                    AsignarParametro(cmd, "@CodVenta", DetFactura.Rows(k)("Codventa"))
                                    AsignarParametro(cmd, "@Cuota", DetFactura.Rows(k)("Cuota"))
                                    AsignarParametro(cmd, "@CodPagare", DetFactura.Rows(k)("CodPagare"))
                                    AsignarParametro(cmd, "@Cotizacion1Hoy", cotizacion1hoy)
                                    AsignarParametro(cmd, "@Cotizacion2Hoy", cotizacion2hoy)
                                    AsignarParametro(cmd, "@Cotizacion1ReciboHoy", cotizacion1recibohoy)
                                    AsignarParametro(cmd, "@Cotizacion2ReciboHoy", cotizacion2recibohoy)

                                    sql = ""
                                    ' Lowers the collection's outstanding amount for the matching
                                    ' currency and payment form, in that form's currency.
                                    sql = "UPDATE COBRANZAS SET SALDOCOBRO = SALDOCOBRO - @AplicadoMonedaCobro WHERE CODCOBRANZA = @CodCobranza and MON_CODMONEDA = @CodMoneda and CODFORCOBRO = @CodForCobro AND CODEMPRESA = @CodEmpresa"
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()

                                    ' A CodPagare of 0 sends the amount to a sale installment. Any
                                    ' other value sends it to a pagaré installment, using the
                                    ' parallel tables in the Else branch.
                                    If DetFactura.Rows(k)("CodPagare") = 0 Then

                                        sql = ""
                                        sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA"
                                        cmd.CommandText = sql
                                        ' The new key is MAX + 1. On an empty table MAX is NULL,
                                        ' the addition throws, the empty Catch swallows it, and
                                        ' sec keeps its earlier value, so 0 becomes 1.
                                        dr = cmd.ExecuteReader
                                        Try
                                            dr.Read()
                                            sec = dr("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            ' The reader must be closed before the next command
                                            ' runs on this connection, which by default allows
                                            ' only one open reader.
                                            dr.Close()
                                            If (sec = 0) Then
                                                sec = 1
                                            End If
                                        End Try

                                        sql = ""
                                        AsignarParametro(cmd, "@Sec", sec)
                                        ' IMPORTE receives @Aplicado, the invoice-currency value
                                        ' computed above, not the main-currency amount.
                                        sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, CODVENTA, CODNUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@Sec, @CodCobranza, @CodVenta, @Cuota, @CodMoneda, @CodForCobro, @Aplicado, @CodUsuario, @CodEmpresa, Getdate())"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA- @AplicadoFactura WHERE CODVENTA = @CodVenta AND CODNUMEROCUOTA = @Cuota"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        ' CODAFECTADA links to the row just inserted. TIPOAFECTADO
                                        ' receives @CodPagare, which is 0 on this path.
                                        sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO) VALUES(@CodAplicacion, @Sec, @CodCobranza, @CodMoneda, @CodForCobro, @FechaCobro, @CodPagare, @Cotizacion1Hoy, @Cotizacion2Hoy, @CodUsuario, @CodEmpresa, @Cotizacion1ReciboHoy, @Cotizacion2ReciboHoy, @CodVenta, @Cuota, @AplicadoMonedaCobro)"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        ' Reducing the row in place makes a later form that
                                        ' revisits this row apply only the remainder. In the
                                        ' example, 100 − 71.43 leaves 28.57.
                                        DetFactura.Rows(k)("Importe") = DetFactura.Rows(k)("Importe") - aplicadomonedafactura

                                    Else
                                        sql = ""
                                        ' Uses the same MAX + 1 key scheme as above, against
                                        ' FACTURAAFECTADA2.
                                        sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2"
                                        cmd.CommandText = sql
                                        dr = cmd.ExecuteReader
                                        Try
                                            dr.Read()
                                            sec = dr("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            dr.Close()
                                            If (sec = 0) Then
                                                sec = 1
                                            End If
                                        End Try
                                        sql = ""
                                        AsignarParametro(cmd, "@Sec", sec)
                                        sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, CODPAGARE, NUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@Sec, @CodCobranza, @CodPagare, @Cuota, @CodMoneda, @CodForCobro, @Aplicado, @CodUsuario, @CodEmpresa, Getdate())"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        ' The same invoice-currency amount is taken from both the
                                        ' installment and the pagaré total. Eliminar adds it back
                                        ' to both.
                                        sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO- @AplicadoFactura WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @Cuota"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE- @AplicadoFactura WHERE CODPAGARE = @CodPagare"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()


                                        sql = ""
                                        sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO) VALUES(@CodAplicacion, @Sec, @CodCobranza, @CodMoneda, @CodForCobro, @FechaCobro, @CodPagare, @Cotizacion1Hoy, @Cotizacion2Hoy, @CodUsuario, @CodEmpresa, @Cotizacion1ReciboHoy, @Cotizacion2ReciboHoy, @CodVenta, @Cuota, @AplicadoMonedaCobro)"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        DetFactura.Rows(k)("Importe") = DetFactura.Rows(k)("Importe") - aplicadomonedafactura

                                    End If
                                End If
                            Else
                                ' The budget is spent. Recording sw lets the next form step back
                                ' to this partly paid position.
                                sw = 1
                                Exit For
                            End If
                        Next

                    End If
                Next
            End If

            ' All balance changes and inserts for every form become visible together here.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback uses the same name the transaction was opened with at 120.
                myTrans.Rollback("GeneraCobro")
            Catch ex2 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbNewLine & ex2.Message)
                    Return False
                End If
            End Try
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False

        Finally
            ' Closes the connection through the same helper object that opened it, whatever the
            ' outcome.
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' A name already on the command has its value replaced. Otherwise the parameter is added.
    ''' Adding the same name twice would leave duplicate parameters on a command that the loops
    ''' reuse for many statements.
    ''' </summary>
    Private Shared Sub AsignarParametro(ByVal cmd As SqlCommand, ByVal nombre As String, ByVal valor As Object)
        If cmd.Parameters.Contains(nombre) Then
            cmd.Parameters(nombre).Value = valor
        Else
            cmd.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

End Class
