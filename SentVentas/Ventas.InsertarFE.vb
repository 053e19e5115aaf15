' Records one sale in one database transaction: it numbers and inserts the sale header, writes its
' detail lines, lowers branch stock, adds instalments when asked and, when payment rows exist,
' writes a cash receipt with its payment forms, cheques, cards and credit notes, then an audit
' entry. A single SqlCommand bound to that transaction carries every statement, and each reader
' must be closed before the command runs again. Text amounts use '.' for thousands and ',' for
' decimals; each is rewritten to '.'-decimal form and sent through ValorNumerico as a Decimal
' parameter. Commit follows the audit call; an SqlException shows a message, rolls back and
' returns 0.
Imports System.Data.SqlClient
Imports BD

Partial Public Class Ventas

    ''' <summary>
    ''' Returns the new CODVENTA, or 0 when a line lacks stock while stocknegativo is "0", or when
    ''' an SqlException occurs. The header batch runs first because every later insert embeds
    ''' codVentaNuevo; the receipt header runs before its payment rows for the same reason with
    ''' codCobrosNuevo. Only SqlException is caught here; any other exception, such as a failed cast
    ''' of a table cell, leaves the method without Commit after Finally has closed the connection.
    ''' </summary>
    Function insertarFE(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal PuntoExpedicion2 As String, ByVal numCaja As Long, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, ByVal codCobrador As String, ByVal stocknegativo As String, ByVal Timbrado As String, ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, ByVal serie As String, ByVal InicioValidezTimbrado As String, ByVal SucursalCob As String) As Long
        ' This one command is reused for every statement; its Parameters are cleared before and
        ' after each use so names like @P_IMPORTE from one step never carry into the next.
        Dim cmd As New SqlCommand
        ' ser, cnn, dr, sql and the date fields are not declared in this method, so their state
        ' lives outside each call.
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        Dim codComprobanteNuevo As Long
        Dim codVentaNuevo As Long
        Dim codCobrosNuevo As Long
        Dim codFormaCobroNuevo As Long
        Dim codNotaCreditoNuevo As Long
        Dim numComprobanteNuevo As String
        Dim importe As String
        costo_promedio = 0
        ' Under VB's loose comparison a value of "0" matches, and the text "NULL" later becomes
        ' DBNull in ValorNumerico, so CODCLIENTEPROFESIONAL is stored as SQL NULL instead of 0.
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If
        cnn = ser.Abrir
        fecha = DateTime.Parse(Now, formato)
        strFecha = fecha
        Dim tr As SqlClient.SqlTransaction
        ' The name given here is the one passed to Rollback in the Catch block. SqlClient rejects
        ' commands run on a connection with a pending local transaction unless their Transaction
        ' is set, hence the two assignments below.
        tr = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = tr
        ' Example: "1.234,56" loses the thousands dot to give "1234,56", then the comma becomes a
        ' dot, giving "1234.56", which ValorNumerico parses as 1234.56. The same two-step rewrite
        ' is repeated for each amount below; the order matters, since swapping the Replace calls
        ' would turn "1.234,56" into "123456".
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        Try
            Dim i As Integer
            sql = ""
            ' One batch, run inside the transaction. It picks the next CODVENTA as MAX+1 and the
            ' next order number from DETPC.ULTIMO+1, then builds branch(3) + point(3) + order
            ' padded to 7 digits. Example: "001" + "002" + 45 gives "0010020000045". The loop
            ' raises the order until no sale has that number for the same comprobante, timbrado
            ' and serie. It then inserts the header, stores the order used back in DETPC, and
            ' returns the new code and number. The DETPC subquery must match at most one row. If
            ' it matches none, the order number starts at 1.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf &
                  "@CODVENTA NUMERIC(9), " &
                  "@CONDICION INTEGER, " & vbCrLf &
                  "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf &
                  "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf &
                  "@NUMORDEN NUMERIC(18), " & vbCrLf &
                  "@NUMSUCURSAL AS CHAR(3), " & vbCrLf &
                  "@NROTIMBRADO AS CHAR(3) " & vbCrLf &
                  "SET @NUMSUCURSAL = @P_NUMSUCURSAL" & vbCrLf &
                  "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " &
                  "SET @CONDICION = 10 " & vbCrLf &
                  "SET @NROTIMBRADO = @P_PUNTOEXPEDICION " & vbCrLf &
                  "SET @NUMORDEN =  ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf &
                  "WHERE D.CODEMPRESA = " & codEmpresa & " AND CODCOMPROBANTE = " & codComprobante &
                  "  and " & vbCrLf &
                  "  EXISTS (SELECT 1 FROM PC WHERE PC.IP = D.IP AND PC.CODSUCURSAL = D.CODSUCURSAL AND PC.CODSUCURSALCOB = @P_SUCURSALCOB) ), 1)  " & vbCrLf &
                  "WHILE @CONDICION = 10 " & vbCrLf &
                  "	BEGIN " & vbCrLf &
                  "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf &
                  "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf &
                  "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1 AND CODCOMPROBANTE = " & codComprobante & " AND NROTIMBRADO = @P_TIMBRADO AND ISNULL(SERIE,'') = @P_SERIE " & vbCrLf &
                  "		IF @EXISTE = 0 " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
                  "				SET @CONDICION = 20 " & vbCrLf &
                  "			END " & vbCrLf &
                  "		ELSE " & vbCrLf &
                  "			BEGIN " & vbCrLf &
                  "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
                  "			END " & vbCrLf &
                  "	END " & vbCrLf &
                  "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODCONDICION, CODLISTA,  PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS, NROTIMBRADO, " & vbCrLf &
                  "IMPUTAIVA,	IMPUTAIRE,	IMPUTAIRP_RSP,	NOIMPUTA, CODSUCCOBRADOR, SERIE, INICIOVALIDEZTIMBRADO) VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " &
                  codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", /*@NUMEROCOMPROBANTE1*/ @P_NUMVENTA, @NUMORDEN, '" & fechaVenta & "', @P_PORCENDESCUENTO, " & codvendedor & ", @P_TIPOVENTA, @P_COTIZACION1, " &
                  "@P_COTIZACION2, @P_MODALIDAD, @P_TOTALEXENTA, @P_TOTALGRAVADA, @P_TOTALIVA, @P_TOTALDESCUENTO, " & estado & ", GETDATE(), " &
                  tipoprecio & ", @P_DIRENVIO, @P_COMISIONPROFESIONAL, @P_CODCLIENTEPROFESIONAL, 1, " & codlista & ",@P_PROMEDIOCOMISION, null, " & vbCrLf &
                  "0, 0, @P_TIMBRADO ,@P_IVA_VENTAS, @P_IRE_VENTAS, @P_IRP_RSP_VENTAS, @P_NOIMPUTA_VENTAS, @P_SUCURSALCOB, @P_SERIE, @P_INICIOVALIDEZ ) " &
                  "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE EXISTS (SELECT 1 FROM PC WHERE PC.IP = DETPC.IP AND PC.CODSUCURSAL = DETPC.CODSUCURSAL AND PC.CODSUCURSALCOB = @P_SUCURSALCOB) AND CODCOMPROBANTE = " & codComprobante & " AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                  "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            ' NUMVENTA is filled from the caller's numVenta and NUMVENTATIMBRADO from the order
            ' number, while the NUMERO column returned is the generated number, which later feeds
            ' the audit entry. Numeric codes and fechaVenta are concatenated into the text;
            ' fechaVenta uses the default Date-to-string conversion, so the server has to accept
            ' that format inside quotes.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Text parameters turn Nothing into "" so AddWithValue always receives a string;
            ' ISNULL(SERIE,'') = @P_SERIE then matches a missing serie against a NULL column.
            cmd.Parameters.AddWithValue("@P_NUMSUCURSAL", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@P_PUNTOEXPEDICION", If(PuntoExpedicion2, ""))
            cmd.Parameters.AddWithValue("@P_TIMBRADO", If(Timbrado, ""))
            cmd.Parameters.AddWithValue("@P_SERIE", If(serie, ""))
            cmd.Parameters.AddWithValue("@P_NUMVENTA", If(numVenta, ""))
            cmd.Parameters.AddWithValue("@P_MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@P_DIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@P_INICIOVALIDEZ", If(InicioValidezTimbrado, ""))
            ' Numeric inputs go through ValorNumerico so the server receives a Decimal or NULL
            ' rather than formatted text.
            cmd.Parameters.AddWithValue("@P_SUCURSALCOB", ValorNumerico(SucursalCob))
            cmd.Parameters.AddWithValue("@P_PORCENDESCUENTO", ValorNumerico(porcendescuento))
            cmd.Parameters.AddWithValue("@P_TIPOVENTA", ValorNumerico(tipoVenta))
            cmd.Parameters.AddWithValue("@P_COTIZACION1", ValorNumerico(cotizacion1))
            cmd.Parameters.AddWithValue("@P_COTIZACION2", ValorNumerico(cotizacion2))
            cmd.Parameters.AddWithValue("@P_TOTALEXENTA", ValorNumerico(total_exenta))
            cmd.Parameters.AddWithValue("@P_TOTALGRAVADA", ValorNumerico(total_gravada))
            cmd.Parameters.AddWithValue("@P_TOTALIVA", ValorNumerico(total_iva))
            cmd.Parameters.AddWithValue("@P_TOTALDESCUENTO", ValorNumerico(total_descuento))
            cmd.Parameters.AddWithValue("@P_COMISIONPROFESIONAL", ValorNumerico(comisionprofesional))
            cmd.Parameters.AddWithValue("@P_CODCLIENTEPROFESIONAL", ValorNumerico(codClienteprofesional))
            cmd.Parameters.AddWithValue("@P_PROMEDIOCOMISION", ValorNumerico(promedioComision))
            cmd.Parameters.AddWithValue("@P_IVA_VENTAS", ValorNumerico(IVA_VENTAS))
            cmd.Parameters.AddWithValue("@P_IRE_VENTAS", ValorNumerico(IRE_VENTAS))
            cmd.Parameters.AddWithValue("@P_IRP_RSP_VENTAS", ValorNumerico(IRP_RSP_VENTAS))
            cmd.Parameters.AddWithValue("@P_NOIMPUTA_VENTAS", ValorNumerico(NOIMPUTA_VENTAS))
            ' The only result set is the final SELECT, since the variable assignments, INSERT and
            ' UPDATE yield row counts, not rows. The reader must be closed before cmd runs again,
            ' as SqlClient allows one open reader per connection by default.
            dr = cmd.ExecuteReader
            cmd.Parameters.Clear()
            If dr.HasRows = True Then
                dr.Read()
                codVentaNuevo = dr("CODIGO")
                numComprobanteNuevo = dr("NUMERO")
                dr.Close()
            End If
            Dim cantidad As String
            Dim precioventabruto As String
            Dim precioventaneto As String
            Dim precioventalista As String
            Dim costopromedio As String
            Dim ultimocosto As String
            Dim porceniva As String
            Dim pordesc As String
            Dim porcencomi As String
            Dim coddetallista As String
            Dim destallista As String

            For i = 0 To detalles.Rows.Count - 1

                ' Assigning the cell to a String converts it implicitly; a DBNull cell raises
                ' InvalidCastException here.
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventalista = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")
                costopromedio = detalles.Rows(i).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                ultimocosto = detalles.Rows(i).Item("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                porceniva = detalles.Rows(i).Item("poriva")
                porceniva = porceniva.Replace(".", "")
                porceniva = porceniva.Replace(",", ".")
                pordesc = detalles.Rows(i).Item("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                coddetallista = detalles.Rows(i).Item("Codigo")
                destallista = detalles.Rows(i).Item("Descripcion")
                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) VALUES (@P_CODPRODUCTO, " & codVentaNuevo & ", @P_CODMONEDA, @P_CANTIDAD, @P_PRECIOVENTABRUTO, @P_PRECIOVENTANETO, @P_PRECIOVENTALISTA, @P_COSTOPROMEDIO, @P_COSTOULTIMO, @P_IVA, @P_DESC, @P_PORCENCOMI, " & i & " + 1, @P_LINEAPEDIDO, " & "@P_DESCRIPCION) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_CODPRODUCTO", ValorNumerico(detalles.Rows(i).Item("Codproducto")))
                cmd.Parameters.AddWithValue("@P_CODMONEDA", ValorNumerico(detalles.Rows(i).Item("codmoneda")))
                cmd.Parameters.AddWithValue("@P_CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@P_PRECIOVENTABRUTO", ValorNumerico(precioventabruto))
                cmd.Parameters.AddWithValue("@P_PRECIOVENTANETO", ValorNumerico(precioventaneto))
                cmd.Parameters.AddWithValue("@P_PRECIOVENTALISTA", ValorNumerico(precioventalista))
                cmd.Parameters.AddWithValue("@P_COSTOPROMEDIO", ValorNumerico(costopromedio))
                cmd.Parameters.AddWithValue("@P_COSTOULTIMO", ValorNumerico(ultimocosto))
                cmd.Parameters.AddWithValue("@P_IVA", ValorNumerico(porceniva))
                cmd.Parameters.AddWithValue("@P_DESC", ValorNumerico(pordesc))
                cmd.Parameters.AddWithValue("@P_PORCENCOMI", ValorNumerico(porcencomi))
                cmd.Parameters.AddWithValue("@P_LINEAPEDIDO", ValorNumerico(detalles.Rows(i).Item("LINEAPEDIDO")))
                cmd.Parameters.AddWithValue("@P_DESCRIPCION", If(destallista, ""))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            'SE MODIFICO PARA EVITAR ERROR DE PRODUCTO DUPLICADO
            '---------------------------------------------------
            For i = 0 To detalles.Rows.Count - 1

                ' A second pass adjusts stock only after all detail lines are inserted. For each
                ' product it reads the branch's PRODUCTOSUCURSAL row: existe records whether one
                ' was found and cantidad_stock holds its quantity.
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @P_CODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_CODPRODUCTO", ValorNumerico(detalles.Rows(i).Item("CODPRODUCTO")))
                dr = cmd.ExecuteReader
                Dim existe As Integer = 0
                Dim cantidad_stock As Decimal = 0
                Try
                    ' With no matching row Read returns False and the Item access throws; the
                    ' empty Catch absorbs it, leaving existe = 0 and stock 0. If the row exists
                    ' but CANTIDAD is NULL, existe is already 1 when the Decimal assignment fails,
                    ' so stock stays 0 and the UPDATE path is taken.
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existe = 0
                    Else
                        existe = 1
                        cantidad_stock = dr.Item("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                ' This converts the raw cell, not the normalized string built below. Example:
                ' stock 5 and quantity 7 with stocknegativo "0" stops the sale; any other
                ' stocknegativo lets the stock reach -2.
                Dim cantidad_detalle As Decimal = detalles.Rows(i).Item("cantidad")
                If cantidad_detalle > cantidad_stock And stocknegativo = "0" Then
                    ' The function returns 0 without reaching Commit; the Finally block still runs
                    ' ser.Cerrar. Statements already executed in tr, including the header, all
                    ' detail lines and earlier stock changes, are not committed here.
                    codVentaNuevo = 0
                    MsgBox("El producto: " + detalles.Rows(i).Item("CODIGO") + " " + detalles.Rows(i).Item("DESCRIPCION") + " no tiene suficiente stock!!!...", vbCritical, "ADVERTENCIA !!!")
                    Exit Function
                End If

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' A missing stock row is created with CANTIDAD = -quantity, so selling 3 of a
                ' product with no branch row stores -3; an existing row is decremented in place.
                If existe = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@P_CODPRODUCTO, " & codSucursal & ", @P_CANTIDAD *-1, 0, '" & fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @P_CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @P_CODPRODUCTO"
                End If
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_CODPRODUCTO", ValorNumerico(detalles.Rows(i).Item("Codproducto")))
                cmd.Parameters.AddWithValue("@P_CANTIDAD", ValorNumerico(cantidad))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            ' Instalment rows are written only when estado is 0 and Val(modalidad) is 1; Val("1")
            ' and Val(" 1") give 1, while "" gives 0. Each row starts with SALDOCUOTA equal to
            ' IMPORTECUOTA.
            If estado = 0 And Val(modalidad) = 1 Then
                For i = 0 To detcobranza.Rows.Count - 1
                    ' importe keeps the last normalized instalment amount after the loop and is
                    ' passed to the audit call; it stays Nothing when no instalment is written.
                    importe = detcobranza.Rows(i).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codVentaNuevo & ", @P_CUOTA, " & codUsuario & ", " & "" & codEmpresa & ", @P_VENCIMIENTO, @P_IMPORTE, @P_IMPORTE, " & "GETDATE())"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@P_CUOTA", ValorNumerico(detcobranza.Rows(i).Item("cuota")))
                    ' Concatenating with "" turns a DBNull cell into an empty string, so the due
                    ' date reaches the server as text.
                    cmd.Parameters.AddWithValue("@P_VENCIMIENTO", "" & detcobranza.Rows(i).Item("vencimiento"))
                    cmd.Parameters.AddWithValue("@P_IMPORTE", ValorNumerico(importe))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            End If
            'Generar cobranza de la venta
            '----------------------------------
            If dtFormaCobro.Rows.Count > 0 Then
                'Cabecera

                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")

                ' The receipt header takes MAX(CODINGRESO)+1 inside the transaction (1 on an empty
                ' table), links itself to the sale through CAJAFACTURASCOBRADAS and returns the
                ' code, which every payment-form, cheque, card and credit-note row below uses as
                ' CODINGRESO.
                sql = ""
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf &
                    "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", /*" & numCaja & "*/1, " & codMoneda & ", @P_COTIZACION1, @P_COTIZACION2, @P_VUELTO, '" & fechaVenta & "', GETDATE(), '', /*@P_CODCOBRADOR*/5) " & vbCrLf &
                    "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codVentaNuevo & ") SELECT @CODIGO AS CODIGO "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_COTIZACION1", ValorNumerico(cotizacion1))
                cmd.Parameters.AddWithValue("@P_COTIZACION2", ValorNumerico(cotizacion2))
                cmd.Parameters.AddWithValue("@P_VUELTO", ValorNumerico(vuelto))
                dr = cmd.ExecuteReader
                cmd.Parameters.Clear()
                If dr.HasRows = True Then
                    dr.Read()
                    codCobrosNuevo = dr("CODIGO")
                    dr.Close()
                End If
                'Forma de cobro
                Dim cotizacion As String
                Dim codForCobro As Long
                Dim cotizacionCobro1 As String
                Dim cotizacionCobro2 As String
                Dim importeCobro As String

                sql = ""
                ' Each payment row is stored with its own Linea as CODFORMACOBRO; the cheque, card
                ' and credit-note rows refer back to that same Linea.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacionCobro1 = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    cotizacionCobro2 = dtFormaCobro.Rows(i).Item("Cotizacion2")
                    importeCobro = dtFormaCobro.Rows(i).Item("Importe")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    importeCobro = importeCobro.Replace(".", "")
                    importeCobro = importeCobro.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) VALUES(@P_LINEA, " & codCobrosNuevo & ", @P_CODFORCOBRO, @P_CODMONEDA, @P_COTIZACION1, @P_COTIZACION2, @P_IMPORTE)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@P_LINEA", ValorNumerico(dtFormaCobro.Rows(i).Item("Linea")))
                    cmd.Parameters.AddWithValue("@P_CODFORCOBRO", ValorNumerico(dtFormaCobro.Rows(i).Item("CodForCobro")))
                    cmd.Parameters.AddWithValue("@P_CODMONEDA", ValorNumerico(dtFormaCobro.Rows(i).Item("CodMoneda")))
                    cmd.Parameters.AddWithValue("@P_COTIZACION1", ValorNumerico(cotizacionCobro1))
                    cmd.Parameters.AddWithValue("@P_COTIZACION2", ValorNumerico(cotizacionCobro2))
                    cmd.Parameters.AddWithValue("@P_IMPORTE", ValorNumerico(importeCobro))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next

                'Cheques
                sql = ""
                Dim codFormaCobro As Integer
                Dim drFormaCobro As DataRow
                ' Rows.Find needs a primary key on dtFormaCobro whose value matches each cheque's
                ' Linea; Find returns Nothing for an unknown Linea, and the next Item access then
                ' throws. Amount, currency and rates come from that payment row, not from the
                ' cheque table.
                For i = 0 To dtCheque.Rows.Count - 1
                    codFormaCobro = dtCheque.Rows(i).Item("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(codFormaCobro)
                    cotizacionCobro1 = drFormaCobro.Item("Cotizacion1")
                    cotizacionCobro2 = drFormaCobro.Item("Cotizacion2")
                    importeCobro = drFormaCobro.Item("Importe")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    importeCobro = importeCobro.Replace(".", "")
                    importeCobro = importeCobro.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) VALUES(" & codFormaCobro & ", " & codCobrosNuevo & ", @P_CODBANCO, @P_NUMCHEQUE, @P_CODMONEDA, " & codSucursal & ", @P_CODESTADO, " & codUsuario & ", " & codEmpresa & ", @P_VENCIMIENTO, @P_IMPORTE, @P_COTIZACION1, @P_COTIZACION2, GETDATE(), @P_LIBRADOR)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@P_CODBANCO", ValorNumerico(dtCheque.Rows(i).Item("CodBanco")))
                    cmd.Parameters.AddWithValue("@P_CODMONEDA", ValorNumerico(drFormaCobro.Item("CodMoneda")))
                    cmd.Parameters.AddWithValue("@P_CODESTADO", ValorNumerico(dtCheque.Rows(i).Item("CodEstado")))
                    cmd.Parameters.AddWithValue("@P_VENCIMIENTO", "" & dtCheque.Rows(i).Item("Vencimiento"))
                    cmd.Parameters.AddWithValue("@P_IMPORTE", ValorNumerico(importeCobro))
                    cmd.Parameters.AddWithValue("@P_COTIZACION1", ValorNumerico(cotizacionCobro1))
                    cmd.Parameters.AddWithValue("@P_COTIZACION2", ValorNumerico(cotizacionCobro2))
                    ' The cheque number stays text through "" &, while card and credit-note
                    ' numbers below pass through ValorNumerico; a card number "0042" would reach
                    ' the server as 42.
                    cmd.Parameters.AddWithValue("@P_NUMCHEQUE", "" & dtCheque.Rows(i).Item("Numero"))
                    cmd.Parameters.AddWithValue("@P_LIBRADOR", "" & dtCheque.Rows(i).Item("Librador"))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next

                'Tarjetas

                sql = ""
                ' Cards follow the cheque pattern: the parent payment row found by Linea supplies
                ' amount, currency and rates, and ESTADO is written as 0.
                For i = 0 To dtTarjeta.Rows.Count - 1
                    codFormaCobro = dtTarjeta.Rows(i).Item("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(codFormaCobro)
                    cotizacionCobro1 = drFormaCobro.Item("Cotizacion1")
                    cotizacionCobro2 = drFormaCobro.Item("Cotizacion2")
                    importeCobro = drFormaCobro.Item("Importe")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    importeCobro = importeCobro.Replace(".", "")
                    importeCobro = importeCobro.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & codFormaCobro & ", " & codCobrosNuevo & ", @P_CODTARJETA, @P_NUMERO, @P_IMPORTE, " & "0, @P_CODMONEDA, @P_COTIZACION1, @P_COTIZACION2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@P_CODTARJETA", ValorNumerico(dtTarjeta.Rows(i).Item("CodTarjeta")))
                    cmd.Parameters.AddWithValue("@P_NUMERO", ValorNumerico(dtTarjeta.Rows(i).Item("Numero")))
                    cmd.Parameters.AddWithValue("@P_IMPORTE", ValorNumerico(importeCobro))
                    cmd.Parameters.AddWithValue("@P_CODMONEDA", ValorNumerico(drFormaCobro.Item("CodMoneda")))
                    cmd.Parameters.AddWithValue("@P_COTIZACION1", ValorNumerico(cotizacionCobro1))
                    cmd.Parameters.AddWithValue("@P_COTIZACION2", ValorNumerico(cotizacionCobro2))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next


                Dim codComprobanteNotaCredito As Long

                ' The value returned here becomes CODCOMPROBANTE of every credit-note row. When it
                ' is 0, the first row's CODFORCOBRO replaces it and later rows keep that value;
                ' for example 0 followed by a first row with CODFORCOBRO 7 gives 7 for all rows.
                codComprobanteNotaCredito = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", "1", codEmpresa)
                'Nota de crédito
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    codFormaCobro = dtNotaCredito.Rows(i).Item("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(codFormaCobro)
                    If codComprobanteNotaCredito = 0 Then
                        codComprobanteNotaCredito = drFormaCobro.Item("CODFORCOBRO")
                    End If
                    cotizacionCobro1 = drFormaCobro.Item("Cotizacion1")
                    cotizacionCobro2 = drFormaCobro.Item("Cotizacion2")
                    importeCobro = drFormaCobro.Item("Importe")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    importeCobro = importeCobro.Replace(".", "")
                    importeCobro = importeCobro.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & codFormaCobro & ", " & codCobrosNuevo & ", " & codComprobanteNotaCredito & ", @P_NUMERO, @P_IMPORTE, " & "0, @P_CODMONEDA, @P_COTIZACION1, @P_COTIZACION2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@P_NUMERO", ValorNumerico(dtNotaCredito.Rows(i).Item("Numero")))
                    cmd.Parameters.AddWithValue("@P_IMPORTE", ValorNumerico(importeCobro))
                    cmd.Parameters.AddWithValue("@P_CODMONEDA", ValorNumerico(drFormaCobro.Item("CodMoneda")))
                    cmd.Parameters.AddWithValue("@P_COTIZACION1", ValorNumerico(cotizacionCobro1))
                    cmd.Parameters.AddWithValue("@P_COTIZACION2", ValorNumerico(cotizacionCobro2))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next

            End If

            ' The audit entry is written before Commit and receives cmd, which is still attached
            ' to tr. Its amount argument is importe as left by the instalment loop, and its count
            ' is the number of detail rows.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                                         sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ",
                                         numComprobanteNuevo,
                                         sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
                                         cotizacion1, cotizacion2,
                                         fechaVenta, Now.ToShortDateString,
                                         "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                         importe, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Commit comes last so that the sale, stock, instalments, receipt and audit succeed or
            ' fail together.
            tr.Commit()

            Return codVentaNuevo
        Catch ex As SqlException
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                tr.Rollback("Comprobanteventas")
            Catch excep As Exception
                If tr.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & excep.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ' Runs on every exit, including the stock-shortage Exit Function and each Return, so
            ' the connection from ser.Abrir is always handed to ser.Cerrar.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Turns a value into what AddWithValue should send: Nothing, DBNull or the text "NULL" in any
    ''' case give DBNull; non-strings pass unchanged; trimmed text that parses with the invariant
    ''' culture becomes a Decimal, so "1234.56" gives 1234.56 and " -5 " gives -5; anything else,
    ''' including "", comes back as trimmed text. Thousands separators are not accepted, which is
    ''' why callers strip them first.
    ''' </summary>
    Private Shared Function ValorNumerico(ByVal valor As Object) As Object
        If valor Is Nothing OrElse valor Is DBNull.Value Then Return DBNull.Value
        If Not TypeOf valor Is String Then Return valor
        Dim texto As String = CStr(valor).Trim()
        If texto.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
        Dim numero As Decimal
        If Decimal.TryParse(texto, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, numero) Then Return numero
        Return texto
    End Function


End Class
