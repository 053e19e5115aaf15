' Changes an existing sale's collection-contact fields and, depending on the function, its payment
' modality and its receivable due date, each inside a single SQL transaction. All three functions
' share one pattern: ser.Abrir() supplies an open connection stored in the class-level cnn, one
' command is bound to a transaction named "Comprobanteventas", the statements run in order, and
' Commit makes the result True; any exception rolls back and yields False, and Finally always
' hands cnn back to ser.Cerrar. Amount strings arrive in a dot-thousands, comma-decimal form and
' are rewritten to a plain dot-decimal form before they reach SQL. Class-level fields such as sql,
' b, strFecha, dr, sentFuncion and auditoria are reused by every call.
Imports System.Data.SqlClient

Partial Public Class Ventas

#Region "Modificar Debitos"
    ''' <summary>
    ''' Updates the call and collection schedule on VENTAS, including the WhatsApp field, optionally
    ''' moves the due date on FACTURACOBRAR, and writes an audit entry, all in one transaction. Of
    ''' the many parameters, the statements here read cod_venta, the schedule strings, SucCob,
    ''' estado, ModPago, FecVcto, _Importe, numVenta, fechaVenta, codCliente, detalles, codUsuario
    ''' and codEmpresa; detalles must not be Nothing because its row count goes to the audit.
    ''' Returns True only when Commit succeeds.
    ''' </summary>
    Public Function Modificar_Debitos_Hasta_23112022(ByVal cod_venta As Long, ByVal codMoneda As Long,
                                                        ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                        ByVal codSucursal As Integer, ByVal codCliente As Long,
                                                        ByVal codComprobante As Integer, ByVal numVenta As String,
                                                        ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                                                        ByVal cotizacion2 As String, ByVal total_exenta As String,
                                                        ByVal total_gravada As String, ByVal total_iva As String,
                                                        ByVal total_descuento As String, ByVal porcendescuento As String,
                                                        ByVal codvendedor As Integer, ByVal estado As Integer,
                                                        ByVal tipoVenta As String, ByVal detalles As System.Data.DataTable,
                                                        ByVal detcobranza As DataTable, ByVal modalidad As String,
                                                        ByVal codigo_ip As String, ByVal tipoprecio As Integer,
                                                        ByVal direnvio As String, ByVal codigo_ip2 As String,
                                                        ByVal codCompro As Integer, ByVal comisionprofesional As String,
                                                        ByVal codClienteprofesional As String, ByVal codruta As Long,
                                                        ByVal codcondicion As Long, ByVal codlista As Long,
                                                        ByVal codchofer As Long, ByVal numSucursal As Integer,
                                                        ByVal promedioComision As String,
                                                        ByVal numSucursalPertenece As String, ByVal _Importe As String,
                                                        ByVal ModPago As String, ByVal _Hora As String,
                                                        ByVal Llamar_Desde As String, ByVal Llamar_Hasta As String,
                                                        ByVal Cobrar_desde As String, ByVal Cobrar_hasta As String,
                                                        ByVal FecVcto As String, ByVal SucCob As String, ByVal Llamar As String,
                                                        ByVal numCaja As Long, ByVal vuelto As String,
                                                        ByVal codCobrador As Long, ByVal whatsapp As String) As Boolean

        Dim resultado As Boolean

        ' BeginTransaction below needs an open connection, so ser.Abrir() is expected to return
        ' one already opened; the result replaces the empty SqlConnection just created.
        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim command As SqlCommand = cnn.CreateCommand()
        ' The savepoint-style name given here is the same one passed to Rollback in the Catch
        ' block, so both must stay in step if either is renamed.
        Dim tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        command.Connection = cnn
        command.Transaction = tr

        'fecha y hora actual:
        b = Date.Parse(Now, formato)
        ' b is the current time turned to text and parsed back through formato; strFecha keeps
        ' that value and is later embedded as a quoted literal in FECGRA, so its text form must be
        ' one SQL Server accepts.
        strFecha = b

        Try


            sql = ""
            ' Schedule values go through parameters, while cod_venta is concatenated; being a Long
            ' it can only add digits to the statement.
            sql =
            "UPDATE VENTAS SET HORARIO = @HORARIO, " &
            "LLAMARDESDE = @LLAMARDESDE, " &
            "LLAMARHASTA = @LLAMARHASTA, " &
            "whatsapp =@WHATSAPP," &
            "COBRARDESDE = @COBRARDESDE, " &
            "COBRARHASTA = @COBRARHASTA, " &
            "CODCOBRADOR = @CODCOBRADOR, " &
            "LLAMAR = @LLAMAR " &
            "WHERE CODVENTA = " & cod_venta & ""

            command.CommandText = sql
            command.Parameters.Clear()
            ' If(x, "") turns a Nothing argument into an empty string, so a missing schedule value
            ' clears the column instead of failing parameter binding.
            command.Parameters.AddWithValue("@HORARIO", If(_Hora, ""))
            command.Parameters.AddWithValue("@LLAMARDESDE", If(Llamar_Desde, ""))
            command.Parameters.AddWithValue("@LLAMARHASTA", If(Llamar_Hasta, ""))
            command.Parameters.AddWithValue("@WHATSAPP", If(whatsapp, ""))
            command.Parameters.AddWithValue("@COBRARDESDE", If(Cobrar_desde, ""))
            command.Parameters.AddWithValue("@COBRARHASTA", If(Cobrar_hasta, ""))
            ' CODCOBRADOR is filled from SucCob as given, without the empty-string fallback
            ' applied to the other values.
            command.Parameters.AddWithValue("@CODCOBRADOR", SucCob)
            command.Parameters.AddWithValue("@LLAMAR", If(Llamar, ""))
            command.ExecuteNonQuery()


            ' estado (Integer) is compared with the string "0" by numeric conversion, and And
            ' evaluates both sides. Val(ModPago) reads leading digits, so "1" and "1 " match while
            ' "" gives 0 and skips the block.
            If estado = "0" And Val(ModPago) = 1 Then

                ' Rewrites the amount to dot-decimal form: "1.234,50" loses its dot to become
                ' "1234,50" and then its comma turns into a dot, giving "1234.50". The order
                ' matters; swapping the two Replace calls would remove the new decimal point too.
                _Importe = _Importe.Replace(".", "")
                _Importe = _Importe.Replace(",", ".")

                sql = ""
                ' Only the due date and record timestamp of this sale's receivable rows change; if
                ' no FACTURACOBRAR row exists the UPDATE affects nothing and the flow continues
                ' normally.
                sql =
                "UPDATE FACTURACOBRAR SET " &
                "FECHAVCTO = @FECHAVCTO, " &
                "FECGRA = '" & strFecha & "' " &
                "WHERE CODVENTA = " & cod_venta & " "

                command.CommandText = sql
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@FECHAVCTO", If(FecVcto, ""))
                command.ExecuteNonQuery()
            End If


            '------------------------------------------------
            '---------------Auditoria------------------------------------

            command.Parameters.Clear()
            ' The audit call receives the same command, whose Transaction is tr, with its
            ' parameters cleared, and logs the normalized _Importe and the number of detail rows
            ' under a "(Modificar Cobranza)" label.
            auditoria.InsertarMovimiento("Ventas",
                                         "001 - Central",
                                         "",
                                         numVenta & "(Modificar Cobranza)", "GS", "1", "1",
                                         fechaVenta,
                                         Now.ToShortDateString,
                                         "Cliente : " & codCliente, _Importe, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, command)


            ' Reached only after every statement and the audit call succeeded; any earlier
            ' exception skips straight to Catch.
            tr.Commit()
            resultado = True

        Catch x As Exception

            ' Only a SqlException from Rollback is caught; any other exception type raised by
            ' Rollback propagates out of the function after Finally has closed the connection.
            Try

                ' Rolls back using the transaction name given at BeginTransaction.
                tr.Rollback("Comprobanteventas")

            Catch ex As SqlException
                If tr.Connection IsNot Nothing Then

                    resultado = False

                End If
            End Try


            ' Whatever the rollback did, the function reports failure; the original exception x is
            ' not rethrown or logged, so callers see only False.
            resultado = False

        Finally

            ' Runs on success, on failure and on early exit, so the connection is always handed
            ' back to ser.Cerrar.
            ser.Cerrar(cnn)

        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Handles a switch of the sale's payment modality from 1 to 0: if no payments are recorded
    ''' against the invoice, it removes its receivable rows, sets MODALIDADPAGO to 0 and records a
    ''' cash-in with its payment lines, cheques, cards and credit notes; if payments exist it shows
    ''' a message and fails. Any other combination only writes the audit entry. _dtFormaCobro must
    ''' carry a primary key on Linea, because the cheque, card and credit note tables reach their
    ''' parent row through Rows.Find on that value.
    ''' </summary>
    Public Function Modificar_Debitos_Modalidad(ByVal cod_venta As Long, ByVal codMoneda As Long,
                                                        ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                                        ByVal codSucursal As Integer, ByVal codCliente As Long,
                                                        ByVal codComprobante As Integer, ByVal numVenta As String,
                                                        ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                                                        ByVal cotizacion2 As String, ByVal total_exenta As String,
                                                        ByVal total_gravada As String, ByVal total_iva As String,
                                                        ByVal total_descuento As String, ByVal porcendescuento As String,
                                                        ByVal codvendedor As Integer, ByVal estado As Integer,
                                                        ByVal tipoVenta As String, ByVal detalles As System.Data.DataTable,
                                                        ByVal detcobranza As DataTable, ByVal modalidad As String,
                                                        ByVal codigo_ip As String, ByVal tipoprecio As Integer,
                                                        ByVal direnvio As String, ByVal codigo_ip2 As String,
                                                        ByVal codCompro As Integer, ByVal comisionprofesional As String,
                                                        ByVal codClienteprofesional As String, ByVal codruta As Long,
                                                        ByVal codcondicion As Long, ByVal codlista As Long,
                                                        ByVal codchofer As Long, ByVal numSucursal As Integer,
                                                        ByVal promedioComision As String,
                                                        ByVal numSucursalPertenece As String, ByVal _Importe As String,
                                                        ByVal ModPago As String, ByVal _Hora As String,
                                                        ByVal Llamar_Desde As String, ByVal Llamar_Hasta As String,
                                                        ByVal Cobrar_desde As String, ByVal Cobrar_hasta As String,
                                                        ByVal FecVcto As String, ByVal SucCob As String, ByVal Llamar As String,
                                                        ByVal numCaja As Long, ByVal vuelto As String,
                                                        ByVal codCobrador As Long, ByVal _dtFormaCobro As DataTable,
                                                        _dtCheque As DataTable,
                                                        _dtTarjeta As DataTable,
                                                        _dtNotaCredito As DataTable) As Boolean

        Dim resultado As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim command As SqlCommand = cnn.CreateCommand()
        Dim tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        command.Connection = cnn
        command.Transaction = tr

        'fecha y hora actual:
        b = Date.Parse(Now, formato)
        strFecha = b

        '--Detalle 
        Dim linea As Integer
        ' These working variables are overwritten on every row of each loop below and hold
        ' normalized text, not numbers.
        Dim fila As DataRow
        Dim cotizacion As String
        Dim cotizacion2_2 As String
        Dim importe As String


        Try

            Dim codComprobanteCobroNCredito As Long
            ' The previous modality comes from a separate helper query read WITH(NOLOCK), before
            ' any change in this transaction is made.
            Dim ModPAgoAntigua As Integer = sentFuncion.EjecutarConsultaRapida2_0("SELECT MODALIDADPAGO FROM VENTAS WITH(NOLOCK) WHERE CODVENTA = " & cod_venta)

            ' ModPago is a string compared with 0 numerically here, so "0" qualifies; a
            ' non-numeric ModPago raises a cast error and ends in the Catch path with False.
            If ModPAgoAntigua = 1 And ModPago = 0 Then

                ' FACTURAAFECTADA rows for this sale are treated as recorded payments; only with a
                ' count of zero may the modality change proceed.
                If Val(sentFuncion.EjecutarConsultaRapida2_0("SELECT COUNT(1) FROM FACTURAAFECTADA WHERE CODVENTA = " & cod_venta)) = 0 Then
                    sql = ""
                    ' Two statements sent as one batch: the receivable rows disappear and the sale
                    ' is marked as modality 0, both undone together if anything later fails.
                    sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & vbCrLf &
                          "UPDATE VENTAS SET MODALIDADPAGO = 0 WHERE CODVENTA = " & cod_venta

                    ' Same dot-thousands, comma-decimal rewrite as for amounts, e.g. "5.000,00"
                    ' becomes "5000.00".
                    vuelto = vuelto.Replace(".", "")
                    vuelto = vuelto.Replace(",", ".")

                    command.CommandText = sql
                    command.ExecuteNonQuery()

                    sql = ""
                    ' The next CODINGRESO is MAX+1 computed under UPDLOCK, HOLDLOCK, which holds
                    ' the range lock until this transaction ends, so two concurrent callers cannot
                    ' obtain the same code. The batch inserts the cash-in header, links it to the
                    ' sale in CAJAFACTURASCOBRADAS and finally selects the new code.
                    sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK) )" & vbCrLf &
                            "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) " &
                            "VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " &
                                    numCaja & ", " & codMoneda & ", " &
                                    "@COTIZACION1, @COTIZACION2, @VUELTO, " &
                                    "'" & fechaVenta & "', GETDATE(), '', " & codCobrador & ") " & vbCrLf &
                            "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & cod_venta & ") " &
                            "SELECT @CODIGO AS CODIGO "

                    command.CommandText = sql
                    command.Parameters.Clear()
                    command.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                    command.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                    command.Parameters.AddWithValue("@VUELTO", vuelto)

                    ' The batch ends with a SELECT, so one row carrying the new code is expected;
                    ' dr is the class-level reader and it must be closed before the command is
                    ' reused on the same connection.
                    dr = command.ExecuteReader
                    Dim secuencia As Integer = 0
                    If dr.HasRows Then
                        dr.Read()
                        secuencia = dr.Item("CODIGO")
                        dr.Close()
                    End If

                    sql = ""
                    ' One CAJAFORMACOBRO row per payment line, each tied to the cash-in through
                    ' secuencia and identified by its Linea value, which the detail tables below
                    ' reuse as CODFORMACOBRO.
                    For i As Integer = 0 To _dtFormaCobro.Rows.Count - 1
                        cotizacion = _dtFormaCobro.Rows(i).Item("Cotizacion1")
                        cotizacion2_2 = _dtFormaCobro.Rows(i).Item("Cotizacion2")
                        importe = _dtFormaCobro.Rows(i).Item("Importe")

                        cotizacion = cotizacion.Replace(".", "")
                        cotizacion = cotizacion.Replace(",", ".")

                        cotizacion2_2 = cotizacion2_2.Replace(".", "")
                        cotizacion2_2 = cotizacion2_2.Replace(",", ".")

                        importe = importe.Replace(".", "")
                        importe = importe.Replace(",", ".")

                        sql = ""
                        sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, " &
                              "COTIZACION1, COTIZACION2, IMPORTE) " &
                              "VALUES(@LINEA, " & secuencia & ", " &
                              "@CODFORCOBRO, " &
                              "@CODMONEDA, " &
                              "@COTIZACION1, @COTIZACION2, @IMPORTE)"
                        command.CommandText = sql
                        command.Parameters.Clear()
                        ' Linea doubles as the CODFORMACOBRO key, so values must be unique within
                        ' _dtFormaCobro for the later Find calls and inserts to line up.
                        command.Parameters.AddWithValue("@LINEA", _dtFormaCobro.Rows(i).Item("Linea"))
                        command.Parameters.AddWithValue("@CODFORCOBRO", _dtFormaCobro.Rows(i).Item("CodForCobro"))
                        command.Parameters.AddWithValue("@CODMONEDA", _dtFormaCobro.Rows(i).Item("CodMoneda"))
                        command.Parameters.AddWithValue("@COTIZACION1", cotizacion)
                        command.Parameters.AddWithValue("@COTIZACION2", cotizacion2_2)
                        command.Parameters.AddWithValue("@IMPORTE", importe)
                        command.ExecuteNonQuery()
                    Next

                    'Cheque
                    sql = ""
                    ' Each cheque row points at its payment line by Linea; currency, quotes and
                    ' amount are taken from that parent row, not from the cheque row.
                    For i As Integer = 0 To _dtCheque.Rows.Count - 1
                        linea = _dtCheque.Rows(i).Item("Linea")
                        ' Rows.Find needs a primary key on _dtFormaCobro and returns Nothing when
                        ' Linea is absent; the next line then throws and the whole change rolls
                        ' back.
                        fila = _dtFormaCobro.Rows.Find(linea)
                        cotizacion = fila.Item("Cotizacion1")
                        cotizacion2_2 = fila.Item("Cotizacion2")
                        importe = fila.Item("Importe")

                        cotizacion = cotizacion.Replace(".", "")
                        cotizacion = cotizacion.Replace(",", ".")

                        cotizacion2_2 = cotizacion2_2.Replace(".", "")
                        cotizacion2_2 = cotizacion2_2.Replace(",", ".")

                        importe = importe.Replace(".", "")
                        importe = importe.Replace(",", ".")

                        sql = ""
                        ' Cheque rows are stored with the caller's branch, user and company, and
                        ' FECGRA is set from the server clock via GETDATE().
                        sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, " &
                              "NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, " &
                              "CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " &
                              "VALUES(" & linea & ", " & secuencia & ", " &
                                        "@CODBANCO, " &
                                        "@NUMCHEQUE, " &
                                        "@CODMONEDA, " & codSucursal & ", " &
                                        "@CODESTADO, " &
                                        "" & codUsuario & ", " & codEmpresa & ", " &
                                        "@FECHAVCTO, " &
                                         "@IMPORTE, @COTIZACION1, " &
                                         "@COTIZACION2, GETDATE(), @LIBRADOR)"
                        command.CommandText = sql
                        command.Parameters.Clear()
                        command.Parameters.AddWithValue("@CODBANCO", _dtCheque.Rows(i).Item("CodBanco"))
                        command.Parameters.AddWithValue("@CODMONEDA", fila.Item("CodMoneda"))
                        command.Parameters.AddWithValue("@CODESTADO", _dtCheque.Rows(i).Item("CodEstado"))
                        command.Parameters.AddWithValue("@IMPORTE", importe)
                        command.Parameters.AddWithValue("@COTIZACION1", cotizacion)
                        command.Parameters.AddWithValue("@COTIZACION2", cotizacion2_2)
                        command.Parameters.AddWithValue("@NUMCHEQUE", "" & _dtCheque.Rows(i).Item("Numero"))
                        command.Parameters.AddWithValue("@FECHAVCTO", "" & _dtCheque.Rows(i).Item("Vencimiento"))
                        command.Parameters.AddWithValue("@LIBRADOR", "" & _dtCheque.Rows(i).Item("Librador"))
                        command.ExecuteNonQuery()
                    Next
                    command.Parameters.Clear()

                    'Tarjeta
                    sql = ""
                    ' Card rows follow the same parent lookup as cheques and are inserted with
                    ' ESTADO fixed at 0.
                    For i As Integer = 0 To _dtTarjeta.Rows.Count - 1
                        linea = _dtTarjeta.Rows(i).Item("Linea")
                        fila = _dtFormaCobro.Rows.Find(linea)
                        cotizacion = fila.Item("Cotizacion1")
                        cotizacion2_2 = fila.Item("Cotizacion2")
                        importe = fila.Item("Importe")

                        cotizacion = cotizacion.Replace(".", "")
                        cotizacion = cotizacion.Replace(",", ".")

                        cotizacion2_2 = cotizacion2_2.Replace(".", "")
                        cotizacion2_2 = cotizacion2_2.Replace(",", ".")

                        importe = importe.Replace(".", "")
                        importe = importe.Replace(",", ".")

                        sql = ""
                        sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, " &
                              "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                              "VALUES(" & linea & ", " & secuencia & ", " &
                                    "@CODTARJETA, " &
                                    "@NUMTARJETA, @IMPORTE, " &
                                    "0, " &
                                    "@CODMONEDA, " &
                                    "@COTIZACION1, @COTIZACION2)"
                        command.CommandText = sql
                        command.Parameters.Clear()
                        command.Parameters.AddWithValue("@CODTARJETA", _dtTarjeta.Rows(i).Item("CodTarjeta"))
                        command.Parameters.AddWithValue("@NUMTARJETA", _dtTarjeta.Rows(i).Item("Numero"))
                        command.Parameters.AddWithValue("@IMPORTE", importe)
                        command.Parameters.AddWithValue("@CODMONEDA", fila.Item("CodMoneda"))
                        command.Parameters.AddWithValue("@COTIZACION1", cotizacion)
                        command.Parameters.AddWithValue("@COTIZACION2", cotizacion2_2)
                        command.ExecuteNonQuery()
                    Next

                    ' Nota de Credito
                    codComprobanteCobroNCredito = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)
                    ' The credit note voucher code is looked up by company; when that lookup gives
                    ' 0, the first parent row whose CODFORCOBRO is non-zero supplies the code, and
                    ' that value then stays for all later rows.
                    For i As Integer = 0 To _dtNotaCredito.Rows.Count - 1
                        linea = _dtNotaCredito.Rows(i).Item("Linea")
                        fila = _dtFormaCobro.Rows.Find(linea)
                        If codComprobanteCobroNCredito = 0 Then
                            codComprobanteCobroNCredito = fila.Item("CODFORCOBRO")
                        End If
                        cotizacion = fila.Item("Cotizacion1")
                        cotizacion2_2 = fila.Item("Cotizacion2")
                        importe = fila.Item("Importe")

                        cotizacion = cotizacion.Replace(".", "")
                        cotizacion = cotizacion.Replace(",", ".")

                        cotizacion2_2 = cotizacion2_2.Replace(".", "")
                        cotizacion2_2 = cotizacion2_2.Replace(",", ".")

                        importe = importe.Replace(".", "")
                        importe = importe.Replace(",", ".")

                        sql = ""
                        sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, " &
                              "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                              "VALUES(" & linea & ", " & secuencia & ", " & codComprobanteCobroNCredito & ", " &
                                        "@NUMNOTACREDITO, @IMPORTE, " &
                                        "0, " &
                                        "@CODMONEDA, " &
                                        "@COTIZACION1, @COTIZACION2)"
                        command.CommandText = sql
                        command.Parameters.Clear()
                        command.Parameters.AddWithValue("@NUMNOTACREDITO", _dtNotaCredito.Rows(i).Item("Numero"))
                        command.Parameters.AddWithValue("@IMPORTE", importe)
                        command.Parameters.AddWithValue("@CODMONEDA", fila.Item("CodMoneda"))
                        command.Parameters.AddWithValue("@COTIZACION1", cotizacion)
                        command.Parameters.AddWithValue("@COTIZACION2", cotizacion2_2)
                        command.ExecuteNonQuery()
                    Next
                    command.Parameters.Clear()

                Else
                    ' The message box is shown while the transaction is still open; the exception
                    ' thrown next is what carries control to Catch, rollback and a False result.
                    MsgBox("No se puede cambiar la modalidad de pago ya que existen pagos a esta factura!", MsgBoxStyle.Information)
                    Throw New Exception("Explote")
                End If

            End If

            '------------------------------------------------
            '---------------Auditoria------------------------------------

            auditoria.InsertarMovimiento("Ventas",
                                         "001 - Central",
                                         "",
                                         numVenta & "(Modificar Modalidad)", "GS", "1", "1",
                                         fechaVenta,
                                         Now.ToShortDateString,
                                         "Cliente : " & codCliente, _Importe, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, command)


            ' The audit entry is written before this commit whether or not the modality changed,
            ' so even a call that changes nothing leaves an audit row.
            tr.Commit()
            resultado = True

        Catch x As Exception

            Try

                tr.Rollback("Comprobanteventas")

            Catch ex As SqlException
                If tr.Connection IsNot Nothing Then

                    resultado = False

                End If
            End Try


            resultado = False

        Finally

            ser.Cerrar(cnn)

        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Updates the call and collection schedule on VENTAS (without the WhatsApp field), applies a
    ''' modality 1 to 0 switch when no payments exist, and moves the receivable due date when estado
    ''' is 0 and ModPago is 1. Unlike the other two functions it writes no audit entry and records
    ''' no cash-in when the modality changes.
    ''' </summary>
    Public Function Modificar_Debitos(ByVal cod_venta As Long, ByVal estado As Integer,
                                           ByVal tipoVenta As String, ByVal detalles As System.Data.DataTable,
                                           ByVal detcobranza As DataTable, ByVal modalidad As String,
                                           ByVal codigo_ip As String, ByVal _Importe As String, ByVal ModPago As String,
                                           ByVal _Hora As String, ByVal Llamar_Desde As String,
                                           ByVal Llamar_Hasta As String,
                                           ByVal Cobrar_desde As String, ByVal Cobrar_hasta As String,
                                           ByVal FecVcto As String, ByVal SucCob As String,
                                           ByVal Llamar As String) As Boolean

        Dim resultado As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()

        Dim command As SqlCommand = cnn.CreateCommand()
        Dim tr As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        command.Connection = cnn
        command.Transaction = tr

        'fecha y hora actual:
        b = Date.Parse(Now, formato)
        strFecha = b

        Try


            sql = ""
            ' Same schedule UPDATE as in Modificar_Debitos_Hasta_23112022 minus the whatsapp
            ' column; it runs before the modality check, so it is part of whatever that check
            ' decides.
            sql =
            "UPDATE VENTAS SET HORARIO = @HORARIO, " &
            "LLAMARDESDE = @LLAMARDESDE, " &
            "LLAMARHASTA = @LLAMARHASTA, " &
            "COBRARDESDE = @COBRARDESDE, " &
            "COBRARHASTA = @COBRARHASTA, " &
            "CODCOBRADOR = @CODCOBRADOR, " &
            "LLAMAR = @LLAMAR " &
            "WHERE CODVENTA = " & cod_venta & ""

            command.CommandText = sql
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@HORARIO", If(_Hora, ""))
            command.Parameters.AddWithValue("@LLAMARDESDE", If(Llamar_Desde, ""))
            command.Parameters.AddWithValue("@LLAMARHASTA", If(Llamar_Hasta, ""))
            command.Parameters.AddWithValue("@COBRARDESDE", If(Cobrar_desde, ""))
            command.Parameters.AddWithValue("@COBRARHASTA", If(Cobrar_hasta, ""))
            command.Parameters.AddWithValue("@CODCOBRADOR", SucCob)
            command.Parameters.AddWithValue("@LLAMAR", If(Llamar, ""))
            command.ExecuteNonQuery()
            ' Cleared so the batch below runs with no leftover parameters from the UPDATE.
            command.Parameters.Clear()

            ' The stored modality is read by the helper before the switch decision, in the same
            ' way as in Modificar_Debitos_Modalidad.
            Dim ModPAgoAntigua As Integer = sentFuncion.EjecutarConsultaRapida2_0("SELECT MODALIDADPAGO FROM VENTAS WITH(NOLOCK) WHERE CODVENTA = " & cod_venta)
            If ModPAgoAntigua = 1 And ModPago = 0 Then

                ' A non-zero FACTURAAFECTADA count blocks the switch and leads to the early return
                ' below.
                If Val(sentFuncion.EjecutarConsultaRapida2_0("SELECT COUNT(1) FROM FACTURAAFECTADA WHERE CODVENTA = " & cod_venta)) = 0 Then
                    sql = ""
                    ' Deletes the receivables and sets modality 0 in one batch; no cash-in or
                    ' payment detail is recorded on this path.
                    sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & vbCrLf &
                          "UPDATE VENTAS SET MODALIDADPAGO = 0 WHERE CODVENTA = " & cod_venta

                    command.CommandText = sql
                    command.ExecuteNonQuery()

                Else
                    ' A request from mode 1 to mode 0 with payments ends here with False. Commit is never
                    ' reached, and the Finally block still closes the connection.
                    MsgBox("No se puede cambiar la modalidad de pago ya que existen pagos a esta factura!", MsgBoxStyle.Information)
                    ' The schedule UPDATE already executed stays uncommitted together with the
                    ' rest of the transaction.
                    resultado = False
                    Exit Function
                End If

            End If

            ' This branch needs ModPago to read as 1, while the switch above needs it to be 0, so
            ' in one call at most one of the two blocks can change FACTURACOBRAR.
            If estado = "0" And Val(ModPago) = 1 Then

                _Importe = _Importe.Replace(".", "")
                _Importe = _Importe.Replace(",", ".")

                sql = ""
                sql =
                "UPDATE FACTURACOBRAR SET " &
                "FECHAVCTO = @FECHAVCTO, " &
                "FECGRA = '" & strFecha & "' " &
                "WHERE CODVENTA = " & cod_venta & " "

                command.CommandText = sql
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@FECHAVCTO", If(FecVcto, ""))
                command.ExecuteNonQuery()

            End If

            ' Commits the schedule update plus whichever of the modality switch or due-date update
            ' ran.
            tr.Commit()
            resultado = True

        Catch x As Exception

            Try

                tr.Rollback("Comprobanteventas")

            Catch ex As SqlException
                If tr.Connection IsNot Nothing Then

                    resultado = False

                End If
            End Try


            resultado = False

        Finally

            ser.Cerrar(cnn)

        End Try

        Return resultado

    End Function
#End Region

End Class
