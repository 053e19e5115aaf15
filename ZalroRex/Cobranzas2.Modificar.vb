' Applies the payment rows of an existing receipt to the pending invoice installments and
' promissory-note installments of the rows passed in, all inside one SQL transaction. Each payment
' row carries an available balance in the principal currency, and that balance is spent across the
' invoice rows in order until it runs out. Each allocation lowers the receipt's SALDOCOBRO,
' records the affected document, lowers the installment balance and writes an APLICACIONRECIBO
' row. The remaining balance of each invoice row is also lowered in memory in DetFactura, so the
' next payment row sees only what is still owed. A single shared SqlCommand carries the
' transaction and a set of named parameters that are replaced for each row.
Imports System.Data.SqlClient

Imports Funcion.Funcion
Imports BD.ABD

Partial Public Class Cobranzas2

    ''' <summary>
    ''' Returns True after committing. On any exception it rolls back, shows a message box and
    ''' returns False. Only detFormaCobro and DetFactura drive the work; the row values are read by
    ''' column name and must convert to the declared types.
    ''' </summary>
    Public Function Modificar(ByVal CodCobranza As Long, ByVal CodUsuario As Long, ByVal CodSucursal As Long, ByVal CodEmpresa As Long,
                              ByVal CodComprobante As Long, ByVal NumComprobante As String,
                              ByVal TipoCobro As String, ByVal FechaCobro As String, ByVal TotalDescuento As Decimal,
                              ByVal CodMonedaCobro As Long, ByVal Cotizacion1MR As String, ByVal Cotizacion2MR As String, ByVal CodCliente As Long, ByVal CodCobrador As Long,
                              ByVal detFormaCobro As DataTable, ByVal DetFactura As DataTable,
                              ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable,
                              ByVal DetNCredito As DataTable, ByVal DetDefinido As DataTable,
                              ByVal canDecimalRecibo As Integer, ByVal Vuelto As Decimal) As Boolean
        cnn = New SqlConnection
        ' The connection comes from ser.Abrir and is closed in the Finally block, so every exit
        ' path releases it.
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The transaction is named "GeneraCobro" so the Catch block can roll back by that name.
        ' Every statement below runs through cmd, which is bound to this transaction.
        Dim t As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        cmd.Transaction = t
        ' A Nothing date is sent as an empty string rather than NULL.
        cmd.Parameters.AddWithValue("@FechaCobro", If(FechaCobro, ""))
        Dim CodVenta As Long
        ' The application number is computed once, so every APLICACIONRECIBO row inserted by this
        ' call shares the same CODAPLICACION.
        Dim CodAplicacion As Long = sentfuncion.Maximo("CODAPLICACION", "APLICACIONRECIBO") + 1
        ' Falls back to 1 only when Maximo returned -1.
        If CodAplicacion = 0 Then CodAplicacion = 1
        Dim Importe, Saldo, SaldoFC, sumatotal, Resto, SaldoFactura As Decimal
        Dim cantvuelto, CantidadDecimales, CantidadDecimalesFC As Integer
        Dim Cotiza, COTIZACIONFC As Decimal
        Dim Cotizacion1, Cotizacion2, cuota, cuota2 As Long
        Dim CantDecimalmonedaprincipal As Integer
        'Select Facturas Cobrar
        Try
            Dim x As Integer = 0
            Dim contaFC As Integer = 0
            Dim ImporteVuelto As Decimal
            Dim Cantidad As Decimal, CantidadFC As Long
            Dim cantfc, comptfc As Integer
            Dim seguir As Integer
            cantfc = 0
            comptfc = 0
            x = 0
            If detFormaCobro.Rows.Count > 0 Then

                ' cantfc and contaFC carry over from one payment row to the next, so the invoice
                ' loop resumes where the previous payment row stopped instead of starting again at
                ' the first invoice.
                For c = 0 To detFormaCobro.Rows.Count() - 1
                    Dim ImporteEfectivo As String
                    ImporteEfectivo = detFormaCobro.Rows(c)("importe")
                    ImporteEfectivo = ImporteEfectivo.Replace(".", "")
                    ImporteEfectivo = ImporteEfectivo.Replace(",", ".")
                    Dim cotizacion1REc, cotizacion2REc As Decimal
                    cotizacion1REc = detFormaCobro.Rows(c)("cotizacion1")
                    cotizacion2REc = detFormaCobro.Rows(c)("cotizacion2")
                    Dim cotizacion1RecHoy, cotizacion2RecHoy, cotizacion1RecibohHoy, cotizacion2RecibohHoy As String
                    cotizacion1RecHoy = detFormaCobro.Rows(c)("cotizacion1hoy")
                    cotizacion2RecHoy = detFormaCobro.Rows(c)("cotizacion2hoy")
                    cotizacion1RecibohHoy = detFormaCobro.Rows(c)("cotizacion1recibohoy")
                    cotizacion2RecibohHoy = detFormaCobro.Rows(c)("cotizacion2recibohoy")
                    CantidadDecimales = CInt(detFormaCobro.Rows(c)("CantidadDecimales"))
                    ' The quotation texts are converted from comma-decimal, dot-grouped form to
                    ' SQL form by dropping dots and then turning the comma into a dot, e.g.
                    ' "7.250,50" becomes "7250.50".
                    cotizacion1RecHoy = cotizacion1RecHoy.Replace(".", "")
                    cotizacion1RecHoy = cotizacion1RecHoy.Replace(",", ".")
                    cotizacion2RecHoy = cotizacion2RecHoy.Replace(".", "")
                    cotizacion2RecHoy = cotizacion2RecHoy.Replace(",", ".")
                    cotizacion1RecibohHoy = cotizacion1RecibohHoy.Replace(".", "")
                    cotizacion1RecibohHoy = cotizacion1RecibohHoy.Replace(",", ".")
                    cotizacion2RecibohHoy = cotizacion2RecibohHoy.Replace(".", "")
                    cotizacion2RecibohHoy = cotizacion2RecibohHoy.Replace(",", ".")
                    ' AsignarParametro replaces the previous row's value, so the same parameter
                    ' names can be set again on each pass of the loop.
                    AsignarParametro(cmd, "@CodMoneda", detFormaCobro.Rows(c)("CodMoneda"))
                    AsignarParametro(cmd, "@CodTipoCobro", detFormaCobro.Rows(c)("CodTipoCobro"))
                    AsignarParametro(cmd, "@Cotizacion1Hoy", cotizacion1RecHoy)
                    AsignarParametro(cmd, "@Cotizacion2Hoy", cotizacion2RecHoy)
                    AsignarParametro(cmd, "@Cotizacion1ReciboHoy", cotizacion1RecibohHoy)
                    AsignarParametro(cmd, "@Cotizacion2ReciboHoy", cotizacion2RecibohHoy)
                    sql = ""
                    If DetFactura.Rows.Count > 0 Then
                        ' SaldoFC is the amount this payment row can still apply, in the principal
                        ' currency. It is reduced as invoices consume it.
                        SaldoFC = detFormaCobro.Rows(c)("SaldoFC")
                        CantDecimalmonedaprincipal = detFormaCobro.Rows(c)("DecimalMonedaPrincipal")
                        ' When the previous payment row ran out of balance (contaFC = 1), the
                        ' start index steps back one invoice. The invoice before the stop point
                        ' may have been only partly covered, and an invoice already fully paid is
                        ' skipped by the Saldo > 0 check.
                        If contaFC <> 0 Then
                            If cantfc > 0 Then
                                cantfc = cantfc - 1
                            End If
                        End If
                        ' Ends the whole payment loop when the resume index has reached the
                        ' invoice count.
                        If cantfc = DetFactura.Rows.Count Then
                            Exit For
                        End If
                        For fc = cantfc To DetFactura.Rows.Count - 1
                            cantfc = fc
                            ' When the payment balance is used up, the Else branch sets contaFC
                            ' and leaves the invoice loop. cantfc then still points at this
                            ' unprocessed invoice.
                            If SaldoFC > 0 Then
                                contaFC = 0
                                CodMonedaCobro = DetFactura.Rows(fc)("CODMONEDA")
                                COTIZACIONFC = DetFactura.Rows(fc)("COTIZACIONDEBITO")
                                ' Saldo is the invoice's pending amount in its own currency, read
                                ' from the in-memory row that earlier payment rows have already
                                ' reduced.
                                Saldo = DetFactura.Rows(fc)("Importe")
                                SaldoFactura = DetFactura.Rows(fc)("SALDOMONEDAPRINCIPAL")
                                cuota = DetFactura.Rows(fc)("CUOTA")
                                Cotiza = DetFactura.Rows(fc)("CotizacionDia")
                                CantidadDecimalesFC = DetFactura.Rows(fc)("CantidadDecimales")
                                AsignarParametro(cmd, "@CodVentaFactura", DetFactura.Rows(fc)("Codventa"))
                                AsignarParametro(cmd, "@Cuota", DetFactura.Rows(fc)("Cuota"))
                                AsignarParametro(cmd, "@CodPagare", DetFactura.Rows(fc)("CodPagare"))
                                If Saldo > 0 Then
                                    Importe = Saldo
                                    ' Converts the pending amount to the principal currency. For
                                    ' example, Saldo 100 at COTIZACIONFC 7000 with 2 decimals
                                    ' gives 700000.
                                    Importe = Math.Round(Importe * COTIZACIONFC, CantidadDecimalesFC)
                                    ' The allocation is capped at what the payment row has left.
                                    ' With SaldoFC 500000, Importe becomes 500000 and the payment
                                    ' row is exhausted. Otherwise the whole invoice is paid and
                                    ' the leftover stays in SaldoFC.
                                    If Importe > SaldoFC Then
                                        Importe = SaldoFC
                                        SaldoFC = 0
                                    Else
                                        If Importe <= SaldoFC Then
                                            SaldoFC = SaldoFC - Importe
                                            seguir = 1
                                        End If
                                    End If
                                    sumatotal = Importe
                                    ' Cantidad is the allocation expressed in the payment row's
                                    ' currency, using that row's first quotation and decimal
                                    ' count. It is what SALDOCOBRO and IMPMONCOBRO are reduced or
                                    ' recorded by.
                                    Cantidad = Math.Round(Importe / cotizacion1REc, CantidadDecimales)
                                    ' Converts back to the invoice currency. In the example,
                                    ' 500000 / 7000 rounds to 71.43, which is the amount taken off
                                    ' the installment.
                                    ImporteVuelto = Math.Round(Importe / COTIZACIONFC, CantidadDecimalesFC)
                                    Importe = Math.Round(Importe / COTIZACIONFC, CantidadDecimalesFC)
                                    ' seguir is set when the invoice was fully covered. Rounding
                                    ' the two conversions can then yield slightly more than Saldo,
                                    ' so the amount is clamped to Saldo. seguir is not cleared
                                    ' between invoices.
                                    If seguir = 1 Then
                                        If Saldo < ImporteVuelto Then
                                            ImporteVuelto = Saldo
                                            Importe = Saldo
                                        End If
                                    End If


                                    Dim ImporteU, ImporteVueltoU, CantidadU As String
                                    ' The Decimal-to-String assignments use the current culture.
                                    ' The replacements that follow expect comma decimals and dot
                                    ' grouping, so "71,43" becomes "71.43" for the SQL text.
                                    ImporteU = Importe
                                    ImporteVueltoU = ImporteVuelto
                                    CantidadU = Cantidad

                                    ImporteU = ImporteU.Replace(".", "")
                                    ImporteU = ImporteU.Replace(",", ".")
                                    ImporteVueltoU = ImporteVueltoU.Replace(".", "")
                                    ImporteVueltoU = ImporteVueltoU.Replace(",", ".")
                                    CantidadU = CantidadU.Replace(".", "")
                                    CantidadU = CantidadU.Replace(",", ".")
                                    sql = ""
                                    ' Lowers the receipt's outstanding amount for this currency
                                    ' and payment type by the amount applied, in the payment
                                    ' currency.
                                    sql = "UPDATE COBRANZAS SET " & _
                                        "SALDOCOBRO = " & _
                                        "SALDOCOBRO - " & CantidadU & _
                                        " WHERE CODCOBRANZA = " & CodCobranza & _
                                        " and MON_CODMONEDA = @CodMoneda" & _
                                        " and CODFORCOBRO = @CodTipoCobro" & _
                                        " AND CODEMPRESA = " & CodEmpresa & _
                                        ""
                                    cmd.CommandText = sql
                                    cmd.ExecuteNonQuery()
                                    '--ACTUALIZAR LA COBRANZAS CON EL SALDO

                                    'INSERTAR DETALLE DE LA FACTURAS
                                    If DetFactura.Rows(fc)("CodPagare") = 0 Then
                                        ' CodPagare = 0 marks a plain invoice installment. Any
                                        ' other value is a promissory note and is handled by the
                                        ' Else branch with the "2" tables.
                                        sql = ""
                                        sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA"

                                        cmd.CommandText = sql
                                        ' The reader must be closed before the next
                                        ' ExecuteNonQuery on this connection, which is why Close
                                        ' sits in Finally.
                                        dr = cmd.ExecuteReader()
                                        Try
                                            dr.Read()
                                            CodVenta = dr("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            dr.Close()
                                            ' If the read throws, for example because MAX is NULL
                                            ' on an empty table, the error is swallowed and
                                            ' CodVenta keeps its earlier value. 1 is used only
                                            ' when nothing was set before.
                                            If CodVenta = 0 Then CodVenta = 1
                                        End Try
                                        sql = ""
                                        ' Records the invoice installment as affected by this
                                        ' receipt, with the amount in the invoice currency.
                                        sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, " & _
                                            "CODVENTA, CODNUMEROCUOTA, CODMONEDA, CODFORCOBRO, " & _
                                            "IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & _
                                            CodVenta & ", " & CodCobranza & ", @CodVentaFactura" & _
                                            ", @Cuota, @CodMoneda" & _
                                            ", @CodTipoCobro, " & _
                                            ImporteU & ", " & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        ' Lowers the installment balance by the invoice-currency
                                        ' amount, matched through the @CodVentaFactura and @Cuota
                                        ' parameters.
                                        sql = "UPDATE FACTURACOBRAR SET " & _
                                                "SALDOCUOTA = SALDOCUOTA- " & ImporteVueltoU & " WHERE CODVENTA = @CodVentaFactura AND CODNUMEROCUOTA = @Cuota"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()
                                        'APLICACION DE RECIBO
                                        sql = ""
                                        ' Links the receipt, the affected record (CodVenta) and
                                        ' the installment. TIPOAFECTADO gets the CodPagare value
                                        ' (0 here), and IMPMONCOBRO gets the amount in the payment
                                        ' currency.
                                        sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, " & _
                                        "CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO, COTIZACION1, " & _
                                        "COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO) VALUES(" & CodAplicacion & ", " & CodVenta & "," & CodCobranza & ", " & _
                                        "@CodMoneda, " & _
                                        "@CodTipoCobro, @FechaCobro, @CodPagare, @Cotizacion1Hoy, @Cotizacion2Hoy, " & _
                                       CodUsuario & ", " & CodEmpresa & ",  @Cotizacion1ReciboHoy, " & _
                                       "@Cotizacion2ReciboHoy, @CodVentaFactura, @Cuota, " & CantidadU & ")"

                                        ' After this insert, the in-memory invoice amount is
                                        ' reduced by ImporteVuelto. With 100 owed and 71.43
                                        ' applied, the next payment row sees 28.57.
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()
                                        'Fin Aplicacion
                                        DetFactura.Rows(fc)("Importe") = DetFactura.Rows(fc)("Importe") - ImporteVuelto
                                    Else
                                        sql = ""
                                        sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2"

                                        cmd.CommandText = sql
                                        ' Same MAX + 1 numbering as the invoice branch, here over
                                        ' FACTURAAFECTADA2.
                                        dr = cmd.ExecuteReader()
                                        Try
                                            dr.Read()
                                            CodVenta = dr("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            dr.Close()
                                            If CodVenta = 0 Then CodVenta = 1
                                        End Try
                                        sql = ""
                                        'INSERTAR DETALLE DE LA FACTURAS
                                        sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, " & _
                                            "CODPAGARE, NUMEROCUOTA, CODMONEDA, CODFORCOBRO, " & _
                                            "IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & _
                                            CodVenta & ", " & CodCobranza & ", @CodPagare" & _
                                            ", @Cuota, @CodMoneda" & _
                                            ", @CodTipoCobro, " & _
                                            ImporteU & ", " & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        'actualizar pagares cuotas si hay deudas
                                        sql = "UPDATE PAGARECUOTAS SET " & _
                                                "SALDO = SALDO- " & ImporteVueltoU & " WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @Cuota"
                                        ' Updates the note installment and then the note total by
                                        ' the same invoice-currency amount, so both balances stay
                                        ' in step.
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()
                                        sql = ""
                                        sql = "UPDATE PAGARE SET " & _
                                                "SALDOPAGARE = SALDOPAGARE- " & ImporteVueltoU & " WHERE CODPAGARE = @CodPagare"
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()
                                        'APLICACION DE RECIBO
                                        sql = ""
                                        ' Same application record as the invoice branch.
                                        ' TIPOAFECTADO receives the non-zero CodPagare.
                                        sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, " & _
                                        "CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO, COTIZACION1, " & _
                                        "COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO) VALUES(" & CodAplicacion & ", " & CodVenta & ", " & CodCobranza & ",  @CodMoneda, " & _
                                        "@CodTipoCobro, @FechaCobro, @CodPagare, @Cotizacion1Hoy, @Cotizacion2Hoy, " & _
                                       CodUsuario & ", " & CodEmpresa & ",  @Cotizacion1ReciboHoy, " & _
                                       "@Cotizacion2ReciboHoy,@CodVentaFactura, @Cuota, " & CantidadU & ")"

                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()
                                        'Fin Aplicacion
                                        ' Actualizar el detalle del Pagare
                                        DetFactura.Rows(fc)("Importe") = DetFactura.Rows(fc)("Importe") - ImporteVuelto
                                    End If

                                End If
                            Else
                                ' Flags the exhaustion so the next payment row steps back to the
                                ' previous invoice.
                                contaFC = 1
                                Exit For
                            End If
                        Next
                    End If

                Next
            End If
            ' Nothing is persisted until this commit. A failure in any statement undoes every
            ' update made for all rows.
            t.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If the rollback itself fails with a SqlException while the connection is still
                ' attached, that rollback error is reported instead of the original one.
                t.Rollback("GeneraCobro")
            Catch exRollback As SqlException
                If t.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & exRollback.Message)
                    Return False
                End If
            End Try
            ' Reached when the rollback succeeded, or when it failed after the connection was
            ' already gone.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Runs on success and on failure, after the Return value has been set.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Replaces a named parameter so the shared command can be reused on each loop pass without a
    ''' duplicate-name error. Nothing is sent as DBNull.Value, while values already holding DBNull
    ''' pass through unchanged.
    ''' </summary>
    Private Shared Sub AsignarParametro(ByVal cmd As SqlCommand, ByVal nombre As String, ByVal valor As Object)
        If cmd.Parameters.Contains(nombre) Then
            cmd.Parameters.RemoveAt(nombre)
        End If
        cmd.Parameters.AddWithValue(nombre, If(valor, DBNull.Value))
    End Sub
End Class
