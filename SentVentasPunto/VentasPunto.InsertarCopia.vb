' Records a point-of-sale sale in one SQL Server transaction. It writes the VENTAS header with a
' newly numbered voucher, its VENTASDETALLE lines, branch stock in PRODUCTOSUCURSAL, receivable
' instalments in FACTURACOBRAR and, when payment is taken on the spot, the cash-register income
' with its payment methods, cheques, cards and credit notes. InsertarCopia sends every statement
' through a single SqlCommand bound to one connection and transaction, clearing its parameters
' between statements, and commits only after the audit call. When an exception reaches the outer
' handler it rolls back, shows a message box and returns 0; otherwise it returns the new CODVENTA.
' Amounts arrive as text with '.' for thousands and ',' for decimals, are rewritten to invariant
' form and pass through ValorNumericoSql, which parses them as Decimal or maps the word NULL to
' DBNull.
Imports System.Data.SqlClient
Imports System.Globalization
Imports BD.ABD
Imports Funcion.sentFuncion
Imports Funcion.sentMaximo
Imports SentDetallePc.sentDetallePc
Imports SentAuditoria.sentAuditoria

Partial Public Class VentasPunto
    Public Function InsertarCopia(ByVal codMoneda As Long, _
                                  ByVal codUsuario As Long, _
                                  ByVal codEmpresa As Long, _
                                  ByVal codSucursal As Integer, _
                                  ByVal codCliente As Long, _
                                  ByVal codComprobante As Integer, _
                                  ByVal NumeradorComprobante As String, _
                                  ByVal numVenta As String, _
                                  ByVal fechaVenta As Date, _
                                  ByVal cotizacion1 As String, _
                                  ByVal cotizacion2 As String, _
                                  ByVal total_exenta As String, _
                                  ByVal total_gravada As String, _
                                  ByVal total_iva As String, _
                                  ByVal total_descuento As String, _
                                  ByVal porcendescuento As String, _
                                  ByVal codvendedor As Integer, _
                                  ByVal estado As Integer, _
                                  ByVal tipoVenta As String, _
                                  ByVal detalles As DataTable, _
                                  ByVal detcobranza As DataTable, _
                                  ByVal modalidad As String, _
                                  ByVal DirEnvio As String, _
                                  ByVal codigo_ip As String, _
                                  ByVal numCaja As Long, _
                                  ByVal vuelto As String, _
                                  ByRef dtFormaCobro As DataTable, _
                                  ByRef dtCheque As DataTable, _
                                  ByVal dtTarjeta As DataTable, _
                                  ByVal dtNotaCredito As DataTable, _
                                  ByVal tipoprecio As Integer, _
                                  ByVal gentileza As String, _
                                  ByVal CodEncargado As String, _
                                  ByVal PorEncargado As String, _
                                  ByVal PorVendedor As String, _
                                  ByVal IpMaquinasuc As String, _
                                  ByVal IpMaquina As String, _
                                  ByVal TotalVenta As String, _
                                  ByVal NroTimbrado As String, _
                                  ByVal codVehiculo As String, _
                                  ByVal codChofer As String, _
                                  ByVal transportista As String, _
                                  ByVal rucTransportista As String) As Long
        ' This one command object carries every statement of the method. Once the transaction
        ' opens it is bound to the connection and transaction, and its parameter collection is
        ' emptied after each use.
        Dim cmdTranVentas As New SqlClient.SqlCommand

        ' Rewrites text that uses '.' for thousands and ',' for decimals into invariant form
        ' before ValorNumericoSql parses it: "1.234,5" first loses its dots to become "1234,5",
        ' then becomes "1234.5". The same pair of Replace calls recurs for every amount in this
        ' method.
        gentileza = gentileza.Replace(".", "")
        gentileza = gentileza.Replace(",", ".")

        PorEncargado = PorEncargado.Replace(".", "")
        PorEncargado = PorEncargado.Replace(",", ".")

        PorVendedor = PorVendedor.Replace(".", "")
        PorVendedor = PorVendedor.Replace(",", ".")

        porcendescuento = porcendescuento.Replace(".", "")
        porcendescuento = porcendescuento.Replace(",", ".")

        ' With Option Strict off, the string is compared as a number. A driver or vehicle code of
        ' "0" becomes the word NULL, which ValorNumericoSql later maps to DBNull, so the column is
        ' stored as NULL.
        If codChofer = 0 Then
            codChofer = "NULL"
        End If

        If codVehiculo = 0 Then
            codVehiculo = "NULL"
        End If

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection

        ' ser and cnn are class fields. The connection returned by Abrir must already be open
        ' because MaximoMas1 and BeginTransaction use it, and the Finally block hands the same
        ' object back to Cerrar.
        cnn = ser.Abrir
        ' Both keys are taken here and taken again inside the transaction below, under locks held
        ' until it ends.
        Dim CodVentas As Long = max.MaximoMas1("CODVENTA", "VENTAS", cnn)

        Dim codFactura As Long
        ' Filled from the final SELECT of the numbering batch. It is reused both to build the card
        ' sale numbers and as the voucher number in the audit record.
        Dim NumeroCompleto As String
        Dim codingreso As Long = max.MaximoMas1("CODINGRESO", "CAJAINGRESOS", cnn)
        costo_promedio = 0

        ' A zero key is raised to 1. codFactura has not been assigned yet, so it starts at 0 and
        ' becomes 1 here; the card loop overwrites it before each use.
        If CodVentas = 0 Then
            CodVentas = 1
        End If

        If codFactura = 0 Then
            codFactura = 1
        End If
        ' The current time, formatted with the class field formato, is kept in the class field
        ' strFecha.
        b = Now
        strFecha = b.ToString(formato)
        Dim transCabDet As SqlClient.SqlTransaction
        ' The transaction is named so the Catch block can roll back by that name. The UPDLOCK and
        ' HOLDLOCK hints on the key reads keep their locks until Commit or Rollback, whatever the
        ' isolation level.
        transCabDet = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        ' Every statement must run on this command so that it belongs to the transaction.
        ' SqlClient rejects a command on this connection that lacks the Transaction property while
        ' a local transaction is pending.
        cmdTranVentas.Connection = cnn
        cmdTranVentas.Transaction = transCabDet
        Try
            ' ISNULL makes an empty table yield 1 for either key. ExecuteScalar returns an Object,
            ' which is converted implicitly into the Long variables.
            cmdTranVentas.CommandText = "SELECT ISNULL(MAX(CODVENTA),0) + 1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)"
            CodVentas = cmdTranVentas.ExecuteScalar()
            cmdTranVentas.CommandText = "SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK)"
            codingreso = cmdTranVentas.ExecuteScalar()
            'Nueva Secuencia de Numeros
            sql = ""
            ' @NUMERO is DETPC.ULTIMO + 1 for this company, branch, IP, numerator and timbrado,
            ' and @NUMORDEN is the same value left-padded to 7 digits (ULTIMO 41 gives "0000042").
            ' The loop joins branch prefix, machine prefix and @NUMORDEN and checks VENTAS for
            ' that number with the same branch, voucher type and timbrado. On a hit it adds 1 to
            ' both and pads again ("0000042" taken gives "0000043"). The free number goes to
            ' NUMVENTA, @NUMERO goes to NUMVENTATIMBRADO and back into DETPC, and the final SELECT
            ' returns both.
            sql = "DECLARE @NUMERO NUMERIC(18), @EXISTE NUMERIC(18), @NUMORDEN VARCHAR(18), " & vbCrLf & _
                  "@CONDICION INTEGER, " & vbCrLf & _
                  "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
                  "@NUMEROCOMPROBANTE1 AS VARCHAR(20) " & vbCrLf & _
                  "SET @NUMERO = (SELECT " & vbCrLf & _
                  "ISNULL(D.ULTIMO+1,1) AS ULTIMO " & vbCrLf & _
                  "FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                  "AND D.IP = @IP AND D.CODCOMPROBANTE = @NUMERADOR " & _
                  "AND D.NROTIMBRADO = @NROTIMBRADO) " & vbCrLf & _
                  "SET @CONDICION = 10 " & vbCrLf & _
                  "SET @NUMORDEN = (SELECT ISNULL(REPLICATE('0',7-LEN(RTRIM(D.ULTIMO + 1 )))+ LTRIM(RTRIM(D.ULTIMO + 1)),1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                  "AND D.IP = @IP " & vbCrLf & _
                  "AND D.CODCOMPROBANTE = @NUMERADOR AND D.NROTIMBRADO = @NROTIMBRADO) " & vbCrLf & _
                  "WHILE @CONDICION = 10 " & vbCrLf & _
                  "	BEGIN " & vbCrLf & _
                  "       SET @NUMEROCOMPROBANTE1 = @IPMAQUINASUC + @IPMAQUINA +@NUMORDEN " & vbCrLf & _
                  "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                  "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                  "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  "       AND NROTIMBRADO = @NROTIMBRADO " & vbCrLf & _
                  "		IF @EXISTE = 0 " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                  "				SET @CONDICION = 20 " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "		ELSE " & vbCrLf & _
                  "			BEGIN " & vbCrLf & _
                  "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                  "				SET @NUMERO = @NUMERO + 1 " & vbCrLf & _
                  "				SET @NUMORDEN = ISNULL(REPLICATE('0',7-LEN(RTRIM(@NUMORDEN)))+ LTRIM(RTRIM(@NUMORDEN)),1) " & vbCrLf & _
                  "			END " & vbCrLf & _
                  "	END " & vbCrLf & _
                  " INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
                  " CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & vbCrLf & _
                  " COTIZACION1, COTIZACION2, MODALIDADPAGO, " & vbCrLf & _
                  " TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, tipoprecio, " & vbCrLf & _
                  " gentileza,codencargado, porccomienc, porccomiven, numventatimbrado, nrotimbrado, " & vbCrLf & _
                  " CODVEHICULO,CODCHOFER,TRANSPORTISTA,RUCTRANSPORTISTA) " & vbCrLf & _
                  " VALUES (" & CodVentas & ", " & numCaja & ", " & codMoneda & ", " & codUsuario & ", " & vbCrLf & _
                  " " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & vbCrLf & _
                  " " & codComprobante & ", @numerocomprobante, '" & fechaVenta & "', " & vbCrLf & _
                  " @PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, " & vbCrLf & _
                  " @COTIZACION1, @COTIZACION2, @MODALIDAD, " & vbCrLf & _
                  " @TOTALEXENTA, @TOTALGRAVADA, " & vbCrLf & _
                  " @TOTALIVA, " & vbCrLf & _
                  " @TOTALDESCUENTO, " & estado & ", getdate() , @DIRENVIO, " & vbCrLf & _
                  " " & tipoprecio & ", @GENTILEZA, @CODENCARGADO, @PORENCARGADO, " & vbCrLf & _
                  " @PORVENDEDOR, @numero, @NROTIMBRADO , " & vbCrLf & _
                  " @CODVEHICULO, @CODCHOFER,@TRANSPORTISTA,@RUCTRANSPORTISTA)" & vbCrLf & _
                  " UPDATE DETPC SET ULTIMO =  @numero " & vbCrLf & _
                  " WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = @NUMERADOR AND NROTIMBRADO = @NROTIMBRADO " & vbCrLf & _
                  " SELECT @NUMERO AS NUMVENTA, @numerocomprobante AS NUMEROCOMPROBANTE "

            ' Plain numeric values (company, branch, voucher type, sale key, state, price type)
            ' and the sale date are concatenated into the SQL text. Everything else travels as
            ' parameters.
            cmdTranVentas.CommandText = sql
            ' If(x, "") replaces only Nothing, so an empty string is still sent as an empty
            ' string.
            cmdTranVentas.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmdTranVentas.Parameters.AddWithValue("@NROTIMBRADO", If(NroTimbrado, ""))
            cmdTranVentas.Parameters.AddWithValue("@IPMAQUINASUC", If(IpMaquinasuc, ""))
            cmdTranVentas.Parameters.AddWithValue("@IPMAQUINA", If(IpMaquina, ""))
            cmdTranVentas.Parameters.AddWithValue("@DIRENVIO", If(DirEnvio, ""))
            cmdTranVentas.Parameters.AddWithValue("@TRANSPORTISTA", If(transportista, ""))
            cmdTranVentas.Parameters.AddWithValue("@RUCTRANSPORTISTA", If(rucTransportista, ""))
            ' NumeradorComprobante selects the DETPC row, while the duplicate check inside the
            ' loop filters VENTAS by codComprobante, so the two values are used for different
            ' lookups.
            cmdTranVentas.Parameters.AddWithValue("@NUMERADOR", ValorNumericoSql(NumeradorComprobante))
            ' Each of these values goes through ValorNumericoSql, so it must be invariant numeric
            ' text, the word NULL, or a non-string value. Anything else throws FormatException,
            ' which sends control to the rollback.
            cmdTranVentas.Parameters.AddWithValue("@PORCENDESCUENTO", ValorNumericoSql(porcendescuento))
            cmdTranVentas.Parameters.AddWithValue("@TIPOVENTA", ValorNumericoSql(tipoVenta))
            cmdTranVentas.Parameters.AddWithValue("@COTIZACION1", ValorNumericoSql(cotizacion1))
            cmdTranVentas.Parameters.AddWithValue("@COTIZACION2", ValorNumericoSql(cotizacion2))
            cmdTranVentas.Parameters.AddWithValue("@MODALIDAD", ValorNumericoSql(modalidad))
            cmdTranVentas.Parameters.AddWithValue("@TOTALEXENTA", ValorNumericoSql(total_exenta))
            cmdTranVentas.Parameters.AddWithValue("@TOTALGRAVADA", ValorNumericoSql(total_gravada))
            cmdTranVentas.Parameters.AddWithValue("@TOTALIVA", ValorNumericoSql(total_iva))
            cmdTranVentas.Parameters.AddWithValue("@TOTALDESCUENTO", ValorNumericoSql(total_descuento))
            cmdTranVentas.Parameters.AddWithValue("@GENTILEZA", ValorNumericoSql(gentileza))
            cmdTranVentas.Parameters.AddWithValue("@CODENCARGADO", ValorNumericoSql(CodEncargado))
            cmdTranVentas.Parameters.AddWithValue("@PORENCARGADO", ValorNumericoSql(PorEncargado))
            cmdTranVentas.Parameters.AddWithValue("@PORVENDEDOR", ValorNumericoSql(PorVendedor))
            cmdTranVentas.Parameters.AddWithValue("@CODVEHICULO", ValorNumericoSql(codVehiculo))
            cmdTranVentas.Parameters.AddWithValue("@CODCHOFER", ValorNumericoSql(codChofer))
            ' INSERT and UPDATE produce no result set, so the reader's row comes from the final
            ' SELECT. numVenta receives @NUMERO and NumeroCompleto receives the full prefixed
            ' number. The reader is closed before the command runs again.
            dr = cmdTranVentas.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' numVenta is passed ByVal, so this value stays inside the method and is not
                ' returned to the caller.
                numVenta = dr("NUMVENTA")
                NumeroCompleto = dr("NUMEROCOMPROBANTE")
                dr.Close()
            End If
            ' Parameters are cleared after every statement because later statements add names such
            ' as @CODMONEDA and @COTIZACION1 again. Each statement therefore starts with only its
            ' own parameters.
            cmdTranVentas.Parameters.Clear()

            Dim i As Integer

            Dim drr As DataRow

            ' Inserts one VENTASDETALLE row per detalles row, all under CodVentas. The table must
            ' hold the columns cantidad, precioventabruto, precioventaneto, precioventalista,
            ' costopromedio, ultimocosto, poriva, pordesc and porcencomi, and each value must
            ' convert to text. A DBNull fails the String conversion and aborts the whole sale.
            For i = 0 To detalles.Rows.Count - 1

                ' Item returns an Object; assigning it to a String applies VB conversion, so a
                ' numeric cell arrives as text before the Replace pair.
                Dim cantidadVenta As String = detalles.Rows(i).Item("cantidad")
                cantidadVenta = cantidadVenta.Replace(".", "")
                cantidadVenta = cantidadVenta.Replace(",", ".")

                Dim precioventabruto As String = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")

                Dim precioventaneto As String = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")

                Dim precioventalista As String = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")

                Dim costoprom As String = detalles.Rows(i).Item("costopromedio")
                costoprom = costoprom.Replace(".", "")
                costoprom = costoprom.Replace(",", ".")

                Dim cost_ult As String = detalles.Rows(i).Item("ultimocosto")
                cost_ult = cost_ult.Replace(".", "")
                cost_ult = cost_ult.Replace(",", ".")

                Dim poriva As String = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                Dim pordesc As String = detalles.Rows(i).Item("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")

                Dim porcencomi As String = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")


                sql = ""

                ' Because the detail and stock passes are separate loops, all lines are inserted
                ' before any stock moves. A failure in either loop still undoes both, because they
                ' share the transaction.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " & _
                        "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " & _
                        "IVA, [DESC], PORCENCOMI) " & _
                        "VALUES (@CODPRODUCTO, " & _
                        CodVentas & ", " & _
                        "@CODMONEDA, @CANTIDADVENTA, @PRECIOVENTABRUTO, @PRECIOVENTANETO, " & _
                        "@PRECIOVENTALISTA, @COSTOPROMEDIO, @COSTOULTIMO, @IVA, @DESC, @PORCENCOMI" & _
                        ") "

                cmdTranVentas.CommandText = sql
                ' Codproducto and codmoneda are passed as they come from the row. A string value
                ' is parsed as Decimal; a numeric value goes through unchanged.
                cmdTranVentas.Parameters.AddWithValue("@CODPRODUCTO", ValorNumericoSql(detalles.Rows(i).Item("Codproducto")))
                cmdTranVentas.Parameters.AddWithValue("@CODMONEDA", ValorNumericoSql(detalles.Rows(i).Item("codmoneda")))
                cmdTranVentas.Parameters.AddWithValue("@CANTIDADVENTA", ValorNumericoSql(cantidadVenta))
                cmdTranVentas.Parameters.AddWithValue("@PRECIOVENTABRUTO", ValorNumericoSql(precioventabruto))
                cmdTranVentas.Parameters.AddWithValue("@PRECIOVENTANETO", ValorNumericoSql(precioventaneto))
                cmdTranVentas.Parameters.AddWithValue("@PRECIOVENTALISTA", ValorNumericoSql(precioventalista))
                cmdTranVentas.Parameters.AddWithValue("@COSTOPROMEDIO", ValorNumericoSql(costoprom))
                cmdTranVentas.Parameters.AddWithValue("@COSTOULTIMO", ValorNumericoSql(cost_ult))
                cmdTranVentas.Parameters.AddWithValue("@IVA", ValorNumericoSql(poriva))
                cmdTranVentas.Parameters.AddWithValue("@DESC", ValorNumericoSql(pordesc))
                cmdTranVentas.Parameters.AddWithValue("@PORCENCOMI", ValorNumericoSql(porcencomi))
                cmdTranVentas.ExecuteNonQuery()
                cmdTranVentas.Parameters.Clear()
            Next

            ' For each line, this pass looks up the product's branch row in PRODUCTOSUCURSAL and
            ' then either creates it or lowers it by the quantity sold.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND " & _
                    "CODPRODUCTO = @CODPRODUCTO"
                cmdTranVentas.CommandText = sql
                cmdTranVentas.Parameters.AddWithValue("@CODPRODUCTO", ValorNumericoSql(detalles.Rows(i).Item("CODPRODUCTO")))
                dr = cmdTranVentas.ExecuteReader
                ' The query returns a row only when the product already has a branch row. With no
                ' row the loop body never runs and IndiceExiste stays 0. A stored CODPRODUCTO of 0
                ' is also treated as absent.
                Dim IndiceExiste As Integer = 0
                ' A read error here is shown in a message box and is not rethrown, so the sale
                ' goes on with IndiceExiste as last set. dr is closed in either case before the
                ' command is reused.
                Try
                    Do While dr.Read
                        If dr("existe") = 0 Then
                            IndiceExiste = 0
                        Else
                            IndiceExiste = 1
                        End If
                    Loop
                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    dr.Close()
                End Try
                cmdTranVentas.Parameters.Clear()

                Dim cantidadproducto As String = detalles.Rows(i).Item("cantidad")
                cantidadproducto = cantidadproducto.Replace(".", "")
                cantidadproducto = cantidadproducto.Replace(",", ".")

                ' A product without a branch row gets a new row whose CANTIDAD is the negative of
                ' the sale: a quantity of "2,5" becomes 2.5 and is stored as -2.5, with
                ' STOCKINICIAL 0. An existing row has 2.5 subtracted. fechaVenta is written into
                ' the SQL text as the Date's default string form.
                If IndiceExiste = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, " & _
                            "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                            "VALUES (@CODPRODUCTO, " & codSucursal & ",@CANTIDAD * - 1, 0, '" & _
                            fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE " & _
                    "CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                End If
                cmdTranVentas.CommandText = sql
                cmdTranVentas.Parameters.AddWithValue("@CODPRODUCTO", ValorNumericoSql(detalles.Rows(i).Item("Codproducto")))
                cmdTranVentas.Parameters.AddWithValue("@CANTIDAD", ValorNumericoSql(cantidadproducto))
                cmdTranVentas.ExecuteNonQuery()
                cmdTranVentas.Parameters.Clear()
            Next

            ' Receivables from detcobranza are created only when estado is 0. Each row needs
            ' cuota, vencimiento and importe. IMPORTECUOTA and SALDOCUOTA start equal, so each
            ' instalment opens fully unpaid.
            If estado = 0 Then
                'Facturas Cobrar
                For i = 0 To detcobranza.Rows.Count - 1
                    Dim importe As String = detcobranza.Rows(i).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                          "VALUES (" & CodVentas & ", @CUOTA, " & codUsuario & ", " & "" & codEmpresa & ", @FECHAVCTO, @IMPORTE, @IMPORTE, " & " GETDATE() )"

                    cmdTranVentas.CommandText = sql
                    cmdTranVentas.Parameters.AddWithValue("@CUOTA", ValorNumericoSql(detcobranza.Rows(i).Item("cuota")))
                    ' vencimiento is sent as text ("" & value), so SQL Server converts it to a
                    ' date under its own date settings.
                    cmdTranVentas.Parameters.AddWithValue("@FECHAVCTO", "" & detcobranza.Rows(i).Item("vencimiento"))
                    cmdTranVentas.Parameters.AddWithValue("@IMPORTE", ValorNumericoSql(importe))
                    cmdTranVentas.ExecuteNonQuery()
                    cmdTranVentas.Parameters.Clear()
                Next
            End If

            ' Any other modalidad value skips every cash-register row: no CAJAINGRESOS row is
            ' written, and the payment, cheque, card and credit note tables are ignored.
            ' Everything inside this block is keyed by codingreso.
            If modalidad = "0" Then
                sql = ""
                'Facturas Cobrada directamente en el punto de venta
                'Las facturas serán asociadas directamente al ingreso
                sql = "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) " & _
                        "VALUES(" & codingreso & ", 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", @COTIZACION1, @COTIZACION2, @VUELTO, '" & fechaVenta & "', GETDATE(), '')"

                cmdTranVentas.CommandText = sql
                cmdTranVentas.Parameters.AddWithValue("@COTIZACION1", ValorNumericoSql(cotizacion1))
                cmdTranVentas.Parameters.AddWithValue("@COTIZACION2", ValorNumericoSql(cotizacion2))
                cmdTranVentas.Parameters.AddWithValue("@VUELTO", ValorNumericoSql(vuelto))
                cmdTranVentas.ExecuteNonQuery()
                cmdTranVentas.Parameters.Clear()

                sql = ""
                ' Links the new income to the sale through codingreso and CodVentas, both read
                ' under lock inside the transaction.
                sql = "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) " & _
                      "VALUES(" & codingreso & ", " & CodVentas & ")"
                cmdTranVentas.CommandText = sql
                cmdTranVentas.ExecuteNonQuery()
                'CAJA FORMAS DE COBROS
                Dim intLinkDet As Integer
                Dim NumeroCompDet As String

                Dim monto As Decimal
                Dim cuotasAmortiza As Integer
                Dim pagoAmortiza As Decimal
                Dim amortiza As Integer
                Dim fechaAmortiza As String
                Dim pagoTotal As Decimal
                Dim strPago As String
                Dim codAdmiClienteTarj As Long
                Dim codComprobTarj As Long

                ' Each payment row is stored with its Linea as CODFORMACOBRO. The cheque, card and
                ' credit note rows below point back to their payment row through that same Linea.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    'CARGA TABLA CAJAFORMACOBRO
                    strCotizacion1 = dtFormaCobro.Rows(i)("Cotizacion1")
                    strCotizacion2 = dtFormaCobro.Rows(i)("Cotizacion2")
                    ' strCotizacion1, strCotizacion2 and strImporte are class fields shared by the
                    ' payment, cheque, card and credit note loops. Each loop reassigns them from
                    ' its own row before use, so no value carries over from one row to the next.
                    strImporte = dtFormaCobro.Rows(i)("ImporteFormaCobro")
                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                          "VALUES(@LINEA, " & codingreso & ", @CODFORCOBRO, @CODMONEDA, @COTIZACION1, @COTIZACION2, @IMPORTE)"

                    cmdTranVentas.CommandText = sql
                    cmdTranVentas.Parameters.AddWithValue("@LINEA", ValorNumericoSql(dtFormaCobro.Rows(i)("Linea")))
                    cmdTranVentas.Parameters.AddWithValue("@CODFORCOBRO", ValorNumericoSql(dtFormaCobro.Rows(i)("CodForCobro")))
                    cmdTranVentas.Parameters.AddWithValue("@CODMONEDA", ValorNumericoSql(dtFormaCobro.Rows(i)("CodMoneda")))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION1", ValorNumericoSql(strCotizacion1))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION2", ValorNumericoSql(strCotizacion2))
                    cmdTranVentas.Parameters.AddWithValue("@IMPORTE", ValorNumericoSql(strImporte))
                    cmdTranVentas.ExecuteNonQuery()
                    cmdTranVentas.Parameters.Clear()
                Next

                'CHEQUES
                For i = 0 To dtCheque.Rows.Count - 1
                    'CARGA TABLA CAJACHEQUESRECIBIDOS
                    intLinkDet = dtCheque.Rows(i)("Linea")
                    ' Rows.Find searches by primary key, so dtFormaCobro needs a single-column key
                    ' holding the Linea values. When no row matches, drr is Nothing, the next line
                    ' throws, and the whole sale rolls back. The cheque's currency, rates and
                    ' amount come from this payment row, not from dtCheque.
                    drr = dtFormaCobro.Rows.Find(intLinkDet)
                    strCotizacion1 = drr("Cotizacion1")
                    strCotizacion2 = drr("Cotizacion2")
                    strImporte = drr("ImporteFormaCobro")
                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, " & _
                          "NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, " & _
                          "FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " & _
                          "VALUES(" & intLinkDet & ", " & codingreso & ", @CODBANCO, " & _
                          "@NUMCHEQUE, @CODMONEDA, " & codSucursal & ", " & _
                          "@CODESTADO, " & codUsuario & ", " & _
                          "" & codEmpresa & ", @FECHAVCTO, " & _
                          "@IMPORTE, @COTIZACION1, @COTIZACION2, " & _
                          "GETDATE(), @LIBRADOR)"

                    cmdTranVentas.CommandText = sql
                    ' Bank and state come from dtCheque and the currency from the matching payment
                    ' row. FECHAVCTO is sent as text, like the receivable dates.
                    cmdTranVentas.Parameters.AddWithValue("@CODBANCO", ValorNumericoSql(dtCheque.Rows(i)("CodBanco")))
                    cmdTranVentas.Parameters.AddWithValue("@CODMONEDA", ValorNumericoSql(drr("CodMoneda")))
                    cmdTranVentas.Parameters.AddWithValue("@CODESTADO", ValorNumericoSql(dtCheque.Rows(i)("CodEstado")))
                    cmdTranVentas.Parameters.AddWithValue("@FECHAVCTO", "" & dtCheque.Rows(i)("Vencimiento"))
                    cmdTranVentas.Parameters.AddWithValue("@IMPORTE", ValorNumericoSql(strImporte))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION1", ValorNumericoSql(strCotizacion1))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION2", ValorNumericoSql(strCotizacion2))
                    ' The cheque number and the drawer are sent as plain text rather than parsed,
                    ' so they may hold any characters.
                    cmdTranVentas.Parameters.AddWithValue("@NUMCHEQUE", "" & dtCheque.Rows(i)("Numero"))
                    cmdTranVentas.Parameters.AddWithValue("@LIBRADOR", "" & dtCheque.Rows(i)("Librador"))
                    cmdTranVentas.ExecuteNonQuery()
                    cmdTranVentas.Parameters.Clear()

                Next
                'TARJETAS
                For i = 0 To dtTarjeta.Rows.Count - 1
                    'CARGA TABLA CAJATARJETAS
                    intLinkDet = dtTarjeta.Rows(i)("Linea")
                    ' Uses the same lookup as the cheques: the card's currency, rates and amount
                    ' come from the payment row with the same Linea.
                    drr = dtFormaCobro.Rows.Find(intLinkDet)
                    strCotizacion1 = drr("Cotizacion1")
                    strCotizacion2 = drr("Cotizacion2")
                    strImporte = drr("ImporteFormaCobro")
                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, " & _
                          "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & intLinkDet & ", " & codingreso & ", @CODTARJETA, " & _
                          "@NUMTARJETA, @IMPORTE, " & _
                          "0, @CODMONEDA, " & _
                          "@COTIZACION1, " & _
                          "@COTIZACION2) "

                    cmdTranVentas.CommandText = sql
                    cmdTranVentas.Parameters.AddWithValue("@CODTARJETA", ValorNumericoSql(dtTarjeta.Rows(i)("CODTARJETA")))
                    ' NUMERO goes through ValorNumericoSql, so a card number that arrives as text
                    ' must parse as an invariant Decimal.
                    cmdTranVentas.Parameters.AddWithValue("@NUMTARJETA", ValorNumericoSql(dtTarjeta.Rows(i)("NUMERO")))
                    cmdTranVentas.Parameters.AddWithValue("@IMPORTE", ValorNumericoSql(strImporte))
                    cmdTranVentas.Parameters.AddWithValue("@CODMONEDA", ValorNumericoSql(drr("CODMONEDA")))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION1", ValorNumericoSql(strCotizacion1))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION2", ValorNumericoSql(strCotizacion2))
                    cmdTranVentas.ExecuteNonQuery()
                    cmdTranVentas.Parameters.Clear()
                    'cargar ventas por tarjetas como credito (facturas por cobrar) si tiene cuotas
                    'variable para tomar el maximo incrementado en 1
                    sql = "SELECT MAX(CODVENTA) AS maximo FROM VENTAS "
                    cmdTranVentas.CommandText = sql
                    dr = cmdTranVentas.ExecuteReader

                    If dr.HasRows Then
                        dr.Read()
                        ' The lookup "MAXIMO" finds the alias maximo because DataReader column
                        ' lookup falls back to a case-insensitive match.
                        codFactura = dr("MAXIMO") + 1
                        dr.Close()
                    End If

                    sql = "SELECT CODCLIENTE FROM TIPOTARJETA WHERE CODTARJETA = @CODTARJETA AND " & _
                        "CODEMPRESA = " & codEmpresa & " "
                    cmdTranVentas.CommandText = sql
                    cmdTranVentas.Parameters.AddWithValue("@CODTARJETA", ValorNumericoSql(dtTarjeta.Rows(i).Item("CODTARJETA")))
                    ' If the card type has no row, codAdmiClienteTarj is 0.
                    codAdmiClienteTarj = 0
                    ' The card type's CODCLIENTE becomes the client of the card's own VENTAS row.
                    dr = cmdTranVentas.ExecuteReader()
                    If dr.HasRows Then
                        dr.Read()
                        codAdmiClienteTarj = dr("CODCLIENTE")
                    End If
                    dr.Close()
                    cmdTranVentas.Parameters.Clear()

                    ' codComprobTarj is declared outside the loop. If no TAR voucher type exists,
                    ' it keeps the previous card's value, or 0 on the first card.
                    sql = "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'TAR' AND " & _
                        "CODEMPRESA = " & codEmpresa & " "

                    cmdTranVentas.CommandText = sql
                    dr = cmdTranVentas.ExecuteReader
                    If dr.HasRows Then
                        dr.Read()
                        codComprobTarj = dr("CODCOMPROBANTE")

                    End If
                    dr.Close()

                    ' The card amount is divided by 1.1 to get a taxable base, and the VAT is 10%
                    ' of the rounded base: 110000 gives a base of 100000 and VAT of 10000.
                    ' Math.Round uses banker's rounding, so an exact half goes to the even whole
                    ' number. The Replace calls prepare the base for concatenation into the SQL
                    ' text.
                    strImportegravada = Math.Round(drr("ImporteFormaCobro") / 1.1, 0)
                    strImportegravada = strImportegravada.Replace(".", "")
                    strImportegravada = strImportegravada.Replace(",", ".")

                    striva = Math.Round((Math.Round(drr("ImporteFormaCobro") / 1.1, 0) * 10) / 100, 0)

                    'inserta en ventas
                    NumeroCompDet = NumeroCompleto & i + 1
                    ' The card sale is booked against the card type's client and the TAR voucher
                    ' type. It has MODALIDADPAGO 1, ESTADO 5, zero exempt and discount totals, and
                    ' no timbrado columns, so it never reads or updates DETPC.
                    sql = "INSERT INTO VENTAS(CODVENTA, NUMCAJA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, " & _
                          "PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, " & _
                          "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, tipoprecio, gentileza) " & _
                          " VALUES (" & codFactura & ", " & numCaja & ", @CODMONEDA, " & codUsuario & ", " & _
                          "" & codEmpresa & ", " & codSucursal & ", " & codAdmiClienteTarj & ", " & _
                          "" & codComprobTarj & ", @NUMVENTA, '" & fechaVenta & "', " & _
                          "@PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, " & _
                          "@COTIZACION1, @COTIZACION2, 1, " & _
                          "0, " & strImportegravada & ", " & _
                          "" & striva & ", " & _
                          "0, 5, GETDATE(), @DIRENVIO, " & tipoprecio & ", @GENTILEZA) "

                    cmdTranVentas.CommandText = sql
                    cmdTranVentas.Parameters.AddWithValue("@CODMONEDA", ValorNumericoSql(drr("CODMONEDA")))
                    cmdTranVentas.Parameters.AddWithValue("@NUMVENTA", If(NumeroCompDet, ""))
                    cmdTranVentas.Parameters.AddWithValue("@PORCENDESCUENTO", ValorNumericoSql(porcendescuento))
                    cmdTranVentas.Parameters.AddWithValue("@TIPOVENTA", ValorNumericoSql(tipoVenta))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION1", ValorNumericoSql(strCotizacion1))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION2", ValorNumericoSql(strCotizacion2))
                    ' DIRENVIO of the card sale receives the card NUMERO after it passes through
                    ' ValorNumericoSql.
                    cmdTranVentas.Parameters.AddWithValue("@DIRENVIO", ValorNumericoSql(dtTarjeta.Rows(i)("NUMERO")))
                    cmdTranVentas.Parameters.AddWithValue("@GENTILEZA", ValorNumericoSql(gentileza))
                    cmdTranVentas.ExecuteNonQuery()
                    cmdTranVentas.Parameters.Clear()

                    ' These counters are reset for each card, so each card's instalment split
                    ' starts from zero.
                    monto = 0.0
                    pagoTotal = 0.0
                    pagoAmortiza = 0

                    cuotasAmortiza = 0
                    cuotasAmortiza = dtTarjeta.Rows(i)("cuotas")
                    ' monto is the full payment amount, not the rounded taxable base. Both the
                    ' split and the remainder fix below use it.
                    monto = drr.Item("ImporteFormaCobro")

                    ' A card row with 0 instalments gets no instalment rows. For 100000 over 3
                    ' instalments each one is 33333.
                    If cuotasAmortiza > 0 Then pagoAmortiza = Math.Round(monto / cuotasAmortiza, 0)
                    ' CStr uses the current culture, so the Replace pair turns a comma decimal
                    ' into a dot before the amount is concatenated into the SQL text. The amount
                    ' is already rounded to whole units.
                    strPago = CStr(pagoAmortiza)
                    strPago = strPago.Replace(".", "")
                    strPago = strPago.Replace(",", ".")

                    ' Instalment dates start at the card row's due date and advance after each
                    ' insert. A date on the 1st of a 31-day month moves 31 days (1 January to 1
                    ' February), a date on the 1st of a shorter month one calendar month (1
                    ' February to 1 March); any other date moves 30 days (15 January to 14
                    ' February).
                    fechaAmortiza = dtTarjeta.Rows(i).Item("vencimiento")


                    ' Runs zero times when cuotasAmortiza is 0. Instalments are numbered from 1,
                    ' and each gets the same amount, with SALDOCUOTA equal to IMPORTECUOTA.
                    For amortiza = 1 To cuotasAmortiza
                        sql = ""
                        sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, " & _
                              "CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, " & _
                              "SALDOCUOTA, FECGRA) " & _
                              "VALUES (" & codFactura & ", " & amortiza & ", " & codUsuario & ", " & _
                              "" & codEmpresa & ", @FECHAVCTO, " & _
                              "" & strPago & ", " & strPago & ", GETDATE())"

                        cmdTranVentas.CommandText = sql
                        cmdTranVentas.Parameters.AddWithValue("@FECHAVCTO", "" & fechaAmortiza)
                        cmdTranVentas.ExecuteNonQuery()
                        cmdTranVentas.Parameters.Clear()


                        ' fechaAmortiza is a String. CDate parses it in the current culture, and
                        ' assigning the new Date back converts it to text again, so each card's
                        ' vencimiento must be parseable as a date.
                        If CDate(fechaAmortiza).Day = 1 Then
                            If (System.DateTime.DaysInMonth(CDate(fechaAmortiza).Year, CDate(fechaAmortiza).Month) = 31) Then
                                fechaAmortiza = CDate(fechaAmortiza).AddDays(31)
                            Else : fechaAmortiza = CDate(fechaAmortiza).AddMonths(1)
                            End If
                        Else : fechaAmortiza = CDate(fechaAmortiza).AddDays(30)
                        End If

                        ' pagoTotal sums the rounded instalments so the check below can compare
                        ' that sum with the card amount.
                        pagoTotal = pagoTotal + pagoAmortiza

                    Next

                    ' Rounding can leave the instalments summing above or below the card amount.
                    ' 100000 over 3 gives 99999, so the missing 1 is added to instalment 1
                    ' (33334). 100000 over 6 gives 16667 each, a total of 100002, so 2 comes off
                    ' instalment 6 (16665).
                    If cuotasAmortiza > 0 AndAlso monto <> pagoTotal Then

                        ' The excess comes off the last instalment and a shortfall goes onto the
                        ' first, so every instalment in between keeps the even amount.
                        If pagoTotal > monto Then

                            strPago = CStr(pagoTotal - monto)
                            strPago = strPago.Replace(".", "")
                            strPago = strPago.Replace(",", ".")

                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA - " & strPago & ", SALDOCUOTA = SALDOCUOTA - " & strPago & " " & _
                                "WHERE CODVENTA = " & codFactura & " AND CODNUMEROCUOTA = " & cuotasAmortiza & " "

                            cmdTranVentas.CommandText = sql
                            cmdTranVentas.ExecuteNonQuery()
                        Else
                            strPago = CStr(monto - pagoTotal)
                            strPago = strPago.Replace(".", "")
                            strPago = strPago.Replace(",", ".")

                            sql = ""
                            sql = "UPDATE FACTURACOBRAR SET IMPORTECUOTA = IMPORTECUOTA + " & strPago & ", SALDOCUOTA = SALDOCUOTA + " & strPago & " " & _
                                "WHERE CODVENTA = " & codFactura & " AND CODNUMEROCUOTA = 1 "

                            cmdTranVentas.CommandText = sql
                            cmdTranVentas.ExecuteNonQuery()

                        End If

                    End If


                Next

                'NOTAS DE CREDITO
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    'CARGA TABLA CAJANOTACREDITO
                    intLinkDet = dtNotaCredito.Rows(i)("Linea")
                    ' Credit notes follow the same pattern: the matching payment row supplies
                    ' currency, rates and amount, and dtNotaCredito supplies the voucher type and
                    ' the number, both parsed as Decimal.
                    drr = dtFormaCobro.Rows.Find(intLinkDet)
                    strCotizacion1 = drr("Cotizacion1")
                    strCotizacion2 = drr("Cotizacion2")
                    strImporte = drr("ImporteFormaCobro")
                    strCotizacion1 = strCotizacion1.Replace(".", "")
                    strCotizacion1 = strCotizacion1.Replace(",", ".")
                    strCotizacion2 = strCotizacion2.Replace(".", "")
                    strCotizacion2 = strCotizacion2.Replace(",", ".")
                    strImporte = strImporte.Replace(".", "")
                    strImporte = strImporte.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, " & _
                          "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                          "VALUES(" & intLinkDet & ", " & codingreso & ", @CODCOMPROBANTE, " & _
                          "@NUMNOTACREDITO, @IMPORTE, " & _
                          "0, @CODMONEDA, " & _
                          "@COTIZACION1, " & _
                          "@COTIZACION2) "

                    cmdTranVentas.CommandText = sql
                    cmdTranVentas.Parameters.AddWithValue("@CODCOMPROBANTE", ValorNumericoSql(dtNotaCredito.Rows(i)("CODCOMPROBANTE")))
                    cmdTranVentas.Parameters.AddWithValue("@NUMNOTACREDITO", ValorNumericoSql(dtNotaCredito.Rows(i)("NUMERO")))
                    cmdTranVentas.Parameters.AddWithValue("@IMPORTE", ValorNumericoSql(strImporte))
                    cmdTranVentas.Parameters.AddWithValue("@CODMONEDA", ValorNumericoSql(drr("CODMONEDA")))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION1", ValorNumericoSql(strCotizacion1))
                    cmdTranVentas.Parameters.AddWithValue("@COTIZACION2", ValorNumericoSql(strCotizacion2))
                    cmdTranVentas.ExecuteNonQuery()
                    cmdTranVentas.Parameters.Clear()

                Next
            End If

            ' The audit call runs before Commit and receives cmdTranVentas, which still carries
            ' the open connection and transaction. The descriptions of branch, voucher type,
            ' currency and client come from Descripcion_Tabla. cotizacion1, cotizacion2 and
            ' TotalVenta are passed in the form the caller supplied, and the line count is
            ' detalles.Rows.Count.
            auditoria.InsertarMovimiento("Ventas", _
                                         sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa), _
                                        sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa) & "  ", _
                                        NumeroCompleto, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa), _
                                        cotizacion1, cotizacion2, CStr(fechaVenta), Now.ToShortDateString, "CLIENTE : " & _
                                        sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", CStr(codCliente), codEmpresa), TotalVenta, _
                                        detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmdTranVentas)

            ' Commits only after every insert, every update and the audit call have succeeded. The
            ' returned key is the CODVENTA read under lock inside the transaction.
            transCabDet.Commit()
            InsertarCopia = CodVentas

        Catch ex As Exception
            Try
                ' Rolls back by the transaction's name. If the rollback itself raises a
                ' SqlException while the transaction still has a connection, that message is shown
                ' instead of the original error; otherwise the original error is shown. Either way
                ' the function returns 0.
                transCabDet.Rollback("Comprobanteventas")
            Catch exo As SqlException
                If Not transCabDet.Connection Is Nothing Then
                    MsgBox("Error" & vbCrLf & exo.Message)
                    InsertarCopia = 0
                    Exit Function
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            InsertarCopia = 0
            Exit Function
        Finally
            ' Runs on every path, including the Exit Function calls in the Catch block, so the
            ' connection goes back through Cerrar whether or not the sale was committed.
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Converts one value for an AddWithValue parameter. Non-string values (numbers, DBNull,
    ''' Nothing) pass through unchanged. A string equal to NULL, ignoring case and surrounding
    ''' spaces, becomes DBNull. Any other string must parse as an invariant-culture Decimal.
    ''' </summary>
    Private Shared Function ValorNumericoSql(ByVal valor As Object) As Object
        Dim texto As String = TryCast(valor, String)
        If texto Is Nothing Then
            Return valor
        End If
        If String.Equals(texto.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        ' NumberStyles.Number allows surrounding spaces, a leading or trailing sign, one '.'
        ' decimal point and ',' group separators, so "1234.5" and "1,234.5" both give 1234.5. "",
        ' "abc" and "1.2.3" throw FormatException.
        Return Decimal.Parse(texto, NumberStyles.Number, CultureInfo.InvariantCulture)
    End Function

End Class
