' Records one point-of-sale sale inside a single SQL Server transaction and returns its CODVENTA,
' or 0 after showing the error in a message box. InsertarCopia2023 first takes fresh keys under
' lock. It then runs one batch that finds a free invoice number from the terminal's DETPC counter
' and inserts the VENTAS header. After that it writes the detail lines, lowers branch stock, adds
' instalments when estado is 0 and, when modalidad is "0", writes a cash receipt with its payment
' forms, cheques, card payments and credit notes, where each card payment also becomes its own
' VENTAS row with its own instalments. Every statement, including the remission procedure and the
' audit record, runs on the one SqlCommand e bound to the transaction, so each step clears and
' refills its parameters before the final commit. Option Strict Off lets the code move strings,
' numbers and DataRow objects between each other through implicit conversion, and numeric text
' reaches the database through ValorNumerico.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math

Partial Public Class VentasPunto

    ''' <summary>
    ''' Cheque, card and credit-note rows are matched to their payment line with
    ''' dtFormaCobro.Rows.Find on their Linea value, so dtFormaCobro must have a primary key set.
    ''' Without one Find throws, and a Linea with no match leaves the found row Nothing so the next
    ''' Item call throws; either way the whole sale rolls back.
    ''' </summary>
    Public Function InsertarCopia2023(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal NumeradorComprobante As String, ByVal numVenta As String, _
                                        ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, _
                                        ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal DirEnvio As String, _
                                        ByVal codigo_ip As String, ByVal numCaja As Long, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, _
                                        ByVal dtNotaCredito As DataTable, ByVal tipoprecio As Integer, ByVal gentileza As String, ByVal CodEncargado As String, ByVal PorEncargado As String, ByVal PorVendedor As String, ByVal IpMaquinasuc As String, ByVal IpMaquina As String, ByVal TotalVenta As String _
                                        , ByVal NroTimbrado As String, ByVal codVehiculo As String, ByVal codChofer As String, ByVal transportista As String, rucTransportista As String, ByVal serie As String, ByVal inicioValidezTimbrado As String, ByVal puntoExpedicion As String, ByVal kmRecorridos As Integer) As Long


        Dim numero As Long
        ' Holds the full NUMVENTA text chosen by the numbering batch; it goes into the audit
        ' record and is the prefix of every card sale's number.
        Dim numerocomprobante As String
        ' maximo_a becomes the CODVENTA of each card-payment sale, read fresh for each card row
        ' once the main sale has been inserted.
        Dim maximo_a, maximo_b As Long
        ' Both are read per card row from TIPOTARJETA and TIPOCOMPROBANTE. Only codClienteTarjeta
        ' is reset to 0 before its lookup, so a missing 'TAR' comprobante keeps the value from the
        ' previous card row, or 0 for the first.
        Dim codClienteTarjeta, codComprobanteTarjeta As Long
        ' One command carries every statement of the sale; because names such as @PIMPORTE and
        ' @PCOTIZACION1 recur in different statements, each step clears the parameter list before
        ' adding its own.
        Dim e As New SqlClient.SqlCommand


        ' Turns a display amount into invariant text for ValorNumerico: "1.234,5" loses the dot to
        ' give "1234,5", then the comma becomes a point, giving "1234.5". The dot must go first or
        ' the new decimal point would be stripped too; text already written with a point as
        ' decimal separator, such as "10.5", comes out as "105".
        gentileza = gentileza.Replace(".", "")
        gentileza = gentileza.Replace(",", ".")
        PorEncargado = PorEncargado.Replace(".", "")
        PorEncargado = PorEncargado.Replace(",", ".")
        PorVendedor = PorVendedor.Replace(".", "")
        PorVendedor = PorVendedor.Replace(",", ".")
        porcendescuento = porcendescuento.Replace(".", "")
        porcendescuento = porcendescuento.Replace(",", ".")


        ' Under Option Strict Off the String is compared with 0 as a number, so codChofer and
        ' codVehiculo must hold numeric text; empty or non-numeric text throws
        ' InvalidCastException here, before the connection is opened. The text "NULL" later makes
        ' ValorNumerico send DBNull, so the column is stored as SQL NULL.
        If (codChofer = 0) Then
            codChofer = "NULL"
        End If
        If (codVehiculo = 0) Then
            codVehiculo = "NULL"
        End If

        ' An empty or Nothing CodEncargado becomes "1" through implicit conversion of the integer.
        If CodEncargado = "" Then
            CodEncargado = 1
        End If

        ' Read before the connection and transaction are opened; the value only goes into
        ' CODTIPOTRANSACCION of the main sale, since the card sales leave that column out.
        Dim codtipotran As Integer = sentFuncion.Validar_Tabla("CODTIPOTRANSACCION", "VENTASCONFIG", "CODCONFIG", 1, codEmpresa)

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        ' This connection carries the transaction; the Finally block at the end hands it to Cerrar
        ' whether the sale commits or fails.
        cnn = ser.Abrir

        ' Both keys are taken here and taken again inside the transaction below, under locks held
        ' until it ends. numero becomes CODVENTA for the sale, its lines and its instalments.
        ' maximo_b keys the cash receipt and every payment row linked to it.
        numero = max.MaximoMas1("CODVENTA", "VENTAS", cnn)
        maximo_b = max.MaximoMas1("CODINGRESO", "CAJAINGRESOS", cnn)
        costo_promedio = 0
        If numero = 0 Then
            numero = 1
        End If
        If maximo_a = 0 Then
            maximo_a = 1
        End If
        fecha = DateTime.Parse(Now, formato)
        strFecha = fecha

        Dim objTrans As SqlClient.SqlTransaction

        ' The transaction name is passed again to Rollback in the Catch block. Every command on
        ' this connection must carry objTrans, since SqlClient refuses to run a command without
        ' its Transaction set while a local transaction is pending.
        objTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "Comprobanteventas")
        e.Connection = cnn
        e.Transaction = objTrans

        Try
            ' ISNULL makes an empty table start at 1, and a table whose highest CODVENTA is 41
            ' gives 42.
            e.CommandText = "SELECT ISNULL(MAX(CODVENTA),0) + 1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)"
            ' ExecuteScalar returns an Object that Option Strict Off converts to Long.
            numero = e.ExecuteScalar()
            e.CommandText = "SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK)"
            maximo_b = e.ExecuteScalar()
            sql = ""

            ' Finds the next free invoice number for this terminal, numerador and timbrado.
            ' @NUMERO is DETPC.ULTIMO + 1 and @NUMORDEN the same value zero-padded to seven
            ' digits, so ULTIMO 41 gives 42 and '0000042'. The loop prefixes @PIPSUC and
            ' @PPUNTOEXP, say '001' and '002', giving '0010020000042'; if VENTAS already has that
            ' NUMVENTA for this sucursal, comprobante and timbrado, both counters step to 43 and
            ' the check repeats. Past seven digits REPLICATE gets a negative count and returns
            ' NULL, so ISNULL turns @NUMORDEN into '1'. With no DETPC row both counters stay NULL
            ' and the loop stops on its first pass.
            sql = "DECLARE @NUMERO NUMERIC(18), @EXISTE NUMERIC(18), @NUMORDEN VARCHAR(18), " & vbNewLine &
                   "@CONDICION INTEGER, " & vbNewLine &
                   "@NUMEROCOMPROBANTE VARCHAR(20), " & vbNewLine &
                   "@NUMEROCOMPROBANTE1 AS VARCHAR(20) " & vbNewLine &
                   "SET @NUMERO = (SELECT " & vbNewLine &
                   "ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbNewLine &
                   "FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " " & vbNewLine &
                   "AND D.CODSUCURSAL = " & codSucursal & " " & vbNewLine &
                   "AND D.IP = @PIP AND D.CODCOMPROBANTE = @PNUMERADOR AND D.NROTIMBRADO = @PNROTIMBRADO) " & vbNewLine &
                   "SET @CONDICION = 10 " & vbNewLine &
                   "SET @NUMORDEN = (SELECT ISNULL(REPLICATE('0',7-LEN(RTRIM(D.ULTIMO + 1 )))+ LTRIM(RTRIM(D.ULTIMO + 1)),1) AS ULTIMO FROM DETPC D " & vbNewLine &
                   "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbNewLine &
                   "AND D.CODSUCURSAL = " & codSucursal & " " & vbNewLine &
                   "AND D.IP = @PIP " & vbNewLine &
                   "AND D.CODCOMPROBANTE = @PNUMERADOR AND D.NROTIMBRADO = @PNROTIMBRADO) " & vbNewLine &
                   "WHILE @CONDICION = 10 " & vbNewLine &
                   "	BEGIN " & vbNewLine &
                   "       SET @NUMEROCOMPROBANTE1 = @PIPSUC + @PPUNTOEXP +@NUMORDEN " & vbNewLine &
                   "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbNewLine &
                   "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbNewLine &
                   "       AND CODSUCURSAL = " & codSucursal & " " & vbNewLine &
                   "       AND CODCOMPROBANTE = " & codComprobante & " " & vbNewLine &
                   "       AND NROTIMBRADO = @PNROTIMBRADO " & vbNewLine &
                   "		IF @EXISTE = 0 " & vbNewLine &
                   "			BEGIN " & vbNewLine &
                   "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbNewLine &
                   "				SET @CONDICION = 20 " & vbNewLine &
                   "			END " & vbNewLine &
                   "		ELSE " & vbNewLine &
                   "			BEGIN " & vbNewLine &
                   "				SET @NUMORDEN = @NUMORDEN + 1 " & vbNewLine &
                   "				SET @NUMERO = @NUMERO + 1 " & vbNewLine &
                   "				SET @NUMORDEN = ISNULL(REPLICATE('0',7-LEN(RTRIM(@NUMORDEN)))+ LTRIM(RTRIM(@NUMORDEN)),1) " & vbNewLine &
                   "			END " & vbNewLine &
                   "	END " & vbNewLine &
                   " INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbNewLine &
                   " CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & vbNewLine &
                   " COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbNewLine &
                   " TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, tipoprecio, " & vbNewLine &
                   " gentileza,codencargado, porccomienc, porccomiven, numventatimbrado, nrotimbrado, " & vbNewLine &
                   " CODVEHICULO,CODCHOFER,TRANSPORTISTA, RUCTRANSPORTISTA,  CODTIPOTRANSACCION, INICIOVALIDEZTIMBRADO, SERIE) " & vbNewLine &
                   " VALUES (" & numero & ", " & numCaja & ", " & codMoneda & ", " & codUsuario & ", " & vbNewLine &
                   " " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & vbNewLine &
                   " " & codComprobante & ", @numerocomprobante, '" & fechaVenta & "', " & vbNewLine &
                   " @PPORCDESC, " & codvendedor & ", @PTIPOVENTA, " & vbNewLine &
                   " @PCOTIZACION1, @PCOTIZACION2, @PMODALIDAD, " & vbNewLine &
                   " @PTOTALEXENTA, @PTOTALGRAVADA, " & vbNewLine &
                   " @PTOTALIVA, " & vbNewLine &
                   " @PTOTALDESCUENTO, " & estado & ", getdate() , @PDIRENVIO, " & vbNewLine &
                   " " & tipoprecio & ", @PGENTILEZA, @PCODENCARGADO, @PPORENCARGADO, " & vbNewLine &
                   " @PPORVENDEDOR, @numero, @PNROTIMBRADO , " & vbNewLine &
                   " @PCODVEHICULO, @PCODCHOFER,@PTRANSPORTISTA,@PRUCTRANSPORTISTA, " & vbNewLine &
                   " " & codtipotran & ", @PINICIOVALIDEZ, @PSERIE) " & vbNewLine &
                   " UPDATE DETPC SET ULTIMO =  @numero " & vbNewLine &
                   " WHERE IP = @PIP AND CODEMPRESA = " & codEmpresa & " " & vbNewLine &
                   " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = @PNUMERADOR AND NROTIMBRADO = @PNROTIMBRADO " & vbNewLine &
                   " SELECT @NUMERO AS NUMVENTA, @numerocomprobante AS NUMEROCOMPROBANTE"
            e.Parameters.Clear()
            ' If(x, "") sends Nothing as an empty string; AddWithValue with a Nothing value would
            ' leave the parameter without a value, and SQL Server would reject the batch for a
            ' parameter that was not supplied.
            e.Parameters.AddWithValue("@PIP", If(codigo_ip, ""))
            e.Parameters.AddWithValue("@PNROTIMBRADO", If(NroTimbrado, ""))
            e.Parameters.AddWithValue("@PIPSUC", If(IpMaquinasuc, ""))
            e.Parameters.AddWithValue("@PPUNTOEXP", If(puntoExpedicion, ""))
            e.Parameters.AddWithValue("@PDIRENVIO", If(DirEnvio, ""))
            e.Parameters.AddWithValue("@PTRANSPORTISTA", If(transportista, ""))
            e.Parameters.AddWithValue("@PRUCTRANSPORTISTA", If(rucTransportista, ""))
            e.Parameters.AddWithValue("@PINICIOVALIDEZ", If(inicioValidezTimbrado, ""))
            e.Parameters.AddWithValue("@PSERIE", If(serie, ""))
            ' @PNUMERADOR is matched against DETPC.CODCOMPROBANTE, while the duplicate check
            ' inside the batch uses codComprobante, so the two inputs stay separate. Text that is
            ' neither "NULL" nor a plain number makes Decimal.Parse throw, which rolls the sale
            ' back.
            e.Parameters.AddWithValue("@PNUMERADOR", ValorNumerico(NumeradorComprobante))
            e.Parameters.AddWithValue("@PPORCDESC", ValorNumerico(porcendescuento))
            e.Parameters.AddWithValue("@PTIPOVENTA", ValorNumerico(tipoVenta))
            ' cotizacion1, cotizacion2, tipoVenta, modalidad and the four totals reach
            ' ValorNumerico without the dot and comma rewrite applied to the percentages above, so
            ' they must already be invariant text such as "1234.5".
            e.Parameters.AddWithValue("@PCOTIZACION1", ValorNumerico(cotizacion1))
            e.Parameters.AddWithValue("@PCOTIZACION2", ValorNumerico(cotizacion2))
            e.Parameters.AddWithValue("@PMODALIDAD", ValorNumerico(modalidad))
            e.Parameters.AddWithValue("@PTOTALEXENTA", ValorNumerico(total_exenta))
            e.Parameters.AddWithValue("@PTOTALGRAVADA", ValorNumerico(total_gravada))
            e.Parameters.AddWithValue("@PTOTALIVA", ValorNumerico(total_iva))
            e.Parameters.AddWithValue("@PTOTALDESCUENTO", ValorNumerico(total_descuento))
            e.Parameters.AddWithValue("@PGENTILEZA", ValorNumerico(gentileza))
            e.Parameters.AddWithValue("@PCODENCARGADO", ValorNumerico(CodEncargado))
            e.Parameters.AddWithValue("@PPORENCARGADO", ValorNumerico(PorEncargado))
            e.Parameters.AddWithValue("@PPORVENDEDOR", ValorNumerico(PorVendedor))
            e.Parameters.AddWithValue("@PCODVEHICULO", ValorNumerico(codVehiculo))
            e.Parameters.AddWithValue("@PCODCHOFER", ValorNumerico(codChofer))
            ' After the search the batch inserts the VENTAS header with CODVENTA numero, NUMVENTA
            ' from @NUMEROCOMPROBANTE and NUMVENTATIMBRADO from @NUMERO. It then sets DETPC.ULTIMO
            ' to the number used, so the next sale on this terminal starts after it, and ends with
            ' a SELECT of both values. fechaVenta is spliced in as text in the current culture's
            ' date format for SQL Server to convert.
            e.CommandText = sql
            ' The timeout is in seconds and is set again before each statement even though it
            ' stays on the shared command.
            e.CommandTimeout = 999999999
            ' The INSERT and UPDATE in the batch return no result set, so the reader's first
            ' result is the closing SELECT. numVenta receives the DETPC counter and
            ' numerocomprobante the full number text; numVenta is ByVal, so the caller does not
            ' see the new value.
            dr = e.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                numVenta = dr.Item("NUMVENTA")
                numerocomprobante = dr.Item("NUMEROCOMPROBANTE")
                dr.Close()
            End If
            e.Parameters.Clear()

            Dim cantidad, precioventabruto, precioventaneto, precioventalista, costopromedio, ultimocosto, poriva, pordesc, porcencomi As String
            Dim existe As Integer
            ' Writes one VENTASDETALLE row per detail row, all under CODVENTA numero. Each named
            ' column must exist in detalles; assigning a DBNull item to a String throws, and so
            ' does a non-numeric amount, and either rolls back the sale.
            For Y As Integer = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(Y).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                precioventabruto = detalles.Rows(Y).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                precioventaneto = detalles.Rows(Y).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventalista = detalles.Rows(Y).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")
                costopromedio = detalles.Rows(Y).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                ultimocosto = detalles.Rows(Y).Item("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                poriva = detalles.Rows(Y).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                pordesc = detalles.Rows(Y).Item("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")

                porcencomi = detalles.Rows(Y).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")


                sql = ""

                ' Only CODVENTA is spliced in as a literal while every value from the row goes
                ' through parameters; [DESC] is bracketed because DESC is a reserved word in
                ' T-SQL.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " &
                      "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI) " &
                      "VALUES (@PCODPRODUCTO, " & numero & ", @PCODMONEDA, " &
                      "@PCANTIDAD, @PPRECIOBRUTO, @PPRECIONETO, @PPRECIOLISTA, " &
                      "@PCOSTOPROMEDIO, @PULTIMOCOSTO, @PIVA, @PDESC, @PPORCENCOMI) "
                e.Parameters.Clear()
                e.Parameters.AddWithValue("@PCODPRODUCTO", ValorNumerico(detalles.Rows(Y).Item("Codproducto")))
                e.Parameters.AddWithValue("@PCODMONEDA", ValorNumerico(detalles.Rows(Y).Item("codmoneda")))
                e.Parameters.AddWithValue("@PCANTIDAD", ValorNumerico(cantidad))
                e.Parameters.AddWithValue("@PPRECIOBRUTO", ValorNumerico(precioventabruto))
                e.Parameters.AddWithValue("@PPRECIONETO", ValorNumerico(precioventaneto))
                e.Parameters.AddWithValue("@PPRECIOLISTA", ValorNumerico(precioventalista))
                e.Parameters.AddWithValue("@PCOSTOPROMEDIO", ValorNumerico(costopromedio))
                e.Parameters.AddWithValue("@PULTIMOCOSTO", ValorNumerico(ultimocosto))
                e.Parameters.AddWithValue("@PIVA", ValorNumerico(poriva))
                e.Parameters.AddWithValue("@PDESC", ValorNumerico(pordesc))
                e.Parameters.AddWithValue("@PPORCENCOMI", ValorNumerico(porcencomi))
                e.CommandText = sql
                e.CommandTimeout = 999999999
                e.ExecuteNonQuery()
                e.Parameters.Clear()
            Next

            ' A second pass over the same rows, run after all detail lines exist, lowers stock in
            ' PRODUCTOSUCURSAL for this sucursal and inserts a row when the product has none yet.
            ' A product listed twice is handled line by line: the first line may insert the row
            ' and the second then subtracts from it.
            For Y As Integer = 0 To detalles.Rows.Count - 1

                sql = ""
                ' With no row the reader is empty and existe stays 0; with a row, a CODPRODUCTO of
                ' 0 would also read as missing.
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @PCODPRODUCTO"
                e.Parameters.Clear()
                ' DataRow lookup by column name falls back to a case-insensitive match, so
                ' "CODPRODUCTO" and "Codproducto" reach the same column.
                e.Parameters.AddWithValue("@PCODPRODUCTO", ValorNumerico(detalles.Rows(Y).Item("CODPRODUCTO")))
                e.CommandText = sql
                e.CommandTimeout = 999999999
                dr = e.ExecuteReader
                existe = 0
                ' Read errors only show a message box and leave existe as last set. The Finally
                ' closes the reader, which must happen before the command can run its next
                ' statement on this connection.
                Try
                    While dr.Read()
                        If dr.Item("existe") = 0 Then
                            existe = 0
                        Else
                            existe = 1
                        End If
                    End While
                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    dr.Close()
                End Try
                e.Parameters.Clear()

                ' cantidad is read and rewritten again here because the value left from the first
                ' loop belongs to its last row.
                cantidad = detalles.Rows(Y).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' Selling 3 of a product with no branch row inserts CANTIDAD -3 with STOCKINICIAL
                ' 0 and ULTIMOINVENTARIO set to fechaVenta; with a row holding 10 the update
                ' leaves 7.
                If existe = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " &
                        "VALUES (@PCODPRODUCTO, " & codSucursal & ",@PCANTIDAD * - 1, 0, '" & fechaVenta & "', GETDATE())"

                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @PCANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @PCODPRODUCTO"
                End If
                ' The parameters are added after the statement is chosen because both statements
                ' use the same two names.
                e.Parameters.AddWithValue("@PCODPRODUCTO", ValorNumerico(detalles.Rows(Y).Item("Codproducto")))
                e.Parameters.AddWithValue("@PCANTIDAD", ValorNumerico(cantidad))
                e.CommandText = sql
                e.CommandTimeout = 999999999
                e.ExecuteNonQuery()
                e.Parameters.Clear()
            Next

            Dim importe As String

            ' Only estado 0 writes instalments from detcobranza into FACTURACOBRAR under CODVENTA
            ' numero, and each row's IMPORTECUOTA and SALDOCUOTA start equal because @PIMPORTE
            ' fills both. Each detcobranza row needs cuota, vencimiento and importe, with importe
            ' in comma-decimal form.
            If estado = 0 Then
                For X As Integer = 0 To detcobranza.Rows.Count - 1
                    importe = detcobranza.Rows(X).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                          "VALUES (" & numero & ", @PCUOTA, " & codUsuario & ", " & "" & codEmpresa & ", @PVENCIMIENTO, " & _
                          "@PIMPORTE, @PIMPORTE, " & "GETDATE())"
                    e.Parameters.Clear()
                    e.Parameters.AddWithValue("@PCUOTA", ValorNumerico(detcobranza.Rows(X).Item("cuota")))
                    ' Concatenating with "" sends the due date as text and leaves SQL Server to
                    ' convert it.
                    e.Parameters.AddWithValue("@PVENCIMIENTO", "" & detcobranza.Rows(X).Item("vencimiento"))
                    e.Parameters.AddWithValue("@PIMPORTE", ValorNumerico(importe))
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    e.ExecuteNonQuery()
                    e.Parameters.Clear()
                Next X
            End If

            ' The receipt and every payment detail, card sales and their instalments included, are
            ' written only when modalidad is exactly "0"; any other value skips straight to the
            ' remission procedure.
            If modalidad = "0" Then
                sql = ""
                ' The receipt takes key maximo_b with TIPOINGRESO 0 and the change given; vuelto
                ' goes to ValorNumerico without the rewrite, so it must be invariant text.
                sql = "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION)" & _
                      " VALUES(" & maximo_b & ", 0, " & codUsuario & ", " & codEmpresa & ", " & _
                      "" & numCaja & ", " & codMoneda & ", @PCOTIZACION1, @PCOTIZACION2, @PVUELTO, '" & fechaVenta & "', GETDATE(), '')"
                e.Parameters.Clear()
                e.Parameters.AddWithValue("@PCOTIZACION1", ValorNumerico(cotizacion1))
                e.Parameters.AddWithValue("@PCOTIZACION2", ValorNumerico(cotizacion2))
                e.Parameters.AddWithValue("@PVUELTO", ValorNumerico(vuelto))
                e.CommandText = sql
                e.CommandTimeout = 999999999
                e.ExecuteNonQuery()
                e.Parameters.Clear()


                sql = ""
                ' Links the receipt to the main sale; the parameter list is already empty from the
                ' step before, so this statement runs without parameters.
                sql = "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(" & maximo_b & ", " & numero & ")"
                e.CommandText = sql
                e.CommandTimeout = 999999999
                e.ExecuteNonQuery()

                Dim strNumero As String

                ' Holds the Linea of a cheque or credit-note row. It is both the Find key into
                ' dtFormaCobro and the CODFORMACOBRO written, so those rows share the number of
                ' their payment line under receipt maximo_b.
                Dim codForCobro As Integer
                Dim rowEncontrada As DataRow

                ' One CAJAFORMACOBRO row per payment line, with CODFORMACOBRO taken from its
                ' Linea; the cheque, card and credit-note loops below rely on these Linea values
                ' to find their amounts. strCotizacion1, strCotizacion2 and strImporte are shared
                ' by every loop, so each loop reloads them before use.
                For X As Integer = 0 To dtFormaCobro.Rows.Count - 1 'BUSCO LOS REGISTROS DE ACREEDOR PARA ARMAR EL DETALLE DE FORMA DE COBRO

                    strCotizacion1 = dtFormaCobro.Rows(X).Item("Cotizacion1")
                    strCotizacion2 = dtFormaCobro.Rows(X).Item("Cotizacion2")
                    strImporte = dtFormaCobro.Rows(X).Item("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                        "VALUES(@PLINEA, " & maximo_b & ", @PCODFORCOBRO, @PCODMONEDA, " & _
                        "@PCOTIZACION1, @PCOTIZACION2, @PIMPORTE)"
                    e.Parameters.Clear()
                    e.Parameters.AddWithValue("@PLINEA", ValorNumerico(dtFormaCobro.Rows(X).Item("Linea")))
                    e.Parameters.AddWithValue("@PCODFORCOBRO", ValorNumerico(dtFormaCobro.Rows(X).Item("CodForCobro")))
                    e.Parameters.AddWithValue("@PCODMONEDA", ValorNumerico(dtFormaCobro.Rows(X).Item("CodMoneda")))
                    e.Parameters.AddWithValue("@PCOTIZACION1", ValorNumerico(strCotizacion1))
                    e.Parameters.AddWithValue("@PCOTIZACION2", ValorNumerico(strCotizacion2))
                    e.Parameters.AddWithValue("@PIMPORTE", ValorNumerico(strImporte))
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    e.ExecuteNonQuery()
                    e.Parameters.Clear()

                Next X

                For X As Integer = 0 To dtCheque.Rows.Count - 1
                    'BUSCO LOS REGISTROS DE Cheque PARA ARMAR EL DETALLE DE CHEQUES
                    codForCobro = dtCheque.Rows(X).Item("Linea")
                    ' Rows.Find searches dtFormaCobro by its primary key for this Linea value.
                    rowEncontrada = dtFormaCobro.Rows.Find(codForCobro)

                    ' Amount, currency and rates for the cheque come from its payment line;
                    ' dtCheque supplies only bank, number, state, due date and drawer.
                    strCotizacion1 = rowEncontrada.Item("Cotizacion1")
                    strCotizacion2 = rowEncontrada.Item("Cotizacion2")
                    strImporte = rowEncontrada.Item("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " & _
                          "VALUES(" & codForCobro & ", " & maximo_b & ", @PCODBANCO, @PNUMCHEQUE, @PCODMONEDA, " & codSucursal & ", @PCODESTADO, " & codUsuario & ", " & codEmpresa & ", " _
                                  & "@PVENCIMIENTO, @PIMPORTE, @PCOTIZACION1, @PCOTIZACION2, GETDATE(), @PLIBRADOR)"

                    e.Parameters.Clear()
                    e.Parameters.AddWithValue("@PCODBANCO", ValorNumerico(dtCheque.Rows(X).Item("CodBanco")))
                    e.Parameters.AddWithValue("@PCODMONEDA", ValorNumerico(rowEncontrada.Item("CodMoneda")))
                    e.Parameters.AddWithValue("@PCODESTADO", ValorNumerico(dtCheque.Rows(X).Item("CodEstado")))
                    ' Due date, cheque number and drawer are sent as text built by concatenation,
                    ' leaving SQL Server to convert the due date.
                    e.Parameters.AddWithValue("@PVENCIMIENTO", "" & dtCheque.Rows(X).Item("Vencimiento"))
                    e.Parameters.AddWithValue("@PIMPORTE", ValorNumerico(strImporte))
                    e.Parameters.AddWithValue("@PCOTIZACION1", ValorNumerico(strCotizacion1))
                    e.Parameters.AddWithValue("@PCOTIZACION2", ValorNumerico(strCotizacion2))
                    e.Parameters.AddWithValue("@PNUMCHEQUE", "" & dtCheque.Rows(X).Item("Numero"))
                    e.Parameters.AddWithValue("@PLIBRADOR", "" & dtCheque.Rows(X).Item("Librador"))
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    e.ExecuteNonQuery()
                    e.Parameters.Clear()


                Next X

                Dim lineaTarjeta As Integer
                Dim rowEncontradaTarjeta As DataRow


                ' For each card row this writes a CAJATARJETAS line under the receipt, then a
                ' separate VENTAS row billed to the card type's client, then that sale's
                ' instalments.
                For X As Integer = 0 To dtTarjeta.Rows.Count - 1
                    'BUSCO LOS REGISTROS DE Tarjeta PARA ARMAR EL DETALLE DE TARJETAS
                    lineaTarjeta = dtTarjeta.Rows(X).Item("Linea")
                    rowEncontradaTarjeta = dtFormaCobro.Rows.Find(lineaTarjeta)

                    strCotizacion1 = rowEncontradaTarjeta.Item("Cotizacion1")
                    strCotizacion2 = rowEncontradaTarjeta.Item("Cotizacion2")
                    strImporte = rowEncontradaTarjeta.Item("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")

                    'PAGO CON TARJETA
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & lineaTarjeta & ", " & maximo_b & ", @PCODTARJETA, @PNUMTARJETA, " & _
                                    "@PIMPORTE, 0, @PCODMONEDA, @PCOTIZACION1, @PCOTIZACION2) "
                    e.Parameters.Clear()
                    e.Parameters.AddWithValue("@PCODTARJETA", ValorNumerico(dtTarjeta.Rows(X).Item("CODTARJETA")))
                    ' The card number goes through ValorNumerico, so it must be numeric text; the
                    ' same value is stored in DIRENVIO of the card sale.
                    e.Parameters.AddWithValue("@PNUMTARJETA", ValorNumerico(dtTarjeta.Rows(X).Item("NUMERO")))
                    e.Parameters.AddWithValue("@PIMPORTE", ValorNumerico(strImporte))
                    e.Parameters.AddWithValue("@PCODMONEDA", ValorNumerico(rowEncontradaTarjeta.Item("CODMONEDA")))
                    e.Parameters.AddWithValue("@PCOTIZACION1", ValorNumerico(strCotizacion1))
                    e.Parameters.AddWithValue("@PCOTIZACION2", ValorNumerico(strCotizacion2))
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    e.ExecuteNonQuery()
                    e.Parameters.Clear()


                    'se debe crear venta por cada importe pagado a todas las TC registrados en cada forma de cobro



                    'OBTENEMOS MAXIMO
                    sql = "SELECT MAX(CODVENTA) AS maximo FROM VENTAS "
                    ' Runs after the main sale and any earlier card sale are inserted, so MAX is
                    ' never NULL here: with numero 42 the first card sale gets 43 and the second
                    ' 44.
                    e.CommandText = sql
                    dr = e.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        ' The column is aliased "maximo"; the reader's name lookup falls back to a
                        ' case-insensitive match.
                        maximo_a = dr.Item("MAXIMO") + 1
                        dr.Close()
                    End If
                    ' codClienteTarjeta is reset before the query runs, so a card type missing
                    ' from TIPOTARJETA bills the card sale to client 0.
                    sql = "SELECT CODCLIENTE FROM TIPOTARJETA WHERE CODTARJETA = @PCODTARJETA AND CODEMPRESA = " & codEmpresa & " "
                    e.Parameters.AddWithValue("@PCODTARJETA", ValorNumerico(dtTarjeta.Rows(X).Item("CODTARJETA")))
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    codClienteTarjeta = 0
                    dr = e.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codClienteTarjeta = dr.Item("CODCLIENTE")
                    End If
                    dr.Close()
                    e.Parameters.Clear()

                    ' Looks up the company's comprobante whose NUMTIPOCOMPRO is 'TAR', used for
                    ' every card sale.
                    sql = "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TAR' AND CODEMPRESA = " & codEmpresa & " "
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    dr = e.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codComprobanteTarjeta = dr.Item("CODCOMPROBANTE")
                    End If
                    dr.Close()


                    Dim sumatoria, restaDividida, importeDividido As Decimal
                    Dim cantidadCuotas As Integer
                    Dim fechaVcto As String
                    Dim importeCuota As String

                    ' The base is the card amount divided by 1.1 and the VAT is ten percent of
                    ' that rounded base, so 110000 gives 100000 and 10000. Math.Round rounds
                    ' halves to even: 11005 gives a base of 10005 (from 10004.545) and VAT 1000
                    ' (from 1000.5).
                    strImportegravada = Round(rowEncontradaTarjeta.Item("ImporteFormaCobro") / 1.1, 0)
                    strImportegravada = strImportegravada.Replace(".", "")
                    strImportegravada = strImportegravada.Replace(",", ".")

                    striva = Round((Round(rowEncontradaTarjeta.Item("ImporteFormaCobro") / 1.1, 0) * 10) / 100, 0)
                    ' With a main number of '0010020000042' the first card row gets
                    ' '00100200000421' and the second '00100200000422'; X counts card rows only.
                    strNumero = numerocomprobante & (X + 1)
                    ' The card sale uses CODVENTA maximo_a, the card type's client and the 'TAR'
                    ' comprobante, MODALIDADPAGO 1, ESTADO 5, TOTALEXENTA and TOTALDESCUENTO 0,
                    ' and the card number in DIRENVIO. Its currency and rates come from the
                    ' matched payment line, and it sets none of the timbrado, vehicle or encargado
                    ' columns the main sale carries.
                    sql = "INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, " & _
                        "FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, " & _
                        "ESTADO, FECGRA, DIRENVIO, tipoprecio, gentileza)  " & _
                        "VALUES (" & maximo_a & ", " & numCaja & ", @PCODMONEDA, " & codUsuario & ", " & _
                        "" & codEmpresa & ", " & codSucursal & ", " & codClienteTarjeta & ", " & _
                        "" & codComprobanteTarjeta & ", @PNUMVENTA, '" & fechaVenta & "', " & _
                        "@PPORCDESC, " & codvendedor & ", @PTIPOVENTA, " & _
                        "@PCOTIZACION1, @PCOTIZACION2, 1, " & _
                        "0, " & strImportegravada & ", " & "" & striva & ", " & _
                        "0, 5, GETDATE(), @PNUMTARJETA, " & tipoprecio & ", @PGENTILEZA) "
                    e.Parameters.Clear()
                    e.Parameters.AddWithValue("@PCODMONEDA", ValorNumerico(rowEncontradaTarjeta.Item("CODMONEDA")))
                    e.Parameters.AddWithValue("@PNUMVENTA", "" & strNumero)
                    e.Parameters.AddWithValue("@PPORCDESC", ValorNumerico(porcendescuento))
                    e.Parameters.AddWithValue("@PTIPOVENTA", ValorNumerico(tipoVenta))
                    e.Parameters.AddWithValue("@PCOTIZACION1", ValorNumerico(strCotizacion1))
                    e.Parameters.AddWithValue("@PCOTIZACION2", ValorNumerico(strCotizacion2))
                    e.Parameters.AddWithValue("@PNUMTARJETA", ValorNumerico(dtTarjeta.Rows(X).Item("NUMERO")))
                    e.Parameters.AddWithValue("@PGENTILEZA", ValorNumerico(gentileza))
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    e.ExecuteNonQuery()
                    e.Parameters.Clear()


                    ' Reset for each card before the instalment split so totals from an earlier
                    ' card do not carry over.
                    sumatoria = 0
                    restaDividida = 0
                    importeDividido = 0
                    cantidadCuotas = 0

                    ' Splits the card amount into equal rounded instalments and fixes the
                    ' remainder afterwards. A cuotas value of 0 writes no instalments.
                    cantidadCuotas = dtTarjeta.Rows(X).Item("cuotas")
                    ' sumatoria is the card's full amount from its payment line, converted
                    ' implicitly from the row's value.
                    sumatoria = rowEncontradaTarjeta.Item("ImporteFormaCobro")
                    If cantidadCuotas > 0 Then importeDividido = Round(sumatoria / cantidadCuotas, 0)
                    importeCuota = importeDividido
                    importeCuota = importeCuota.Replace(".", "")
                    importeCuota = importeCuota.Replace(",", ".")
                    ' The first instalment is due on the card row's vencimiento; later ones are
                    ' stepped from it below.
                    fechaVcto = dtTarjeta.Rows(X).Item("vencimiento")
                    For I As Integer = 1 To cantidadCuotas

                        sql = ""
                        ' Each instalment I, from 1 to cuotas, carries the same rounded amount in
                        ' IMPORTECUOTA and SALDOCUOTA under the card sale maximo_a.
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                               "VALUES (" & maximo_a & ", " & I & ", " & codUsuario & ", " & codEmpresa & ", @PVENCIMIENTO, " & _
                               "" & importeCuota & ", " & importeCuota & ", GETDATE())"
                        e.Parameters.Clear()
                        e.Parameters.AddWithValue("@PVENCIMIENTO", "" & fechaVcto)
                        e.CommandText = sql
                        e.CommandTimeout = 999999999
                        e.ExecuteNonQuery()
                        e.Parameters.Clear()

                        ' Steps the due date for the next cuota. From day 1 of a 31-day month it
                        ' adds 31, so 1 Jan becomes 1 Feb, and from day 1 of a shorter month one
                        ' calendar month, so 1 Feb becomes 1 Mar. Any other date gets 30 days, so
                        ' 15 Jan becomes 14 Feb. fechaVcto is a String, so each
                        ' step converts the date to text and back with CDate in the current
                        ' culture.
                        If CDate(fechaVcto).Day = 1 Then
                            If Date.DaysInMonth(CDate(fechaVcto).Year, CDate(fechaVcto).Month) = 31 Then
                                fechaVcto = CDate(fechaVcto).AddDays(31)
                            Else
                                fechaVcto = CDate(fechaVcto).AddMonths(1)
                            End If
                        Else
                            fechaVcto = CDate(fechaVcto).AddDays(30)
                        End If
                        ' Running total of the rounded instalments, compared with the card amount
                        ' once the loop ends.
                        restaDividida = restaDividida + importeDividido
                    Next I
                    ' Rounding drift goes into one instalment: 100000 in 3 cuotas gives 33333
                    ' each, 99999 in total, so 1 is added to cuota 1; 100000 in 6 cuotas gives
                    ' 16667 each, 100002 in total, so 2 is taken from cuota 6. With 0 cuotas no
                    ' rows exist and the update of cuota 1 changes nothing.
                    If sumatoria <> restaDividida Then
                        If (restaDividida > sumatoria) Then
                            importeCuota = restaDividida - sumatoria

                            importeCuota = importeCuota.Replace(".", "")
                            importeCuota = importeCuota.Replace(",", ".")

                            sql = ""
                            ' The difference and keys are spliced in as literals; the parameter
                            ' list was cleared after the last INSERT, so none are sent.
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & importeCuota & ", SALDOCUOTA = SALDOCUOTA - " & importeCuota & " WHERE CODVENTA = " & maximo_a & " AND CODNUMEROCUOTA = " & cantidadCuotas & " "
                            e.CommandText = sql
                            e.CommandTimeout = 999999999
                            e.ExecuteNonQuery()
                        Else
                            importeCuota = sumatoria - restaDividida
                            importeCuota = importeCuota.Replace(".", "")
                            importeCuota = importeCuota.Replace(",", ".")
                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & importeCuota & ", SALDOCUOTA = SALDOCUOTA + " & importeCuota & " WHERE CODVENTA = " & maximo_a & " AND CODNUMEROCUOTA = 1 "
                            e.CommandText = sql
                            e.CommandTimeout = 999999999
                            e.ExecuteNonQuery()
                        End If
                    End If

                Next X


                ' Each credit-note row writes a CAJANOTACREDITO line under the receipt, with
                ' amount, currency and rates from its payment line, ESTADO 0, and the note's
                ' comprobante code and number, both of which must be numeric text.
                For X As Integer = 0 To dtNotaCredito.Rows.Count - 1 'BUSCO LOS REGISTROS DE NotaCredito PARA ARMAR EL DETALLE DE NOTAS DE CREDITO

                    codForCobro = dtNotaCredito.Rows(X).Item("Linea")
                    rowEncontrada = dtFormaCobro.Rows.Find(codForCobro)

                    strCotizacion1 = rowEncontrada.Item("Cotizacion1")
                    strCotizacion2 = rowEncontrada.Item("Cotizacion2")
                    strImporte = rowEncontrada.Item("ImporteFormaCobro")

                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & codForCobro & ", " & maximo_b & ", @PCODCOMPROBANTE, @PNUMNOTACREDITO, " & _
                                    "@PIMPORTE, 0, @PCODMONEDA, @PCOTIZACION1, @PCOTIZACION2) "
                    e.Parameters.Clear()
                    e.Parameters.AddWithValue("@PCODCOMPROBANTE", ValorNumerico(dtNotaCredito.Rows(X).Item("CODCOMPROBANTE")))
                    e.Parameters.AddWithValue("@PNUMNOTACREDITO", ValorNumerico(dtNotaCredito.Rows(X).Item("NUMERO")))
                    e.Parameters.AddWithValue("@PIMPORTE", ValorNumerico(strImporte))
                    e.Parameters.AddWithValue("@PCODMONEDA", ValorNumerico(rowEncontrada.Item("CODMONEDA")))
                    e.Parameters.AddWithValue("@PCOTIZACION1", ValorNumerico(strCotizacion1))
                    e.Parameters.AddWithValue("@PCOTIZACION2", ValorNumerico(strCotizacion2))
                    e.CommandText = sql
                    e.CommandTimeout = 999999999
                    e.ExecuteNonQuery()
                    e.Parameters.Clear()

                Next X

            End If

            sql = ""
            ' Runs the remission procedure inside the sale's transaction, after every sale row
            ' exists, with the sale key, kilometres and the same terminal values the numbering
            ' batch used.
            sql = "EXEC [dbo].[PA_REMISIONDE] " & codSucursal & ", @PIP, @PIPSUC, @PPUNTOEXP, " & numero & ", " & kmRecorridos & ", " & codUsuario & ", " & codEmpresa & ""
            e.Parameters.Clear()
            e.Parameters.AddWithValue("@PIP", If(codigo_ip, ""))
            e.Parameters.AddWithValue("@PIPSUC", If(IpMaquinasuc, ""))
            e.Parameters.AddWithValue("@PPUNTOEXP", If(puntoExpedicion, ""))
            e.CommandText = sql
            e.CommandTimeout = 999999999
            e.ExecuteNonQuery()
            e.Parameters.Clear()

            ' The audit record gets the sucursal, comprobante, currency and client descriptions,
            ' numerocomprobante, TotalVenta as given and the number of detail rows, plus e, the
            ' command bound to the open transaction. It runs before Commit, so an exception from
            ' it rolls the sale back.
            auditoria.InsertarMovimiento("Ventas",
                                         sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                                         sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) + "  ",
                                         numerocomprobante,
                                         sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
                                         cotizacion1,
                                         cotizacion2,
                                         fechaVenta, Now.ToShortDateString,
                                         "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                         TotalVenta, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, e)

            ' Nothing is committed until every step above has run without an exception.
            objTrans.Commit()


            ' The Finally block still runs after this Return, closing the connection.
            Return numero
        Catch ex As Exception
            ' The named rollback undoes every statement since BeginTransaction. Only SqlException
            ' is caught: if the transaction still has a connection, the rollback error is shown
            ' and 0 returned without the original message. Any other exception from Rollback
            ' leaves the method once the Finally has run.
            Try

                objTrans.Rollback("Comprobanteventas")
            Catch exRollback As System.Data.SqlClient.SqlException

                'Si existe error en la conexion, la transaccion se completa automaticamente.
                If Not objTrans.Connection Is Nothing Then


                    MsgBox("Error" & vbNewLine & exRollback.Message)
                    Return 0


                End If

            End Try

            ' Callers tell failure by the 0 return; a committed sale returns MAX(CODVENTA) + 1,
            ' which is 1 or more while existing keys are not negative.
            MsgBox("Error" & vbNewLine & ex.Message)

            Return 0

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Turns cleaned text into a value for AddWithValue: "NULL" in any letter case, with
    ''' surrounding spaces, becomes DBNull, so the column gets SQL NULL. Anything else is parsed as
    ''' Decimal in the invariant culture with NumberStyles.Float, so "1234.5" gives 1234.5 and "-3"
    ''' gives -3, while "1,234", an empty string or other non-numeric text throws FormatException.
    ''' Inside the sale's Try that exception rolls everything back; returning Object lets one method
    ''' yield either a Decimal or DBNull.
    ''' </summary>
    Private Shared Function ValorNumerico(ByVal valor As Object) As Object
        ' Concatenating with "" gives text for any input, and a Nothing value becomes the empty
        ' string.
        Dim texto As String = "" & valor
        If String.Equals(texto.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return Decimal.Parse(texto, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
