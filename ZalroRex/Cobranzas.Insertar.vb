' Records one collection receipt in a single SQL Server transaction and returns its number, or 0
' after showing the error in a message box. The receipt number is taken first. Each payment-form
' row then becomes a COBRANZAS row, with forms of the same currency and payment type summed into
' one row. Each form's principal-currency amount is spread, in row order, over the outstanding
' installments in DetFactura, writing allocation rows, lowering sale or promissory-note balances
' and reducing each row's Importe in the caller's DataTable. Cheque, card, credit-note and defined
' details follow under the same number, reusing one shared command, reader and connection.
Imports System.Data.SqlClient
Imports System.Math
Imports Funcion.Cadenas

Partial Public Class Cobranzas

    'Registrar una cobranza
    Public Function Insertar(ByVal CodUsuario As Long,
                          ByVal CodSucursal As Long,
                          ByVal CodEmpresa As Long,
                          ByVal CodComprobante As Long,
                          ByVal NumComprobante As String,
                          ByVal TipoCobro As String,
                          ByVal FechaCobro As String,
                          ByVal TotalDescuento As Decimal,
                          ByVal CodMonedaCobro As Long,
                          ByVal Cotizacion1MR As String,
                          ByVal Cotizacion2MR As String,
                          ByVal CodCliente As Long,
                          ByVal CodCobrador As Long,
                          ByVal detFormaCobro As DataTable,
                          ByVal DetFactura As DataTable,
                          ByVal DetCheque As DataTable,
                          ByVal DetTarjeta As DataTable,
                          ByVal DetNCredito As DataTable,
                          ByVal DetDefinido As DataTable,
                          ByVal canDecimalRecibo As Integer,
                          ByVal Vuelto As Decimal,
                          ByVal FechaProceso As String) As Long
        ' The connection comes from ser.Abrir and replaces the instance created on the line above.
        ' It must already be open, because BeginTransaction is called on it directly with no Open
        ' call in between.
        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' This one command runs every statement in the method. That is why each parameterised
        ' statement below clears the parameter collection before adding its own; otherwise a
        ' repeated name such as @CodMoneda would be added twice.
        Dim Comando As SqlCommand = cnn.CreateCommand()
        Dim tran As SqlTransaction
        ' The transaction is given the name GeneraCobro, and the Catch block passes the same name
        ' to Rollback, so every statement issued after this line is undone together.
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        Comando.Connection = cnn
        ' SqlCommand refuses to execute on a connection with a pending local transaction unless
        ' its Transaction property refers to that transaction, so this assignment is needed before
        ' the first ExecuteScalar.
        Comando.Transaction = tran
        Dim codCabecera As Long


        ' The receipt number is the current highest plus one, read inside the transaction with the
        ' range held until commit, and a result of 0 is replaced by 1.
        Comando.CommandText = "SELECT ISNULL(MAX(CODCOBRANZA),0) FROM COBRANZAS WITH (UPDLOCK, HOLDLOCK)"
        codCabecera = CLng(Comando.ExecuteScalar()) + 1
        If codCabecera = 0 Then : codCabecera = 1 : End If

        Try
            Dim i As Long
            Dim Canti_detalle2, g, imp, imp2, imp3, ImporteFormaCobro, imp4 As Decimal
            Dim CotizacionMov As Decimal
            Dim CotizacionDia As Decimal
            Dim SaldoCotizacionMonedaPrincipal As Decimal
            Dim colocado As Integer
            Dim codmonedaDet As Long
            Dim cuota As Long
            Dim decimal_afectada As Integer

            Dim cuotacredito As Long
            Dim CuotaNumero As Long

            ' huboError and i0 survive from one payment form to the next: i0 remembers the
            ' DetFactura row where the previous form stopped, and huboError records that it
            ' stopped because its money ran out rather than because the rows ran out.
            Dim huboError As Integer = 0
            Dim i0 As Integer = 0
            Dim i1 As Integer = 0
            Dim i2 As Integer = 0

            ' The cheque, card, credit-note and defined sections are also inside this block, so
            ' with no payment-form rows nothing is written, yet the commit still runs and the
            ' receipt number is returned.
            If detFormaCobro.Rows.Count > 0 Then
                For b As Integer = 0 To detFormaCobro.Rows.Count - 1
                    Dim impCobro As String = detFormaCobro.Rows(b)("importe")
                    ' Looks for a row this receipt already has for the same currency, payment type
                    ' and company, so that two payment-form rows sharing currency and type are
                    ' merged into one COBRANZAS row instead of inserted twice.
                    sql = "select isnull(CODCOBRANZA,0) as existe from COBRANZAS where CODCOBRANZA = " & codCabecera & " and MON_CODMONEDA = @CodMoneda and CODFORCOBRO = @CodTipoCobro AND CODEMPRESA = " & CodEmpresa & ""
                    Comando.CommandText = sql
                    Comando.Parameters.Clear()
                    Comando.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(b)("CodMoneda"))
                    Comando.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(b)("CodTipoCobro"))
                    ' The shared reader must be closed before the next statement runs on this
                    ' connection, which is why Close sits in the Finally block below.
                    dr = Comando.ExecuteReader
                    Dim bnd As Integer = 0
                    Try
                        ' When no row exists, dr("existe") throws because the reader has no
                        ' current row; the empty Catch swallows it and bnd stays 0. A found row
                        ' returns CODCOBRANZA, which is at least 1, so bnd becomes 1.
                        dr.Read()
                        If dr("existe") = 0 Then
                            bnd = 0
                        Else
                            bnd = 1
                        End If
                    Catch
                    Finally
                        dr.Close()
                    End Try

                    ' Turns text with dot grouping and a decimal comma into a form SQL Server
                    ' parses: "1.234,56" loses its dots to "1234,56", then the comma becomes a
                    ' point, giving "1234.56". The two quotations get the same treatment below.
                    impCobro = impCobro.Replace(".", "")
                    impCobro = impCobro.Replace(",", ".")
                    Dim cotizac1 As String = detFormaCobro.Rows(b)("cotizacion1")
                    Dim cotizac2 As String = detFormaCobro.Rows(b)("cotizacion2")
                    cotizac1 = cotizac1.Replace(".", "")
                    cotizac1 = cotizac1.Replace(",", ".")
                    cotizac2 = cotizac2.Replace(".", "")
                    cotizac2 = cotizac2.Replace(",", ".")
                    If bnd = 0 Then
                        'INSERTA EN TABLA COBRANZAS LA FORMA DE COBRO
                        sql = ""
                        ' A new row starts with SALDOCOBRO equal to IMPORTECOBRO. CODMONEDA and
                        ' MON_CODMONEDA both take the form's currency, while MONEDARECIBO takes
                        ' the receipt currency passed in. The amount and quotations are sent as
                        ' strings for SQL Server to convert.
                        sql = "INSERT INTO COBRANZAS(CODCOBRANZA, MON_CODMONEDA, CODFORCOBRO, CODCOMPROBANTE, NUMCOMPROBANTE, TIPCOBRO, " & _
                                                    " IMPORTECOBRO, SALDOCOBRO,FECHACOBRO, TOTALDESCUENTO, COTIZACION1, COTIZACION2, COTIZACION1MR, COTIZACION2MR, " & _
                                                    "CODCLIENTE, CODCOBRADOR, MONEDARECIBO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODMONEDA, FECGRA, " & _
                                                    "VUELTOMR, FECHAPROCESO)" & _
                                        "VALUES(" & codCabecera & ", @CodMoneda, @CodTipoCobro, " & _
                                                    " " & CodComprobante & ", " & _
                                                    "@NumComprobante, @TipoCobro, " & _
                                                    "@ImporteCobro, @ImporteCobro, @FechaCobro, " & _
                                                    " " & TotalDescuento & ", @Cotizacion1, @Cotizacion2, @Cotizacion1MR , @Cotizacion2MR , " & _
                                                    " " & CodCliente & ", " & CodCobrador & ", " & CodMonedaCobro & ", " & CodUsuario & ", " & _
                                                    CodEmpresa & ", " & CodSucursal & ", " & _
                                                    " @CodMoneda, GETDATE(), " & Vuelto & ", @FechaProceso)"
                        Comando.CommandText = sql
                        Comando.Parameters.Clear()
                        ' The insert reads CODMONEDA and CODTIPOCOBRO while the lookup above reads
                        ' CodMoneda and CodTipoCobro; DataRow column lookup by name ignores case,
                        ' so both reach the same columns.
                        Comando.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(b)("CODMONEDA"))
                        Comando.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(b)("CODTIPOCOBRO"))
                        Comando.Parameters.AddWithValue("@NumComprobante", NumComprobante & "")
                        Comando.Parameters.AddWithValue("@ImporteCobro", impCobro & "")
                        Comando.Parameters.AddWithValue("@Cotizacion1", cotizac1 & "")
                        Comando.Parameters.AddWithValue("@Cotizacion2", cotizac2 & "")
                        Comando.Parameters.AddWithValue("@TipoCobro", TipoCobro & "")
                        Comando.Parameters.AddWithValue("@FechaCobro", FechaCobro & "")
                        Comando.Parameters.AddWithValue("@Cotizacion1MR", Cotizacion1MR & "")
                        Comando.Parameters.AddWithValue("@Cotizacion2MR", Cotizacion2MR & "")
                        Comando.Parameters.AddWithValue("@FechaProceso", FechaProceso & "")
                        Comando.ExecuteNonQuery()
                    Else

                        'ACTUALIZAMOS LA TABLA COBRANZAS(IMPORTE) SI EXISTE LA FORMA DE COBRO
                        sql = ""
                        ' Merging adds the amount to both IMPORTECOBRO and SALDOCOBRO, keeping the
                        ' balance equal to the running total of the merged forms.
                        sql = "UPDATE COBRANZAS SET IMPORTECOBRO = IMPORTECOBRO + @ImporteCobro, SALDOCOBRO = SALDOCOBRO + @ImporteCobro WHERE CODCOBRANZA = " & codCabecera & " and MON_CODMONEDA = @CodMoneda and CODFORCOBRO = @CodTipoCobro AND CODEMPRESA = " & CodEmpresa & ""
                        Comando.CommandText = sql
                        Comando.Parameters.Clear()
                        Comando.Parameters.AddWithValue("@ImporteCobro", impCobro & "")
                        Comando.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(b)("CodMoneda"))
                        Comando.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(b)("CodTipoCobro"))
                        Comando.ExecuteNonQuery()
                    End If
                    ' The allocation runs once per payment form and uses that form's amount in the
                    ' principal currency, so the forms are applied to the installments one after
                    ' another in row order.
                    If DetFactura.Rows.Count > 0 Then
                        ImporteFormaCobro = detFormaCobro.Rows(b)("importeMonedaPrincipal")
                        canDecimalRecibo = detFormaCobro.Rows(b)("DecimalMonedaPrincipal")
                        ' When the previous form ran out, i0 points at the first untouched row.
                        ' Backing up one row revisits the installment it may have paid only in
                        ' part: its in-memory Importe was already reduced, so only the remainder
                        ' is charged to this form. A row that was paid in full now has Importe 0
                        ' and is skipped by the g > 0 test.
                        If huboError <> 0 Then
                            If i0 > 0 Then
                                i0 = i0 - 1
                            End If
                        End If
                        For fila As Integer = i0 To DetFactura.Rows.Count - 1
                            i0 = fila
                            ' The amount is checked before each row, so a form that hits exactly 0
                            ' on one row only exits when the loop reaches the next row, leaving i0
                            ' on that untouched row.
                            If ImporteFormaCobro > 0 Then
                                huboError = 0
                                codmonedaDet = DetFactura.Rows(i0)("CODMONEDA")
                                CotizacionMov = DetFactura.Rows(i0)("COTIZACIONDEBITO")
                                g = DetFactura.Rows(i0)("Importe")
                                SaldoCotizacionMonedaPrincipal = DetFactura.Rows(i0)("SALDOMONEDAPRINCIPAL")
                                cuota = DetFactura.Rows(i0)("CUOTA")
                                CotizacionDia = DetFactura.Rows(i0)("CotizacionDia")
                                decimal_afectada = DetFactura.Rows(i0)("CantidadDecimales")
                                ' Installments with nothing left owing in memory are skipped and
                                ' write nothing.
                                If g > 0 Then
                                    imp = g
                                    ' Converts the outstanding installment amount to the principal
                                    ' currency with its debit quotation, rounded to the
                                    ' installment's decimals: g = 100, quotation 3, decimals 0
                                    ' gives 300.
                                    imp = Round(imp * CotizacionMov, decimal_afectada)

                                    ' If the installment needs more than the form has left, it
                                    ' takes all of it: with 200 left, imp becomes 200 and the
                                    ' remainder 0. With 500 left, imp stays 300 and 200 remains
                                    ' for the next installment.
                                    If imp > ImporteFormaCobro Then
                                        imp = ImporteFormaCobro
                                        ImporteFormaCobro = 0
                                    ElseIf imp <= ImporteFormaCobro Then
                                        ImporteFormaCobro = ImporteFormaCobro - imp
                                        colocado = 1

                                    End If
                                    ' Converts the applied amount back to the installment's
                                    ' currency: 200 / 3 = 66.67, rounded to 0 decimals gives 67.
                                    ' Math.Round on Decimal uses banker's rounding by default, so
                                    ' midpoints go to the even digit.
                                    imp2 = Round(imp / CotizacionMov, decimal_afectada)
                                    imp3 = Round(imp / CotizacionMov, decimal_afectada)
                                    ' After a full-coverage case, rounding both ways can overshoot
                                    ' the balance: g = 1, quotation 0.6, decimals 0 gives imp =
                                    ' Round(0.6) = 1, then back Round(1.667) = 2. The clamp brings
                                    ' both back to 1.
                                    If colocado = 1 Then
                                        If g < imp2 Then
                                            imp2 = g
                                            imp3 = g
                                        End If
                                    End If
                                    ' Converting Decimal to String uses the current culture; the
                                    ' replacements that follow yield SQL-parsable text, so "66,67"
                                    ' becomes "66.67". impMax is the amount stored on the
                                    ' allocation row, and impMaxCota is the amount subtracted from
                                    ' the balances.
                                    Dim impMax As String = imp3
                                    Dim impMaxCota As String = imp2


                                    impMax = impMax.Replace(".", "")
                                    impMax = impMax.Replace(",", ".")
                                    impMaxCota = impMaxCota.Replace(".", "")
                                    impMaxCota = impMaxCota.Replace(",", ".")

                                    ' A CodPagare of 0 marks an installment of a sale kept in
                                    ' FACTURACOBRAR. Any other value marks an installment of a
                                    ' promissory note, whose installment row and header are both
                                    ' lowered.
                                    If DetFactura.Rows(i0)("CodPagare") = 0 Then
                                        'INSERTAMOS EN TABLA FACTURAAFECTADAS LA CADA CUOTA PARA UNA VENTA
                                        sql = ""
                                        sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA"
                                        Comando.CommandText = sql
                                        dr = Comando.ExecuteReader
                                        Try
                                            dr.Read()
                                            ' On an empty table MAX is NULL, adding 1 throws and
                                            ' the empty Catch swallows it. i then keeps the value
                                            ' it already holds, and the zero check turns it into 1
                                            ' only while it is still 0.
                                            i = dr("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            dr.Close()
                                            If i = 0 Then : i = 1 : End If
                                        End Try

                                        sql = ""
                                        ' The allocation row links the receipt, the sale and its
                                        ' installment to the paying form's currency and payment
                                        ' type, with the amount in the installment's currency.
                                        sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, CODVENTA, CODNUMEROCUOTA, CODMONEDA, CODFORCOBRO, " & _
                                                                                 "IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                                                                         "VALUES(" & i & ", " & codCabecera & ", @CodVenta, " & _
                                                                                            "@Cuota, @CodMoneda, " & _
                                                                                            "@CodTipoCobro, @Importe, " & _
                                                                                            "" & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                        Comando.CommandText = sql
                                        Comando.Parameters.Clear()
                                        Comando.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(i0)("Codventa"))
                                        Comando.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i0)("Cuota"))
                                        Comando.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(b)("CodMoneda"))
                                        Comando.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(b)("CodTipoCobro"))
                                        Comando.Parameters.AddWithValue("@Importe", impMax & "")
                                        Comando.ExecuteNonQuery()

                                        'ACTUALIZAMOS SALDO CUOTA VENTA
                                        sql = ""
                                        ' The installment balance drops by the same amount
                                        ' recorded on the allocation row.
                                        sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA- @ImporteCuota WHERE CODVENTA = @CodVenta AND CODNUMEROCUOTA = @Cuota"
                                        Comando.CommandText = sql
                                        Comando.Parameters.Clear()
                                        Comando.Parameters.AddWithValue("@ImporteCuota", impMaxCota & "")
                                        Comando.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(i0)("Codventa"))
                                        Comando.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i0)("Cuota"))
                                        Comando.ExecuteNonQuery()

                                        ' Lowering Importe in memory is what the back-up step
                                        ' above relies on: the next form sees only the unpaid
                                        ' remainder. The table belongs to the caller, so the
                                        ' caller sees these reductions after the method returns.
                                        DetFactura.Rows(i0)("Importe") = DetFactura.Rows(i0)("Importe") - imp2
                                    Else

                                        'INSERTAMOS EN TABLA FACTURAAFECTADAS LA CADA CUOTA PARA UNA VENTA
                                        sql = ""
                                        ' Promissory-note allocations are numbered separately from
                                        ' their own table, using the same MAX + 1 scheme and the
                                        ' same empty-table handling.
                                        sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2"
                                        Comando.CommandText = sql
                                        dr = Comando.ExecuteReader
                                        Try
                                            dr.Read()
                                            i = dr("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            dr.Close()
                                            If i = 0 Then : i = 1 : End If
                                        End Try

                                        sql = ""
                                        sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, CODPAGARE, NUMEROCUOTA, CODMONEDA, CODFORCOBRO, " & _
                                                                                 "IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                                                                         "VALUES(" & i & ", " & codCabecera & ", @CodPagare, " & _
                                                                                            "@Cuota, @CodMoneda, " & _
                                                                                            "@CodTipoCobro, @Importe, " & _
                                                                                            "" & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                        Comando.CommandText = sql
                                        Comando.Parameters.Clear()
                                        Comando.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i0)("CodPagare"))
                                        Comando.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i0)("Cuota"))
                                        Comando.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(b)("CodMoneda"))
                                        Comando.Parameters.AddWithValue("@CodTipoCobro", detFormaCobro.Rows(b)("CodTipoCobro"))
                                        Comando.Parameters.AddWithValue("@Importe", impMax & "")
                                        Comando.ExecuteNonQuery()

                                        'ACTUALIZAMOS SALDO CUOTA PAGARE
                                        sql = ""
                                        ' The note's installment balance and, in the next
                                        ' statement, the note header's balance both fall by the
                                        ' same amount, so the header moves in step with its
                                        ' installments.
                                        sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO- @ImporteCuota WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @Cuota"
                                        Comando.CommandText = sql
                                        Comando.Parameters.Clear()
                                        Comando.Parameters.AddWithValue("@ImporteCuota", impMaxCota & "")
                                        Comando.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i0)("CodPagare"))
                                        Comando.Parameters.AddWithValue("@Cuota", DetFactura.Rows(i0)("Cuota"))
                                        Comando.ExecuteNonQuery()

                                        'ACTUALIZAMOS SALDO DEL PAGARE
                                        sql = ""
                                        sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE- @ImporteCuota WHERE CODPAGARE = @CodPagare"
                                        Comando.CommandText = sql
                                        Comando.Parameters.Clear()
                                        Comando.Parameters.AddWithValue("@ImporteCuota", impMaxCota & "")
                                        Comando.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(i0)("CodPagare"))
                                        Comando.ExecuteNonQuery()

                                        ' Same in-memory reduction as for sale installments, so
                                        ' the next payment form only sees the rest.
                                        DetFactura.Rows(i0)("Importe") = DetFactura.Rows(i0)("Importe") - imp2
                                    End If
                                End If
                            Else
                                ' The flag makes the next payment form back up one row before
                                ' resuming from i0.
                                huboError = 1
                                Exit For
                            End If
                        Next
                    End If
                Next

                'CHEQUES
                If DetCheque.Rows.Count > 0 Then
                    ' Every received cheque is stored with state code 2; the cards and credit
                    ' notes below use 0.
                    Dim w_estadopend As Long = 2
                    For A As Integer = 0 To DetCheque.Rows.Count - 1
                        ' Only the cheque amount has its grouping dots removed here, while the two
                        ' quotations are passed through Reemplazar.
                        Dim impcheque As String = DetCheque.Rows(A)("importe")
                        impcheque = impcheque.Replace(".", "")
                        impcheque = impcheque.Replace(",", ".")
                        Dim cotizac1 As String = DetCheque.Rows(A)("cotizacion1")
                        Dim cotizac2 As String = DetCheque.Rows(A)("cotizacion2")
                        sql = ""
                        ' COB_CODMONEDA and CODMONEDA both receive @CodMoneda. CodUsuario is
                        ' written inside quotes, as a text literal, unlike the other codes.
                        sql = "INSERT INTO CHEQUERECIBIDO(CODCOBRANZA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, COB_CODMONEDA, CODFORCOBRO, " & _
                                                "NUMCHEQUE, CODMONEDA, CODBANCO, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, LIBRADOR," & _
                                                " FECGRA) " & _
                                            "VALUES (" & codCabecera & "," & CodSucursal & "," & w_estadopend & ", '" & CodUsuario & "'," & CodEmpresa & ", " & _
                                            "@CodMoneda, " & _
                                              "@CodTipoFP, " & "@NumCheque, " & _
                                                "@CodMoneda, " & "@CodBanco, " & "@Vencimiento, " & _
                                                "@Importe, " & "@Cotizacion1, " & "@Cotizacion2, " & "@Librador, " & _
                                                " Getdate() )"
                        Comando.CommandText = sql
                        Comando.Parameters.Clear()
                        Comando.Parameters.AddWithValue("@CodMoneda", DetCheque.Rows(A)("codmoneda"))
                        Comando.Parameters.AddWithValue("@CodTipoFP", DetCheque.Rows(A)("codTipoFP"))
                        Comando.Parameters.AddWithValue("@CodBanco", DetCheque.Rows(A)("codbanco"))
                        Comando.Parameters.AddWithValue("@Importe", impcheque & "")
                        Comando.Parameters.AddWithValue("@NumCheque", DetCheque.Rows(A)("numerocheque") & "")
                        Comando.Parameters.AddWithValue("@Vencimiento", DetCheque.Rows(A)("Vencimiento") & "")
                        Comando.Parameters.AddWithValue("@Cotizacion1", Reemplazar(cotizac1, ",", ".") & "")
                        Comando.Parameters.AddWithValue("@Cotizacion2", Reemplazar(cotizac2, ",", ".") & "")
                        Comando.Parameters.AddWithValue("@Librador", DetCheque.Rows(A)("librador") & "")
                        Comando.ExecuteNonQuery()
                    Next
                End If

                'TARJETA
                If DetTarjeta.Rows.Count > 0 Then
                    Dim w_estado As Long = 0
                    For A As Integer = 0 To DetTarjeta.Rows.Count - 1
                        Dim imptarj As String = DetTarjeta.Rows(A)("importe")
                        imptarj = imptarj.Replace(".", "")
                        imptarj = imptarj.Replace(",", ".")
                        Dim cotizac1 As String = DetTarjeta.Rows(A)("cotizacion1")
                        Dim cotizac2 As String = DetTarjeta.Rows(A)("cotizacion2")
                        sql = ""
                        ' CODMONEDA and CODMONEDATAR both take the single @CodMoneda parameter, so
                        ' a card row always carries the same currency twice.
                        sql = "INSERT INTO TARJETA(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO," & _
                                                    "CODTARJETA, NUMTARJETA, CODMONEDATAR, IMPORTE, COTIZACION1, COTIZACION2) " & _
                                            "VALUES (" & codCabecera & "," & w_estado & ", " & _
                                            "@CodMoneda, " & _
                                              "@CodTipoFP, " & "@CodTarjeta, " & "@NumTarjeta, " & _
                                              "@CodMoneda, " & _
                                                "@Importe, " & "@Cotizacion1, " & "@Cotizacion2)"
                        Comando.CommandText = sql
                        Comando.Parameters.Clear()
                        Comando.Parameters.AddWithValue("@CodMoneda", DetTarjeta.Rows(A)("codmoneda"))
                        Comando.Parameters.AddWithValue("@CodTipoFP", DetTarjeta.Rows(A)("codTipoFP"))
                        Comando.Parameters.AddWithValue("@CodTarjeta", DetTarjeta.Rows(A)("codTarjeta"))
                        Comando.Parameters.AddWithValue("@Importe", imptarj & "")
                        Comando.Parameters.AddWithValue("@NumTarjeta", DetTarjeta.Rows(A)("numeroTarjeta") & "")
                        Comando.Parameters.AddWithValue("@Cotizacion1", Reemplazar(cotizac1, ",", ".") & "")
                        Comando.Parameters.AddWithValue("@Cotizacion2", Reemplazar(cotizac2, ",", ".") & "")
                        Comando.ExecuteNonQuery()

                    Next
                End If

                'NOTA DE CREDITO
                If DetNCredito.Rows.Count > 0 Then
                    Dim w_estado1 As Long = 0
                    For A As Integer = 0 To DetNCredito.Rows.Count - 1
                        Dim impnc As String = DetNCredito.Rows(A)("importe")
                        impnc = impnc.Replace(".", "")
                        impnc = impnc.Replace(",", ".")
                        Dim cotizac1 As String = DetNCredito.Rows(A)("cotizacion1")
                        Dim cotizac2 As String = DetNCredito.Rows(A)("cotizacion2")
                        sql = ""
                        ' As with cards, the note's currency and the row's currency come from the
                        ' same @CodMoneda value.
                        sql = "INSERT INTO NOTACREDITO(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO," & _
                                                    "CODCOMPROBANTE, NUMNOTACREDITO, CODMONEDANC, IMPORTE, COTIZACION1, COTIZACION2) " & _
                                            "VALUES (" & codCabecera & "," & w_estado1 & ", " & _
                                            "@CodMoneda, " & _
                                              "@CodTipoFP, " & "@CodTipCom, " & "@NroCredito, " & _
                                              "@CodMoneda, " & _
                                                "@Importe, " & "@Cotizacion1, " & "@Cotizacion2)"
                        Comando.CommandText = sql
                        Comando.Parameters.Clear()
                        Comando.Parameters.AddWithValue("@CodMoneda", DetNCredito.Rows(A)("codmoneda"))
                        Comando.Parameters.AddWithValue("@CodTipoFP", DetNCredito.Rows(A)("codTipoFP"))
                        Comando.Parameters.AddWithValue("@CodTipCom", DetNCredito.Rows(A)("codTipCom"))
                        Comando.Parameters.AddWithValue("@Importe", impnc & "")
                        Comando.Parameters.AddWithValue("@NroCredito", DetNCredito.Rows(A)("NroCredito") & "")
                        Comando.Parameters.AddWithValue("@Cotizacion1", Reemplazar(cotizac1, ",", ".") & "")
                        Comando.Parameters.AddWithValue("@Cotizacion2", Reemplazar(cotizac2, ",", ".") & "")
                        Comando.ExecuteNonQuery()
                    Next
                End If

                'DEFINIDOS
                If DetDefinido.Rows.Count > 0 Then
                    ' The variable is declared outside the loop, so when the table is empty its
                    ' MAX read fails and the value already held is kept; the zero check turns it
                    ' into 1 on the first row.
                    Dim w_coddefinido As Long
                    For A As Integer = 0 To DetDefinido.Rows.Count - 1
                        Dim imptarj As String = DetDefinido.Rows(A)("importe")
                        imptarj = imptarj.Replace(".", "")
                        imptarj = imptarj.Replace(",", ".")
                        Dim cotizac1 As String = DetDefinido.Rows(A)("cotizacion1")
                        Dim cotizac2 As String = DetDefinido.Rows(A)("cotizacion2")
                        sql = ""
                        ' Each insert is visible to the next MAX read inside the same transaction,
                        ' so rows get consecutive numbers: with a current maximum of 7, two
                        ' defined rows get 8 and 9.
                        sql = "SELECT MAX(CODDEFINIDO)AS MAXDEFINIDO FROM DEFINIDOS"
                        Comando.CommandText = sql
                        dr = Comando.ExecuteReader
                        Try
                            dr.Read()
                            w_coddefinido = dr("MAXDEFINIDO") + 1
                        Catch
                        Finally
                            dr.Close()
                            If w_coddefinido = 0 Then : w_coddefinido = 1 : End If
                        End Try
                        sql = ""
                        ' Only currency, payment type and description are stored for a defined
                        ' payment, under the receipt number.
                        sql = "INSERT INTO DEFINIDOS(CODDEFINIDO , CODCOBRANZA, CODMONEDA, CODFORCOBRO, DESDEFINIDO) " & _
                                "VALUES (" & w_coddefinido & ", " & codCabecera & ", " & _
                                "@CodMoneda, " & _
                                "@CodTipoFP, " & "@DesDefinido)"
                        Comando.CommandText = sql
                        Comando.Parameters.Clear()
                        Comando.Parameters.AddWithValue("@CodMoneda", DetDefinido.Rows(A)("codmoneda"))
                        Comando.Parameters.AddWithValue("@CodTipoFP", DetDefinido.Rows(A)("codTipoFP"))
                        Comando.Parameters.AddWithValue("@DesDefinido", DetDefinido.Rows(A)("DesDefinido") & "")
                        Comando.ExecuteNonQuery()

                    Next
                End If

            End If

            ' The commit comes only after every section has run, so a failure in any insert leaves
            ' none of this receipt's rows behind.
            tran.Commit()
            ' Callers receive the receipt number, which is at least 1; 0 is returned only on
            ' failure.
            Insertar = codCabecera
        Catch ex As Exception
            Try
                ' Rolling back by the transaction's own name undoes every statement issued since
                ' BeginTransaction.
                tran.Rollback("GeneraCobro")
            Catch exr As SqlException
                ' If the rollback itself fails while the transaction still has a connection, that
                ' error is shown and 0 returned at once. The Finally block still closes the
                ' connection.
                If tran.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & exr.Message)
                    Insertar = 0
                    Exit Function
                End If
            End Try

            ' Otherwise the original error is shown. Returning 0 tells the caller that no receipt
            ' was recorded.
            MsgBox("Error" & vbCrLf & ex.Message)
            Insertar = 0
        Finally
            ' Runs on every way out of the Try, including the commit, the error paths and the
            ' early Exit Function, handing the connection back through ser.Cerrar.
            ser.Cerrar(cnn)
        End Try

    End Function

End Class
