' Records one customer collection receipt and all its detail rows inside a single SQL Server
' transaction, returning the new receipt code or 0 on failure. One shared command, bound to the
' transaction, runs every statement in order. The steps are: reserve the next COBRANZAS code, then
' walk the payment-form rows. Each row creates or increases a COBRANZAS line, writes an audit
' movement and spreads its amount over the pending invoice or note instalments. Cheque, card,
' credit-note and "definido" rows are then stored under the same code before the commit. Amounts
' arrive as strings with period thousands separators and comma decimals, and are converted to
' dot-decimal text before they are bound.
Imports BD.Serversql
Imports BD.Funcion
Imports System.Data.SqlClient
Imports SentAuditoria.Auditoria

Partial Public Class Cobranzas2

    ''' <summary>
    ''' Inserts the whole receipt and returns its CODCOBRANZA, or 0 after showing a message box when
    ''' anything fails. String amounts and rates are expected in the form "1.234,56". DetFactura is
    ''' a reference to the caller's table, so the balance changes written into its "Importe" column
    ''' stay visible after the call.
    ''' </summary>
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
                             ByVal FechaProceso As String,
                             ByVal total As String) As Long
        cnn = New SqlConnection
        ' The connection comes from ser.Abrir, and the transaction below is opened on it.
        ' BeginTransaction needs an open connection, so ser.Abrir is expected to hand it back
        ' already opened.
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' Every statement below runs through this one command bound to the transaction
        ' "GeneraCobro". The rollback in the Catch block uses the same name. Because of that
        ' shared binding, the header, allocation and detail rows are committed or undone together.
        Dim trans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "GeneraCobro")
        cmd.Connection = cnn
        cmd.Transaction = trans
        ' UPDLOCK with HOLDLOCK keeps the range lock on COBRANZAS until the transaction ends. A
        ' second caller running this query at the same moment waits instead of reading the same
        ' maximum, so two receipts cannot receive the same code. On an empty table ISNULL yields 0
        ' + 1 = 1.
        cmd.CommandText = "SELECT ISNULL(MAX(CODCOBRANZA), 0) + 1 FROM COBRANZAS WITH (UPDLOCK, HOLDLOCK)"
        ' This query runs before the Try block. An exception here goes straight to the caller
        ' without the message box and without the 0 return.
        Dim codmaxcob As Long = Convert.ToInt64(cmd.ExecuteScalar())
        ' ISNULL already guarantees a result of at least 1, so this branch only matters if the
        ' scalar were somehow 0.
        If codmaxcob = 0 Then
            codmaxcob = 1
        End If

        Try

            ' ContinuaIteracionFactura and IgnorarLineas carry the invoice position from one
            ' payment-form row to the next. This lets successive payments keep filling the invoice
            ' list where the previous one stopped, instead of restarting at the first invoice.
            Dim ContinuaIteracionFactura As Integer
            Dim ContinuaIteracionCheque As Integer
            Dim ContinuaIteracionTarjeta As Integer
            Dim IgnorarLineas As Integer = 0

            Dim cantidad As String
            Dim NumMoneda As String           'campo utilizado para auditoria(numero de moneda)
            Dim numTipoComprobante As String  'campo utilizado para auditoria(numero de tipo de comprobante)

            Dim FormaSaldo As Decimal
            Dim cota1Fact As Decimal
            Dim imporFact As Decimal
            Dim totalFactura As Decimal
            Dim CantidadDecimales As Integer
            Dim CotMonedaPrincipalDia As Decimal
            Dim descormonedaformacobro As String
            Dim codafectprincipal As Long
            Dim Cotizacionforcobro As Integer

            ContinuaIteracionFactura = 0
            ContinuaIteracionCheque = 0
            ContinuaIteracionTarjeta = 0

            'INICIO RECORRIDO DE LAS FORMAS DE COBRO
            If detFormaCobro.Rows.Count > 0 Then
                Dim TotalGeneralCob As String
                Dim id As Integer
                For id = 0 To detFormaCobro.Rows.Count - 1

                    ' The column value is converted implicitly to String. It may look like
                    ' "1.500,75" and becomes "1500.75" after the two replacements below.
                    Dim ImporteForma As String = detFormaCobro.Rows(id).Item("importe")

                    'Consultando que, ya existe esa forma de pago para ese comprobante
                    sql = "select isnull(CODCOBRANZA,0) as existe from COBRANZAS where CODCOBRANZA = @CodCobranza and MON_CODMONEDA = @CodMoneda and CODFORCOBRO = @CodForCobro AND CODEMPRESA = @CodEmpresa"

                    ' The lookup checks whether a COBRANZAS line for this receipt already has the
                    ' same currency and payment form. The first row can never match, because
                    ' codmaxcob is a fresh code. A later row repeating the same currency/form pair
                    ' finds the line inserted earlier in this transaction.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                    cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(id).Item("CodMoneda"))
                    cmd.Parameters.AddWithValue("@CodForCobro", detFormaCobro.Rows(id).Item("CodTipoCobro"))
                    cmd.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
                    cmd.CommandText = sql

                    ' The reader must be closed before the command runs anything else. That is why
                    ' Close sits in the Finally block.
                    dr = cmd.ExecuteReader
                    Dim existe As Integer = 0
                    Try
                        ' When no row exists, Read returns False and reading the item throws. The
                        ' empty Catch absorbs that, and existe stays 0, which sends the flow to
                        ' the INSERT branch.
                        dr.Read()
                        If dr.Item("existe") = 0 Then
                            existe = 0
                        Else
                            existe = 1
                        End If
                    Catch

                    Finally
                        dr.Close()
                    End Try

                    ' Order matters: periods are removed first, then the comma becomes the decimal
                    ' point. "1.234,5" therefore becomes "1234.5". Swapping the steps would leave
                    ' "12345".
                    ImporteForma = ImporteForma.Replace(".", "")
                    ImporteForma = ImporteForma.Replace(",", ".")

                    Dim Cotizacion1MRx As String
                    Dim Cotizacion2MRx As String

                    'Cotizacion1MR,Cotizacion2MR
                    Cotizacion1MRx = detFormaCobro.Rows(id).Item("cotizacion1")
                    ' These are the rates stored on this payment-form row. Cotizacion1MR and
                    ' Cotizacion2MR are the receipt-level rates received as parameters, and both
                    ' pairs are saved on the line.
                    Cotizacion2MRx = detFormaCobro.Rows(id).Item("cotizacion2")

                    Cotizacion1MRx = Cotizacion1MRx.Replace(".", "")
                    Cotizacion1MRx = Cotizacion1MRx.Replace(",", ".")
                    Cotizacion2MRx = Cotizacion2MRx.Replace(".", "")
                    Cotizacion2MRx = Cotizacion2MRx.Replace(",", ".")

                    ' The first occurrence of a currency/form pair creates a line. Repeats only
                    ' add their amount to it, so COBRANZAS keeps one line per pair under the same
                    ' CODCOBRANZA.
                    If existe = 0 Then

                        'Insertando la cabecera del cobro
                        sql = ""
                        ' IMPORTECOBRO and SALDOCOBRO both start at the row's amount. FECGRA is
                        ' stamped by the server with GETDATE().
                        sql = "INSERT INTO COBRANZAS(CODCOBRANZA, MON_CODMONEDA, " _
                            & "CODFORCOBRO, CODCOMPROBANTE, NUMCOMPROBANTE, TIPCOBRO, " _
                            & " IMPORTECOBRO, SALDOCOBRO," _
                            & "FECHACOBRO, TOTALDESCUENTO, COTIZACION1, COTIZACION2, COTIZACION1MR, COTIZACION2MR, CODCLIENTE, CODCOBRADOR, " _
                            & "MONEDARECIBO, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODMONEDA, " _
                            & "FECGRA, VUELTOMR, " _
                            & "FECHAPROCESO" _
                            & ")" _
                            & "VALUES(@CodCobranza, @MonCodMoneda, @CodForCobro, @CodComprobante" _
                            & ", @NumComprobante" _
                            & ", @TipCobro, @ImporteCobro, @SaldoCobro" _
                            & ", @FechaCobro, @TotalDescuento" _
                            & ", @Cotizacion1, @Cotizacion2" _
                            & ", @Cotizacion1MR, @Cotizacion2MR" _
                            & ", @CodCliente" _
                            & ", @CodCobrador" _
                            & ", @MonedaRecibo" _
                            & ", @CodUsuario, @CodEmpresa, @CodSucursal, @CodMoneda, GETDATE(), @VueltoMR, " _
                            & "@FechaProceso)"

                        'Buscando descripciones para auditoria
                        descormonedaformacobro = sentfuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", detFormaCobro.Rows(id).Item("CODTIPOCOBRO"), CodEmpresa)

                        ' These lookups fetch codes through sentfuncion for the audit movement.
                        ' They run on their own path, not through the transaction command.
                        Dim DesCliente As String = sentfuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", CodCliente, CodEmpresa)

                        Dim DesCobrador As String = sentfuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", CodCobrador, CodEmpresa)

                        ' NumMoneda and numTipoComprobante are declared outside the loop. The
                        ' UPDATE branch reuses numTipoComprobante from the INSERT done by an
                        ' earlier row. That earlier INSERT always happens, because the first row
                        ' always inserts.
                        NumMoneda = sentfuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", detFormaCobro.Rows(id).Item("CODMONEDA"), CodEmpresa)
                        'se utiliza para auditar el valor de la moneda del recibo (COBRANZAS),
                        'que corresponde a la primera moneda seleccionada en las formas pago

                        Dim NumModenaPricipal As String = sentfuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", detFormaCobro.Rows(id).Item("CODMONEDA"), CodEmpresa)
                        numTipoComprobante = sentfuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, CodEmpresa)

                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                        cmd.Parameters.AddWithValue("@MonCodMoneda", detFormaCobro.Rows(id).Item("CODMONEDA"))
                        cmd.Parameters.AddWithValue("@CodForCobro", detFormaCobro.Rows(id).Item("CODTIPOCOBRO"))
                        cmd.Parameters.AddWithValue("@CodComprobante", CodComprobante)
                        cmd.Parameters.AddWithValue("@NumComprobante", NumComprobante)
                        cmd.Parameters.AddWithValue("@TipCobro", TipoCobro)
                        ' The amount is bound as a dot-decimal string, and SQL Server converts it
                        ' to the column's numeric type when it executes the INSERT.
                        cmd.Parameters.AddWithValue("@ImporteCobro", ImporteForma)
                        cmd.Parameters.AddWithValue("@SaldoCobro", ImporteForma)
                        cmd.Parameters.AddWithValue("@FechaCobro", FechaCobro)
                        cmd.Parameters.AddWithValue("@TotalDescuento", TotalDescuento)
                        cmd.Parameters.AddWithValue("@Cotizacion1", Cotizacion1MRx)
                        cmd.Parameters.AddWithValue("@Cotizacion2", Cotizacion2MRx)
                        cmd.Parameters.AddWithValue("@Cotizacion1MR", Cotizacion1MR)
                        cmd.Parameters.AddWithValue("@Cotizacion2MR", Cotizacion2MR)
                        cmd.Parameters.AddWithValue("@CodCliente", CodCliente)
                        cmd.Parameters.AddWithValue("@CodCobrador", CodCobrador)
                        cmd.Parameters.AddWithValue("@MonedaRecibo", CodMonedaCobro)
                        cmd.Parameters.AddWithValue("@CodUsuario", CodUsuario)
                        cmd.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
                        cmd.Parameters.AddWithValue("@CodSucursal", CodSucursal)
                        cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(id).Item("CODMONEDA"))
                        cmd.Parameters.AddWithValue("@VueltoMR", Vuelto)
                        cmd.Parameters.AddWithValue("@FechaProceso", FechaProceso)
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        ' Parameters are cleared after each statement so the next statement does
                        ' not receive leftover names. Every block below starts with Clear for the
                        ' same reason.
                        cmd.Parameters.Clear()

                        ' The audit movement records the overall receipt total, not this row's
                        ' amount. Each payment row therefore logs the same converted total, for
                        ' example "2.500,00" → "2500.00".
                        TotalGeneralCob = total
                        TotalGeneralCob = TotalGeneralCob.Replace(".", "")
                        TotalGeneralCob = TotalGeneralCob.Replace(",", ".")

                        'Insertando movimiento de los cobros si existen(AUDIIIITOOOORRRRR)
                        auditoria.InsertarMovimiento("Cobro", CodSucursal, numTipoComprobante, NumComprobante, NumMoneda, Cotizacion1MRx, Cotizacion2MRx, FechaCobro, FechaProceso, "", TotalGeneralCob, "", 1, 0, 0, CodUsuario, CodEmpresa, cmd)

                    Else

                        sql = ""
                        ' The amount is added to both the collected amount and the remaining
                        ' balance of the existing line. Both columns therefore grow by the same
                        ' amount the INSERT would have set.
                        sql = "UPDATE COBRANZAS SET IMPORTECOBRO = IMPORTECOBRO + @Importe, SALDOCOBRO = SALDOCOBRO + @Importe WHERE CODCOBRANZA = @CodCobranza and MON_CODMONEDA = @CodMoneda and CODFORCOBRO = @CodForCobro AND CODEMPRESA = @CodEmpresa"

                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@Importe", ImporteForma)
                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                        cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(id).Item("CodMoneda"))
                        cmd.Parameters.AddWithValue("@CodForCobro", detFormaCobro.Rows(id).Item("CodTipoCobro"))
                        cmd.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
                        cmd.CommandText = sql

                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()

                        'Buscando descripciones para auditoria
                        descormonedaformacobro = sentfuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", detFormaCobro.Rows(id).Item("CODTIPOCOBRO"), CodEmpresa)
                        ' The receipt's own number is looked up through sentfuncion for this code,
                        ' alongside the form and currency lookups used for the audit entry.
                        Dim NumComprobanteCobro As String = sentfuncion.Descripcion_Tabla("NUMCOMPROBANTE", "COBRANZAS", "CODCOBRANZA", codmaxcob, CodEmpresa)

                        NumMoneda = sentfuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", detFormaCobro.Rows(id).Item("CODMONEDA"), CodEmpresa)

                        ' The same total conversion and audit call as in the INSERT branch, so
                        ' each payment row produces one audit movement whichever branch ran.
                        TotalGeneralCob = total
                        TotalGeneralCob = TotalGeneralCob.Replace(".", "")
                        TotalGeneralCob = TotalGeneralCob.Replace(",", ".")

                        'Insertando movimiento de los cobros(AUDIIIITOOOORRRRR)
                        auditoria.InsertarMovimiento("Cobro", CodSucursal, numTipoComprobante, NumComprobante, NumMoneda, Cotizacion1MRx, Cotizacion2MRx, FechaCobro, FechaProceso, "", TotalGeneralCob, "", 1, 0, 0, CodUsuario, CodEmpresa, cmd)

                    End If


                    'Condicion en el caso de que exista detalle en las facturas, ajustando el saldo
                    'del cliente y produciendose el pago hasta donde alcance
                    If DetFactura.Rows.Count > 0 Then

                        ' imporFact is this payment's amount in the main currency. It is reduced
                        ' as each instalment is paid, and the invoice loop stops once it reaches
                        ' 0.
                        imporFact = detFormaCobro.Rows(id).Item("importeMonedaPrincipal") 'importe en la moneda principal
                        ' This precision is replaced per invoice line below with that line's
                        ' "CantidadDecimales". It only stays in effect when no invoice line is
                        ' processed.
                        CantidadDecimales = detFormaCobro.Rows(id).Item("DecimalMonedaPrincipal")

                        ' Suppose the previous payment stopped at index p because its amount ran
                        ' out. The loop then left IgnorarLineas = p, and this step moves it back
                        ' to p - 1, the line the previous payment was paying when it hit zero.
                        ' Example: payment A pays invoice 0 and part of 1, then exits at index 2.
                        ' Payment B restarts at index 1, and that line's reduced "Importe" still
                        ' holds what is left.
                        If Not ContinuaIteracionFactura = 0 Then
                            If IgnorarLineas > 0 Then
                                IgnorarLineas = IgnorarLineas - 1
                            End If
                        End If

                        Dim p As Integer
                        Dim ImportsePagos As Decimal
                        Dim codmoneda As Long
                        Dim FormSaldoMonedaHistorica As Decimal
                        Dim NumCuota As Long

                        ' Lines already settled by earlier payments have "Importe" reduced to zero
                        ' or less. The totalFactura > 0 test skips them, so starting one line
                        ' early never pays a line twice.
                        For p = IgnorarLineas To DetFactura.Rows.Count - 1
                            ' The current index is recorded before the amount check, so on exit
                            ' IgnorarLineas holds the first line this payment could not reach.
                            IgnorarLineas = p

                            If imporFact > 0 Then
                                ContinuaIteracionFactura = 0
                                codmoneda = DetFactura.Rows(p).Item("CODMONEDA")
                                cota1Fact = DetFactura.Rows(p).Item("COTIZACIONDEBITO")
                                totalFactura = DetFactura.Rows(p).Item("Importe")

                                ' FormSaldoMonedaHistorica, NumCuota and CotMonedaPrincipalDia are
                                ' read here, but the payment arithmetic below uses only the line's
                                ' balance, its debit rate and its precision.
                                FormSaldoMonedaHistorica = DetFactura.Rows(p).Item("SALDOMONEDAPRINCIPAL")

                                NumCuota = DetFactura.Rows(p).Item("CUOTA")
                                CotMonedaPrincipalDia = DetFactura.Rows(p).Item("CotizacionDia")
                                CantidadDecimales = DetFactura.Rows(p).Item("CantidadDecimales")

                                If totalFactura > 0 Then

                                    ImportsePagos = totalFactura
                                    ' The line's balance is converted from its own currency to the
                                    ' main currency at the invoice's debit rate. Example: balance
                                    ' 100 at rate 7000 with 0 decimals gives 700000.
                                    ImportsePagos = Math.Round(ImportsePagos * cota1Fact, CantidadDecimales)

                                    ' A payment smaller than the converted balance pays only what
                                    ' it has and drops to zero. Example: with imporFact 500000
                                    ' against 700000, the line gets 500000 and imporFact becomes
                                    ' 0. Otherwise the full converted balance is taken and the
                                    ' remainder moves on to the next line.
                                    If ImportsePagos > imporFact Then
                                        ImportsePagos = imporFact
                                        imporFact = 0

                                    ElseIf ImportsePagos <= imporFact Then
                                        imporFact = imporFact - ImportsePagos
                                        Cotizacionforcobro = 1

                                    End If

                                    ' The amount actually paid is converted back to the line's
                                    ' currency. Continuing the example, 500000 / 7000 = 71.43
                                    ' rounds to 71 with 0 decimals. FormaSaldo and ImportsePagos
                                    ' end up holding the same figure.
                                    FormaSaldo = Math.Round((ImportsePagos / cota1Fact), CantidadDecimales)
                                    ImportsePagos = Math.Round(ImportsePagos / cota1Fact, CantidadDecimales)

                                    'que no paga la cuota
                                    If Cotizacionforcobro = 1 Then
                                        If totalFactura < FormaSaldo Then
                                            FormaSaldo = totalFactura
                                            ImportsePagos = totalFactura

                                        End If
                                    End If


                                    Dim CadFormSaldo As String
                                    Dim CadMonedaHistorica As String
                                    ' Assigning a Decimal to a String uses the current culture.
                                    ' The replacements assume comma decimals, turning "1.234,5"
                                    ' into "1234.5" before binding.
                                    CadFormSaldo = ImportsePagos
                                    CadMonedaHistorica = FormaSaldo
                                    CadFormSaldo = CadFormSaldo.Replace(".", "")
                                    CadFormSaldo = CadFormSaldo.Replace(",", ".")
                                    CadMonedaHistorica = CadMonedaHistorica.Replace(".", "")
                                    CadMonedaHistorica = CadMonedaHistorica.Replace(",", ".")

                                    'Realizamo el pago segun la cantidad o criterio de pago atraves de la relacion con la compra
                                    If DetFactura.Rows(p).Item("CodPagare") = 0 Then

                                        sql = ""
                                        ' The next allocation key is MAX + 1 read inside the
                                        ' transaction, so allocations inserted earlier in this
                                        ' same call are counted.
                                        sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM FACTURAAFECTADA"
                                        cmd.CommandText = sql
                                        dr = cmd.ExecuteReader
                                        Try
                                            dr.Read()
                                            ' On an empty table MAX returns NULL, and adding 1
                                            ' throws. The empty Catch absorbs that, and the check
                                            ' in Finally turns a 0 code into 1.
                                            codafectprincipal = dr.Item("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            dr.Close()
                                            If codafectprincipal = 0 Then
                                                codafectprincipal = 1
                                            End If
                                        End Try

                                        sql = ""
                                        ' The allocation row links this receipt to the sale and
                                        ' instalment. It stores the payment form's currency and
                                        ' form code, and the amount in the invoice line's
                                        ' currency.
                                        sql = "INSERT INTO FACTURAAFECTADA(CODAFECTADA, CODCOBRANZA, CODVENTA, CODNUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CodAfectada, @CodCobranza, @CodVenta, @CodNumeroCuota, @CodMoneda, @CodForCobro, @Importe, @CodUsuario, @CodEmpresa, Getdate())"

                                        cmd.Parameters.Clear()
                                        cmd.Parameters.AddWithValue("@CodAfectada", codafectprincipal)
                                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                                        cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(p).Item("Codventa"))
                                        cmd.Parameters.AddWithValue("@CodNumeroCuota", DetFactura.Rows(p).Item("Cuota"))
                                        cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(id).Item("CodMoneda"))
                                        cmd.Parameters.AddWithValue("@CodForCobro", detFormaCobro.Rows(id).Item("CodTipoCobro"))
                                        cmd.Parameters.AddWithValue("@Importe", CadFormSaldo)
                                        cmd.Parameters.AddWithValue("@CodUsuario", CodUsuario)
                                        cmd.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        ' The instalment balance drops by the same converted
                                        ' figure stored on the allocation row. The two tables
                                        ' therefore stay consistent.
                                        sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA- @Saldo WHERE CODVENTA = @CodVenta AND CODNUMEROCUOTA = @CodNumeroCuota"
                                        cmd.Parameters.Clear()
                                        cmd.Parameters.AddWithValue("@Saldo", CadMonedaHistorica)
                                        cmd.Parameters.AddWithValue("@CodVenta", DetFactura.Rows(p).Item("Codventa"))
                                        cmd.Parameters.AddWithValue("@CodNumeroCuota", DetFactura.Rows(p).Item("Cuota"))
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()
                                        ' Reducing "Importe" in the caller's table lets the next
                                        ' payment row see only what remains on this line. The
                                        ' restart logic above depends on that reduced value.
                                        DetFactura.Rows(p).Item("Importe") = DetFactura.Rows(p).Item("Importe") - FormaSaldo

                                    Else

                                        sql = ""
                                        ' Same MAX + 1 keying as above, here for the
                                        ' note-instalment allocation table.
                                        sql = "SELECT MAX(CODAFECTADA2)AS MAXAFECTADA FROM FACTURAAFECTADA2"
                                        cmd.CommandText = sql
                                        dr = cmd.ExecuteReader
                                        Try
                                            dr.Read()
                                            codafectprincipal = dr.Item("MAXAFECTADA") + 1
                                        Catch
                                        Finally
                                            dr.Close()
                                            If codafectprincipal = 0 Then
                                                codafectprincipal = 1
                                            End If
                                        End Try

                                        sql = ""
                                        sql = "INSERT INTO FACTURAAFECTADA2(CODAFECTADA2, CODCOBRANZA, CODPAGARE, NUMEROCUOTA, CODMONEDA, CODFORCOBRO, IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA) VALUES(@CodAfectada, @CodCobranza, @CodPagare, @NumeroCuota, @CodMoneda, @CodForCobro, @Importe, @CodUsuario, @CodEmpresa, Getdate())"

                                        cmd.Parameters.Clear()
                                        cmd.Parameters.AddWithValue("@CodAfectada", codafectprincipal)
                                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                                        cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(p).Item("CodPagare"))
                                        cmd.Parameters.AddWithValue("@NumeroCuota", DetFactura.Rows(p).Item("Cuota"))
                                        cmd.Parameters.AddWithValue("@CodMoneda", detFormaCobro.Rows(id).Item("CodMoneda"))
                                        cmd.Parameters.AddWithValue("@CodForCobro", detFormaCobro.Rows(id).Item("CodTipoCobro"))
                                        cmd.Parameters.AddWithValue("@Importe", CadFormSaldo)
                                        cmd.Parameters.AddWithValue("@CodUsuario", CodUsuario)
                                        cmd.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        ' The paid figure is taken both from the individual
                                        ' instalment and from the note header's total balance, so
                                        ' both balances fall by the same amount.
                                        sql = "UPDATE PAGARECUOTAS SET SALDO = SALDO- @Saldo WHERE CODPAGARE = @CodPagare AND NUMEROCUOTA = @NumeroCuota"
                                        cmd.Parameters.Clear()
                                        cmd.Parameters.AddWithValue("@Saldo", CadMonedaHistorica)
                                        cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(p).Item("CodPagare"))
                                        cmd.Parameters.AddWithValue("@NumeroCuota", DetFactura.Rows(p).Item("Cuota"))
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()

                                        sql = ""
                                        sql = "UPDATE PAGARE SET SALDOPAGARE = SALDOPAGARE- @Saldo WHERE CODPAGARE = @CodPagare"
                                        cmd.Parameters.Clear()
                                        cmd.Parameters.AddWithValue("@Saldo", CadMonedaHistorica)
                                        cmd.Parameters.AddWithValue("@CodPagare", DetFactura.Rows(p).Item("CodPagare"))
                                        cmd.CommandText = sql
                                        cmd.ExecuteNonQuery()
                                        ' Keeps the in-memory balance current for later payment
                                        ' rows, exactly as in the invoice branch.
                                        DetFactura.Rows(p).Item("Importe") = DetFactura.Rows(p).Item("Importe") - FormaSaldo

                                    End If
                                End If
                            Else
                                ' The payment is spent. The flag tells the next payment row to
                                ' step back one line before resuming.
                                ContinuaIteracionFactura = 1
                                Exit For
                            End If

                        Next
                    End If


                Next

                ' Cheques, cards, credit notes and "definido" rows are stored once, after all
                ' payment forms. They sit inside the check on detFormaCobro, so with no
                ' payment-form rows nothing is written and the reserved code is still committed
                ' and returned.
                If DetCheque.Rows.Count > 0 Then

                    'voy a proceder a buscar el estado con el buscara el numero de estado "0"
                    Dim CodEstado As Long = sentfuncion.Validar_Tabla("CODESTADO", "ESTADOCHEQUE", "NUMESTADO", "0", CodEmpresa)

                    ' The counter declared earlier for cheques is reused here as the loop
                    ' variable.
                    For ContinuaIteracionCheque = 0 To DetCheque.Rows.Count - 1

                        ' The cheque amount goes through the same "1.234,56" → "1234.56"
                        ' conversion used for payment forms.
                        cantidad = DetCheque.Rows(ContinuaIteracionCheque).Item("importe")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")

                        Dim Cotizacion1MRx As String
                        Dim Cotizacion2MRx As String

                        Cotizacion1MRx = DetCheque.Rows(ContinuaIteracionCheque).Item("cotizacion1")
                        Cotizacion2MRx = DetCheque.Rows(ContinuaIteracionCheque).Item("cotizacion2")

                        'Insertando el cheque
                        sql = ""
                        sql = "INSERT INTO CHEQUERECIBIDO(CODCOBRANZA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, COB_CODMONEDA, CODFORCOBRO, NUMCHEQUE, CODMONEDA, CODBANCO, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, LIBRADOR, FECGRA) VALUES (@CodCobranza, @CodSucursal, @CodEstado, @CodUsuario, @CodEmpresa, @CobCodMoneda, @CodForCobro, @NumCheque, @CodMoneda, @CodBanco, @FechaVcto, @Importe, @Cotizacion1, @Cotizacion2, @Librador,  Getdate() )"

                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                        cmd.Parameters.AddWithValue("@CodSucursal", CodSucursal)
                        cmd.Parameters.AddWithValue("@CodEstado", CodEstado)
                        cmd.Parameters.AddWithValue("@CodUsuario", CodUsuario)
                        cmd.Parameters.AddWithValue("@CodEmpresa", CodEmpresa)
                        cmd.Parameters.AddWithValue("@CobCodMoneda", DetCheque.Rows(ContinuaIteracionCheque).Item("codmoneda"))
                        cmd.Parameters.AddWithValue("@CodForCobro", DetCheque.Rows(ContinuaIteracionCheque).Item("codTipoFP"))
                        cmd.Parameters.AddWithValue("@NumCheque", DetCheque.Rows(ContinuaIteracionCheque).Item("numerocheque"))
                        cmd.Parameters.AddWithValue("@CodMoneda", DetCheque.Rows(ContinuaIteracionCheque).Item("codmoneda"))
                        cmd.Parameters.AddWithValue("@CodBanco", DetCheque.Rows(ContinuaIteracionCheque).Item("codbanco"))
                        cmd.Parameters.AddWithValue("@FechaVcto", DetCheque.Rows(ContinuaIteracionCheque).Item("Vencimiento"))
                        cmd.Parameters.AddWithValue("@Importe", cantidad)
                        ' The rates are stripped of periods here and then passed with "," and "."
                        ' to Funcion.Cadenas.Reemplazar, instead of calling Replace twice.
                        cmd.Parameters.AddWithValue("@Cotizacion1", Funcion.Cadenas.Reemplazar(Cotizacion1MRx.Replace(".", ""), ",", "."))
                        cmd.Parameters.AddWithValue("@Cotizacion2", Funcion.Cadenas.Reemplazar(Cotizacion2MRx.Replace(".", ""), ",", "."))
                        cmd.Parameters.AddWithValue("@Librador", DetCheque.Rows(ContinuaIteracionCheque).Item("librador"))
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    Next

                End If

                'Procedemos a recorrer la tabla temporal de la tarjeta

                If DetTarjeta.Rows.Count > 0 Then

                    ' ESTADO is bound as 0 for every card row written here.
                    Dim codTipoFormaPago As Long = 0

                    For ContinuaIteracionTarjeta = 0 To DetTarjeta.Rows.Count - 1

                        cantidad = DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("importe")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")


                        Dim Cotizacion1MRx As String
                        Dim Cotizacion2MRx As String

                        Cotizacion1MRx = DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("cotizacion1")
                        Cotizacion2MRx = DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("cotizacion2")

                        'Insertando la tarjeta
                        sql = ""
                        ' Card rows have no FECGRA column. Each row is tied to the receipt only
                        ' through CODCOBRANZA, currency and form code.
                        sql = "INSERT INTO TARJETA(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO," _
                            & "CODTARJETA, NUMTARJETA, CODMONEDATAR, IMPORTE, COTIZACION1, COTIZACION2) VALUES (@CodCobranza, @Estado, @CodMoneda, @CodForCobro, @CodTarjeta, @NumTarjeta, @CodMonedaTar, @Importe, @Cotizacion1, @Cotizacion2)"

                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                        cmd.Parameters.AddWithValue("@Estado", codTipoFormaPago)
                        cmd.Parameters.AddWithValue("@CodMoneda", DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("codmoneda"))
                        cmd.Parameters.AddWithValue("@CodForCobro", DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("codTipoFP"))
                        cmd.Parameters.AddWithValue("@CodTarjeta", DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("codTarjeta"))
                        cmd.Parameters.AddWithValue("@NumTarjeta", DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("numeroTarjeta"))
                        cmd.Parameters.AddWithValue("@CodMonedaTar", DetTarjeta.Rows(ContinuaIteracionTarjeta).Item("codmoneda"))
                        cmd.Parameters.AddWithValue("@Importe", cantidad)
                        cmd.Parameters.AddWithValue("@Cotizacion1", Funcion.Cadenas.Reemplazar(Cotizacion1MRx.Replace(".", ""), ",", "."))
                        cmd.Parameters.AddWithValue("@Cotizacion2", Funcion.Cadenas.Reemplazar(Cotizacion2MRx.Replace(".", ""), ",", "."))
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    Next

                End If

                '*************************************************************************************************

                If DetNCredito.Rows.Count > 0 Then


                    ' As with cards, ESTADO is bound as 0 for every credit-note row.
                    Dim codTipoFormaPago As Long = 0

                    For ContinuaIteracionNCredito As Integer = 0 To DetNCredito.Rows.Count - 1

                        cantidad = DetNCredito.Rows(ContinuaIteracionNCredito).Item("importe")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")

                        Dim Cotizacion1MRx As String
                        Dim Cotizacion2MRx As String

                        Cotizacion1MRx = DetNCredito.Rows(ContinuaIteracionNCredito).Item("cotizacion1")
                        Cotizacion2MRx = DetNCredito.Rows(ContinuaIteracionNCredito).Item("cotizacion2")

                        sql = ""

                        ' The credit note's voucher type and number come from the detail row, not
                        ' from the receipt-level CodComprobante.
                        sql = "INSERT INTO NOTACREDITO(CODCOBRANZA, ESTADO, CODMONEDA, CODFORCOBRO," _
                            & "CODCOMPROBANTE, NUMNOTACREDITO, CODMONEDANC, IMPORTE, COTIZACION1, COTIZACION2) VALUES (@CodCobranza, @Estado, @CodMoneda, @CodForCobro, @CodComprobante, @NumNotaCredito, @CodMonedaNC, @Importe, @Cotizacion1, @Cotizacion2)"

                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                        cmd.Parameters.AddWithValue("@Estado", codTipoFormaPago)
                        cmd.Parameters.AddWithValue("@CodMoneda", DetNCredito.Rows(ContinuaIteracionNCredito).Item("codmoneda"))
                        cmd.Parameters.AddWithValue("@CodForCobro", DetNCredito.Rows(ContinuaIteracionNCredito).Item("codTipoFP"))
                        cmd.Parameters.AddWithValue("@CodComprobante", DetNCredito.Rows(ContinuaIteracionNCredito).Item("codTipCom"))
                        cmd.Parameters.AddWithValue("@NumNotaCredito", DetNCredito.Rows(ContinuaIteracionNCredito).Item("NroCredito"))
                        cmd.Parameters.AddWithValue("@CodMonedaNC", DetNCredito.Rows(ContinuaIteracionNCredito).Item("codmoneda"))
                        cmd.Parameters.AddWithValue("@Importe", cantidad)
                        cmd.Parameters.AddWithValue("@Cotizacion1", Funcion.Cadenas.Reemplazar(Cotizacion1MRx.Replace(".", ""), ",", "."))
                        cmd.Parameters.AddWithValue("@Cotizacion2", Funcion.Cadenas.Reemplazar(Cotizacion2MRx.Replace(".", ""), ",", "."))
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    Next

                End If


                '*************************************************************************************************

                If DetDefinido.Rows.Count > 0 Then

                    For ContinuaIteracionDefinido As Integer = 0 To DetDefinido.Rows.Count - 1

                        cantidad = DetDefinido.Rows(ContinuaIteracionDefinido).Item("importe")
                        cantidad = cantidad.Replace(".", "")
                        cantidad = cantidad.Replace(",", ".")

                        Dim Cotizacion1MRx As String
                        Dim Cotizacion2MRx As String

                        Cotizacion1MRx = DetDefinido.Rows(ContinuaIteracionDefinido).Item("cotizacion1")
                        Cotizacion2MRx = DetDefinido.Rows(ContinuaIteracionDefinido).Item("cotizacion2")

                        '-------codigo de definido--------'
                        Dim CodDefinido As Long
                        sql = ""
                        ' The key is read again on every iteration, so each "definido" row sees
                        ' the one inserted just before it in this transaction. On an empty table
                        ' the NULL result is caught and the code becomes 1.
                        sql = "SELECT MAX(CODDEFINIDO)AS MAXDEFINIDO FROM DEFINIDOS"
                        cmd.CommandText = sql
                        dr = cmd.ExecuteReader
                        Try
                            dr.Read()
                            CodDefinido = dr.Item("MAXDEFINIDO") + 1
                        Catch
                        Finally
                            dr.Close()
                            If CodDefinido = 0 Then
                                CodDefinido = 1
                            End If
                        End Try

                        sql = ""

                        ' Only the description, currency and form are kept for these rows; their
                        ' amount and rates are read above but not inserted.
                        sql = "INSERT INTO DEFINIDOS(CODDEFINIDO , CODCOBRANZA, CODMONEDA, CODFORCOBRO, " _
                             & "DESDEFINIDO) VALUES (@CodDefinido, @CodCobranza, @CodMoneda, @CodForCobro, @DesDefinido)"

                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CodDefinido", CodDefinido)
                        cmd.Parameters.AddWithValue("@CodCobranza", codmaxcob)
                        cmd.Parameters.AddWithValue("@CodMoneda", DetDefinido.Rows(ContinuaIteracionDefinido).Item("codmoneda"))
                        cmd.Parameters.AddWithValue("@CodForCobro", DetDefinido.Rows(ContinuaIteracionDefinido).Item("codTipoFP"))
                        cmd.Parameters.AddWithValue("@DesDefinido", DetDefinido.Rows(ContinuaIteracionDefinido).Item("DesDefinido"))
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    Next

                End If

            End If

            ' The commit makes the receipt header, allocations, balance updates and detail rows
            ' permanent together. The code is returned only after that succeeds.
            trans.Commit()

            Insertar = codmaxcob

        Catch ex As Exception
            Try
                ' The rollback uses the name given to BeginTransaction, undoing everything done
                ' through cmd. Changes already made to the caller's DataTable are not reverted.
                trans.Rollback("GeneraCobro")
            Catch ex2 As System.Data.SqlClient.SqlException

                ' If the rollback itself fails while the transaction still has a connection, only
                ' the rollback error is shown and 0 is returned.
                If Not trans.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If

            End Try
            ' The original error is shown and 0 is returned. Callers should treat 0 as "nothing
            ' saved", since a successful call always returns at least 1.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return (0)
        Finally
            ' Finally runs on success and on both error paths, including the early Return 0, so
            ' the connection is closed and handed to ser.Cerrar every time.
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
