' Applies a modified receipt to a customer's instalments, and lists a sale's open instalments.
' Modificar_Recibo makes two passes inside one named transaction. The first walks the payment
' forms in detFormaCobro and spreads each form's balance over the DetFactura instalments in row
' order, reducing the receipt's per-form SALDOCOBRO. The second takes each instalment's impRecibo
' amount and books it against either an invoice instalment or a promissory-note instalment,
' updating balances and inserting application rows. Both passes use the class-level connection and
' reader fields and the shared sql string. Debitos_ClienteFactura opens its own connection and
' hands back a live reader over a sale's unpaid instalments.
Imports System.Data.SqlClient
Partial Public Class Cobranzas

	''' <summary>
	''' Returns True only after both passes run and the transaction commits, and False after a
	''' rollback. The caller's DetFactura table is changed: each booked instalment's Importe is
	''' reduced by the amount applied to it.
	''' </summary>
	Public Function Modificar_Recibo(ByVal CodCobranza As Int64, ByVal CodUsuario As Int64, ByVal CodSucursal As Int64, ByVal CodEmpresa As Int64, ByVal CodComprobante As Int64, ByVal NumComprobante As String, ByVal TipoCobro As String, ByVal FechaCobro As String, ByVal TotalDescuento As Decimal, ByVal CodMonedaCobro As Int64, ByVal Cotizacion1MR As String, ByVal Cotizacion2MR As String, ByVal CodCliente As Int64, ByVal CodCobrador As Int64, ByVal detFormaCobro As DataTable, ByVal DetFactura As DataTable, ByVal DetCheque As DataTable, ByVal DetTarjeta As DataTable, ByVal DetNCredito As DataTable, ByVal DetDefinido As DataTable, ByVal canDecimalRecibo As Integer, ByVal Vuelto As Decimal) As Boolean
        Dim codventa As Decimal
        Dim codafectada As Int64
        Dim codMonedaForma As Integer
        Dim codtipocobro As Int64
        Dim cotiz1 As Decimal
        Dim cotiz2 As Decimal
        Dim cotizacion1hoy As String
        Dim cotizacion2hoy As String

        Dim cotizacion1recibohoy As String
        Dim cotizacion2recibohoy As String
        Dim decimales As Integer

        Dim CodAplicacion As Int64

        cnn = New SqlConnection

        ' The class-level cnn is replaced by the connection ser.Abrir returns, and the Finally
        ' block hands that same object to ser.Cerrar.
        cnn = ser.Abrir
        Dim cmd As SqlCommand
        Dim trans As SqlTransaction

        cmd = cnn.CreateCommand()

        ' The transaction is named so the rollback in the Catch block can refer to it. Every
        ' command below runs on cmd, which is bound to this transaction, so all updates and
        ' inserts commit or roll back together.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")

        cmd.Connection = cnn
        cmd.Transaction = trans
        ' A single application code is computed before any writes and reused for every
        ' APLICACIONRECIBO row this call inserts, so all rows of one modification share it. The
        ' fallback of 1 applies when the maximum plus one is still 0.
        CodAplicacion = sentfuncion.Maximo("CODAPLICACION", "APLICACIONRECIBO") + 1
        If CodAplicacion = 0 Then
            CodAplicacion = 1
        End If
        Try
            'GRABA EN TABLA COBRANZAS

            Dim ImpSaldo As Decimal
            Dim Saldos As Decimal
            Dim saldomonedaprincipal As Decimal
            Dim cuota As Int64
            Dim j As Integer
            Dim Saldos1 As Decimal
            Dim DecimalMonedaPrincipal As Integer
            Dim CotizacionDia As Decimal
            Dim MaxAfectada As Int64
            Dim codafectada2 As Int64
            Dim Saldos1x As Decimal
            Dim Saldos2 As Decimal

            Dim CodMoneda As Int64
            Dim cotize As Decimal
            Dim CantidadDecimales As Integer
            Dim Saldos3 As Decimal

            Dim var As Integer
            Dim j3 As Integer
            Dim j1 As Integer
            Dim j2 As Integer
            Dim j4 As Integer
            Dim j5 As Integer
            ' cuotaParcial holds the DetFactura row index of an instalment left only partly
            ' covered when a payment form ran out; -1 means no instalment is pending. pagado is
            ' the amount already covered on that row, in the instalment's own currency.
            Dim cuotaParcial As Integer = -1
            Dim pagado As Decimal

            ' j2 is the DetFactura row where the next payment form resumes. j1 becomes 1 when a
            ' form's balance ran out before the instalment rows did, and it is reset to 0 whenever
            ' a form still has balance.
            j1 = 0
            j2 = 0
            j3 = 0
            If detFormaCobro.Rows.Count > 0 Then
                For j = 0 To detFormaCobro.Rows.Count - 1
                    Dim impmoneda As String
                    impmoneda = detFormaCobro.Rows(j)("importe")
                    codMonedaForma = detFormaCobro.Rows(j)("CodMoneda")
                    ' Decimal text arrives with dots as thousands separators and a comma as the
                    ' decimal mark. Removing dots and then turning the comma into a dot makes, for
                    ' example, "1.234,50" into "1234.50".
                    impmoneda = impmoneda.Replace(".", "")
                    impmoneda = impmoneda.Replace(",", ".")

                    codtipocobro = detFormaCobro.Rows(j)("CodTipoCobro")
                    cotiz1 = detFormaCobro.Rows(j)("cotizacion1")
                    cotiz2 = detFormaCobro.Rows(j)("cotizacion2")
                    cotizacion1hoy = detFormaCobro.Rows(j)("cotizacion1hoy")
                    cotizacion2hoy = detFormaCobro.Rows(j)("cotizacion2hoy")

                    cotizacion1recibohoy = detFormaCobro.Rows(j)("cotizacion1recibohoy")
                    cotizacion2recibohoy = detFormaCobro.Rows(j)("cotizacion2recibohoy")
                    decimales = detFormaCobro.Rows(j)("CantidadDecimales")

                    ' The four rates stay strings after this conversion. They are only passed
                    ' later as parameters to the APLICACIONRECIBO inserts.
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

                        ' SaldoFC is this form's amount still available for distribution. It is
                        ' compared against instalment amounts after they are multiplied by each
                        ' instalment's COTIZACIONDEBITO.
                        Saldos = detFormaCobro.Rows(j)("SaldoFC")
                        DecimalMonedaPrincipal = detFormaCobro.Rows(j)("DecimalMonedaPrincipal")

                        ' When the previous form ran out of balance, j2 points one past the
                        ' instalment it was paying at that moment. If that instalment was only
                        ' partly covered, stepping back one lets this form start on it again.
                        ' Only the part of its Importe not yet covered is converted.
                        If j1 <> 0 Then
                            If j2 > 0 AndAlso j2 - 1 = cuotaParcial Then
                                j2 = j2 - 1
                            End If
                        End If
                        ' Once j2 has passed the last instalment, every instalment is covered, so
                        ' the outer loop stops and any remaining payment forms are not processed.
                        If j2 = DetFactura.Rows.Count Then Exit For
                        For var = j2 To DetFactura.Rows.Count - 1
                            j2 = var
                            If Saldos > 0 Then
                                j1 = 0

                                CodMoneda = DetFactura.Rows(var)("CODMONEDA")
                                codventa = DetFactura.Rows(var)("COTIZACIONDEBITO")
                                cotize = DetFactura.Rows(var)("Importe")
                                If var = cuotaParcial Then cotize = cotize - pagado
                                saldomonedaprincipal = DetFactura.Rows(var)("SALDOMONEDAPRINCIPAL")
                                cuota = DetFactura.Rows(var)("CUOTA")
                                CotizacionDia = DetFactura.Rows(var)("CotizacionDia")
                                CantidadDecimales = DetFactura.Rows(var)("CantidadDecimales")

                                ' Instalments with a zero or negative amount are skipped without a
                                ' write. j2 then keeps the skipped index until a later row
                                ' advances it.
                                If cotize > 0 Then
                                    Saldos1 = cotize
                                    ' Example: the form has SaldoFC 1000. The first instalment has
                                    ' Importe 300 at COTIZACIONDEBITO 2, so Saldos1 is 600 and 400
                                    ' remains. The second has Importe 250, giving Saldos1 500.
                                    ' That is more than 400, so Saldos1 is capped at 400, the
                                    ' balance becomes 0 and cuotaParcial points at that row.
                                    Saldos1 = Math.Round(Saldos1 * codventa, CantidadDecimales)
                                    If Saldos1 > Saldos Then
                                        Saldos1 = Saldos
                                        Saldos = 0
                                        cuotaParcial = var
                                    Else
                                        If Saldos1 <= Saldos Then
                                            Saldos = Saldos - Saldos1
                                            j3 = 1
                                            cuotaParcial = -1
                                        End If
                                    End If

                                    Saldos3 = Saldos1

                                    ' Saldos2 is the covered amount divided by the form's first
                                    ' rate and rounded to the form's decimals. This is what leaves
                                    ' the receipt's SALDOCOBRO for this form's currency and
                                    ' payment type.
                                    Saldos2 = Math.Round(Saldos1 / cotiz1, decimales)
                                    ' Saldos1x converts the covered amount back to the
                                    ' instalment's currency. In the capped example, 400 / 2 gives
                                    ' 200, which pagado then records so the next form converts
                                    ' only 250 - 200 = 50.
                                    Saldos1x = Math.Round(Saldos1 / codventa, CantidadDecimales)

                                    Saldos1 = Math.Round(Saldos1 / codventa, CantidadDecimales)

                                    ' When the conversion round trip produces slightly more than
                                    ' the instalment amount, the result is held to the instalment
                                    ' amount.
                                    If j3 = 1 Then
                                        If cotize < Saldos1x Then
                                            Saldos1x = cotize
                                            Saldos1 = cotize
                                        End If
                                    End If

                                    ' A partly covered instalment keeps j2 on its own row so the
                                    ' next form can resume there. A fully covered one moves j2 to
                                    ' the next row and clears pagado.
                                    If cuotaParcial = var Then
                                        pagado = pagado + Saldos1x
                                    Else
                                        pagado = 0
                                        j2 = var + 1
                                    End If


                                    Dim saldoscobranzas, saldosfactura, saldomolo As String

                                    saldoscobranzas = Saldos1
                                    saldosfactura = Saldos1x
                                    saldomolo = Saldos2

                                    saldoscobranzas = saldoscobranzas.Replace(".", "")
                                    saldoscobranzas = saldoscobranzas.Replace(",", ".")

                                    saldosfactura = saldosfactura.Replace(".", "")
                                    saldosfactura = saldosfactura.Replace(",", ".")

                                    saldomolo = saldomolo.Replace(".", "")
                                    saldomolo = saldomolo.Replace(",", ".")

                                    sql = ""
                                    ' Only the form's currency and payment type are parameters;
                                    ' the amount and identifiers are concatenated into the SQL
                                    ' text. The amount needs the dot-decimal format produced
                                    ' above.
                                    sql = "UPDATE COBRANZAS SET SALDOCOBRO = SALDOCOBRO - " & saldomolo & " WHERE CODCOBRANZA = " & CodCobranza & " and MON_CODMONEDA = @CODMONEDA and CODFORCOBRO = @CODTIPOCOBRO AND CODEMPRESA = " & CodEmpresa & ""
                                    cmd.CommandText = sql
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@CODMONEDA", detFormaCobro.Rows(j)("CodMoneda"))
                                    cmd.Parameters.AddWithValue("@CODTIPOCOBRO", detFormaCobro.Rows(j)("CodTipoCobro"))
                                    cmd.ExecuteNonQuery()
                                    cmd.Parameters.Clear()
                                End If
                            Else
                                ' A form with no balance left flags j1 and ends its inner loop. j2
                                ' keeps the row it was on, so the next form starts there.
                                j1 = 1
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
            If DetFactura.Rows.Count > 0 Then
                ' This adjustment to j2 has no later effect, because the loop below sets j2 from
                ' j4 on every row.
                If j1 <> 0 Then
                    If j2 > 0 Then
                        j2 = j2 - 1
                    End If
                End If

                ' Second pass: each instalment's impRecibo is the amount this receipt applies to
                ' it. The pass stops at the first row whose impRecibo is not positive, so rows
                ' after that one are not booked.
                For j4 = 0 To DetFactura.Rows.Count - 1
                    Saldos = DetFactura.Rows(j4)("impRecibo")
                    j2 = j4
                    If Saldos > 0 Then
                        j1 = 0
                        CodMoneda = DetFactura.Rows(j4)("CODMONEDA")
                        codventa = DetFactura.Rows(j4)("COTIZACIONDEBITO")
                        cotize = DetFactura.Rows(j4)("Importe")
                        saldomonedaprincipal = DetFactura.Rows(j4)("SALDOMONEDAPRINCIPAL")
                        cuota = DetFactura.Rows(j4)("CUOTA")
                        CotizacionDia = DetFactura.Rows(j4)("CotizacionDia")
                        CantidadDecimales = DetFactura.Rows(j4)("CantidadDecimales")


                        ' The applied amount is the smaller of the instalment's Importe and its
                        ' impRecibo. With Importe 250 and impRecibo 100, for instance, 100 is
                        ' applied and 150 of Importe stays on the row.
                        If cotize > 0 Then
                            Saldos1 = cotize
                            If Saldos1 > Saldos Then
                                Saldos1 = Saldos
                                Saldos = 0
                            Else
                                If Saldos1 <= Saldos Then
                                    Saldos = Saldos - Saldos1
                                    j5 = 1
                                End If
                            End If

                            Saldos2 = Saldos1
                            If j5 = 1 Then
                                If cotize < Saldos2 Then
                                    Saldos2 = cotize
                                    Saldos1 = cotize
                                End If
                            End If

                            Dim saldoscobranzas As String
                            Dim saldosfactura As String
                            Dim saldosfacturamonprinc As String
                            Dim saldosfacturaaux As String
                            Dim casiquesi As String

                            casiquesi = DetFactura.Rows(j4)("CodMoneda")

                            saldosfacturamonprinc = Saldos1
                            saldosfacturaaux = Saldos2

                            saldoscobranzas = Saldos1
                            saldosfactura = Saldos2

                            saldoscobranzas = saldoscobranzas.Replace(".", "")
                            saldoscobranzas = saldoscobranzas.Replace(",", ".")

                            saldosfactura = saldosfactura.Replace(".", "")
                            saldosfactura = saldosfactura.Replace(",", ".")


                            sql = ""
                            ' The receipt's overall SALDORECIBO is reduced on every booked
                            ' instalment, whichever kind it is. The command reuses whatever
                            ' parameters are on cmd, and this text names none.
                            sql = "UPDATE COBRANZAS SET SALDORECIBO = SALDORECIBO - " & saldosfactura & " WHERE CODCOBRANZA = " & CodCobranza & " AND CODEMPRESA = " & CodEmpresa & ""
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()

                            'si ImpRecibo codpagare = cero ,factura sino pagare
                            If DetFactura.Rows(j4)("CodPagare") = 0 Then
                                sql = ""
                                ' New FACTURAAFECTADA codes are taken as the table maximum plus
                                ' one, read inside the same transaction as the insert that uses
                                ' them.
                                sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA"
                                cmd.CommandText = sql
                                dr = cmd.ExecuteReader
                                ' If reading the maximum fails, the error is swallowed. The reader
                                ' is still closed so cmd can run again, and a code still at 0
                                ' becomes 1.
                                Try
                                    dr.Read()
                                    codafectada = dr("MAXAFECTADA") + 1
                                Catch
                                Finally
                                    dr.Close()
                                    If codafectada = 0 Then
                                        codafectada = 1
                                    End If
                                End Try

                                sql = ""
                                ' codMonedaForma and codtipocobro hold whatever the last payment
                                ' form processed in the first pass left in them. Each booked row
                                ' is tagged with that form's currency and payment type.
                                sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, CODVENTA, CODNUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA)" & " VALUES(" & codafectada & ", " & CodCobranza & ", @CODVENTA, @CUOTA, " & codMonedaForma & ", " & "" & codtipocobro & ", " & saldoscobranzas & ", " & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@CODVENTA", DetFactura.Rows(j4)("Codventa"))
                                cmd.Parameters.AddWithValue("@CUOTA", DetFactura.Rows(j4)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()

                                sql = ""
                                ' The instalment's outstanding SALDOCUOTA is reduced by the same
                                ' amount that was recorded as IMPORTE in FACTURAAFECTADA.
                                sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA- " & saldosfactura & " WHERE CODVENTA = @CODVENTA AND CODNUMEROCUOTA = @CUOTA"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@CODVENTA", DetFactura.Rows(j4)("Codventa"))
                                cmd.Parameters.AddWithValue("@CUOTA", DetFactura.Rows(j4)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()

                                sql = ""
                                ' TIPOAFECTADO receives CodPagare, which is 0 on this branch, and
                                ' CODAFECTADA links the row to the FACTURAAFECTADA code just
                                ' inserted. The rates come from the last payment form processed.
                                sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO)" & " VALUES(" & CodAplicacion & ", " & codafectada & ", " & CodCobranza & ",  " & codMonedaForma & ", " & "" & codtipocobro & ", @FECHACOBRO, @CODPAGARE, " & "" & "@COTIZ1, @COTIZ2, " & CodUsuario & ", " & CodEmpresa & ",  @COTIZ1REC, @COTIZ2REC, @CODVENTA, @CUOTA, " & saldoscobranzas & ")"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                ' If(FechaCobro, "") sends an empty string instead of Nothing,
                                ' because AddWithValue cannot infer a type from Nothing.
                                cmd.Parameters.AddWithValue("@FECHACOBRO", If(FechaCobro, ""))
                                cmd.Parameters.AddWithValue("@CODPAGARE", DetFactura.Rows(j4)("CodPagare"))
                                cmd.Parameters.AddWithValue("@COTIZ1", cotizacion1hoy)
                                cmd.Parameters.AddWithValue("@COTIZ2", cotizacion2hoy)
                                cmd.Parameters.AddWithValue("@COTIZ1REC", cotizacion1recibohoy)
                                cmd.Parameters.AddWithValue("@COTIZ2REC", cotizacion2recibohoy)
                                cmd.Parameters.AddWithValue("@CODVENTA", DetFactura.Rows(j4)("Codventa"))
                                cmd.Parameters.AddWithValue("@CUOTA", DetFactura.Rows(j4)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()

                                ' Writing the reduced Importe back to the caller's table records
                                ' how much of the instalment is still unapplied.
                                DetFactura.Rows(j4)("Importe") = DetFactura.Rows(j4)("Importe") - Saldos2

                            Else
                                sql = ""
                                ' Promissory-note instalments draw their codes from
                                ' FACTURAAFECTADA2 using the same maximum-plus-one read. The same
                                ' swallowed-error fallback to 1 applies.
                                sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2"
                                cmd.CommandText = sql
                                dr = cmd.ExecuteReader
                                Try
                                    dr.Read()
                                    codafectada = dr("MAXAFECTADA") + 1
                                Catch
                                Finally
                                    dr.Close()
                                    If codafectada = 0 Then
                                        codafectada = 1
                                    End If
                                End Try

                                sql = ""
                                sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, CODPAGARE, NUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA)" & " VALUES(" & codafectada & ", " & CodCobranza & ", @CODPAGARE, @CUOTA, " & codMonedaForma & ", " & "" & codtipocobro & ", " & saldoscobranzas & ", " & CodUsuario & ", " & CodEmpresa & ", Getdate())"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@CODPAGARE", DetFactura.Rows(j4)("CodPagare"))
                                cmd.Parameters.AddWithValue("@CUOTA", DetFactura.Rows(j4)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()

                                sql = ""
                                ' The note's instalment balance and the note's overall SALDOPAGARE
                                ' are reduced by the same amount, one after the other, inside the
                                ' transaction.
                                sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO- " & saldosfactura & " WHERE CODPAGARE = @CODPAGARE AND NUMEROCUOTA = @CUOTA"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@CODPAGARE", DetFactura.Rows(j4)("CodPagare"))
                                cmd.Parameters.AddWithValue("@CUOTA", DetFactura.Rows(j4)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()

                                sql = ""
                                sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE- " & saldosfactura & " WHERE CODPAGARE = @CODPAGARE"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@CODPAGARE", DetFactura.Rows(j4)("CodPagare"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()

                                ' This branch inserts the same APLICACIONRECIBO row as the invoice
                                ' branch. Here TIPOAFECTADO carries the nonzero CodPagare and
                                ' CODAFECTADA carries the FACTURAAFECTADA2 code.
                                sql = "INSERT INTO APLICACIONRECIBO(CODAPLICACION, CODAFECTADA, CODCOBRANZA, CODMONEDA, CODFORCOBRO, FECHAAPLICACION, TIPOAFECTADO, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, COTIZACION1REC, COTIZACION2REC, CODVENTA, CODNUMCUOTA, IMPMONCOBRO)" & " VALUES(" & CodAplicacion & ", " & codafectada & ", " & CodCobranza & ",  " & codMonedaForma & ", " & "" & codtipocobro & ", @FECHACOBRO, @CODPAGARE, " & "" & "@COTIZ1, @COTIZ2, " & CodUsuario & ", " & CodEmpresa & ",  @COTIZ1REC, @COTIZ2REC, @CODVENTA, @CUOTA, " & saldoscobranzas & ")"
                                cmd.CommandText = sql
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("@FECHACOBRO", If(FechaCobro, ""))
                                cmd.Parameters.AddWithValue("@CODPAGARE", DetFactura.Rows(j4)("CodPagare"))
                                cmd.Parameters.AddWithValue("@COTIZ1", cotizacion1hoy)
                                cmd.Parameters.AddWithValue("@COTIZ2", cotizacion2hoy)
                                cmd.Parameters.AddWithValue("@COTIZ1REC", cotizacion1recibohoy)
                                cmd.Parameters.AddWithValue("@COTIZ2REC", cotizacion2recibohoy)
                                cmd.Parameters.AddWithValue("@CODVENTA", DetFactura.Rows(j4)("Codventa"))
                                cmd.Parameters.AddWithValue("@CUOTA", DetFactura.Rows(j4)("Cuota"))
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                                DetFactura.Rows(j4)("Importe") = DetFactura.Rows(j4)("Importe") - Saldos2
                            End If


                        End If
                    Else
                        ' This is the first instalment with no receipt amount, so the booking loop
                        ' ends here.
                        j1 = 1
                        Exit For
                    End If
                Next
            End If


            ' The commit is reached only when every statement in both passes succeeded.
            trans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' The rollback names the savepoint given to BeginTransaction. If the rollback
                ' itself raises a SqlException while the transaction still has a connection, that
                ' error is shown instead of the original one.
                trans.Rollback("GeneraCobro")
            Catch ex2 As SqlException
                If trans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return False

                End If
            End Try
            ' In every other failure path the original exception message is shown and False is
            ' returned. The Finally block still closes the connection after these Return
            ' statements.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Returns an open SqlDataReader over the unpaid instalments of one sale. The reader's
    ''' connection is left open in the class-level cnn, so the caller must close the reader and
    ''' release that connection.
    ''' </summary>
    Public Function Debitos_ClienteFactura(ByVal codventa As Int64, ByVal CodEmpresa As Int64) As SqlDataReader

        cnn = New SqlConnection

        cnn = ser.Abrir
        sql = ""
        ' Both inputs are concatenated into T-SQL variables, and every lookup inside the query is
        ' filtered by @EMPRE. Instalments with SALDOCUOTA 0 are excluded. FECHAVCTO is parsed with
        ' style 103 (dd/mm/yyyy) to order by due date and is also formatted back as text for
        ' display. SALDOMONEDAPRINCIPAL multiplies the instalment balance by the sale's
        ' COTIZACION1, falling back to 0 when the product is null. The currency and voucher-type
        ' fields become empty strings when no matching row exists.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODVENTA  NUMERIC(18) SET @EMPRE = " & CodEmpresa & " " & "SET @CODVENTA = " & codventa & " " & " select 'D' as DEBITO, FA.CODVENTA, FA.IMPORTECUOTA, FA.SALDOCUOTA, V.CODMONEDA, V.COTIZACION1, V.COTIZACION2, V.CODCLIENTE, V.FECHAVENTA, FA.FECHAVCTO,CONVERT(DATETIME, FA.FECHAVCTO, 103) AS FECHA,FA.CODNUMEROCUOTA, V.NUMVENTA, V.CODCOMPROBANTE,CONVERT(VARCHAR(10),V.FECHAVENTA,103) AS FECHAEMISION,CONVERT(VARCHAR(10),FA.FECHAVCTO,103) AS FECHAVENCIMIENTO,ISNULL(FA.SALDOCUOTA*V.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL,isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA,isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA,isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO,isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE FROM FACTURACOBRAR FA, VENTAS V WHERE FA.CODVENTA = V.CODVENTA AND FA.SALDOCUOTA <> 0 AND FA.CODVENTA = @CODVENTA AND V.CODEMPRESA = @EMPRE ORDER BY FECHA"

        cmd = New SqlCommand(sql, cnn)

        ' The reader is stored in the shared dr field as well as returned, so any other use of dr
        ' before the caller finishes replaces this reference.
        dr = cmd.ExecuteReader

        Return dr
    End Function
End Class
