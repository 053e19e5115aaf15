' Records one sale and everything that hangs off it inside a single SQL transaction. It allocates
' a sale code and a free receipt number, then writes the header, the detail lines, the per-branch
' stock deductions, an optional budget link, credit installments and, when payment forms are
' given, the cash receipt with its cheques, cards and credit notes. It audits the movement and
' then commits. One SqlCommand bound to the transaction is reused for every step, with its
' parameters cleared before each one. Connection, reader and SQL text live in the fields cnn, dr
' and sql rather than in locals.
Imports BD
Imports Funcion.sentFuncion
Imports sentRangoComprobanteDetalle.sentRangoComprobanteDetalle
Imports sentAuditoria.Auditoria
Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class VentasDistribuidora
    ''' <summary>
    ''' Returns the new CODVENTA, or 0 after a SqlException, in which case mensaje_si_exploto
    ''' receives the server message. Amounts and rates arrive as text in the form "1.234,56" and are
    ''' normalized before use. Optional codes use "0" as their "no value" marker.
    ''' </summary>
    Public Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, _
                             ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, _
                             ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, _
                             ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, _
                             ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, _
                             ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
                             ByVal codruta As String, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As String, ByVal numSucursal As String, _
                             ByVal promedioComision As String, ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, ByVal Ipmaquina As String, _
                             ByVal numCaja As Long, ByVal CodTurno As String, _
                             ByVal vuelto As String, _
                             ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, _
                             ByVal IVA_VENTAS As String, ByVal IRE_VENTAS As String, ByVal IRP_RSP_VENTAS As String, ByVal NOIMPUTA_VENTAS As String, _
                             ByRef mensaje_si_exploto As String, _
                             ByVal iniciovalideztimbrado As String, ByVal serie As String, ByVal codtipotransaccion As String, ByVal codindicadorpresencia As String, _
                             Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long

        If codPedido = "0" Then
            codPedido = "NULL"
        End If

        ' Only the exact text "0" is turned into the "NULL" marker here; ValorParametroVenta later
        ' maps that marker to DBNull. A value such as "00" would pass through unchanged.
        If codruta = "0" Then
            codruta = "NULL"
        End If

        If codchofer = "0" Then
            codchofer = "NULL"
        End If

        ' Val is used here instead of an exact match, so "00", "" or any text that does not start
        ' with digits also becomes the NULL marker. For example, Val("abc") is 0.
        If Val(codtipotransaccion) = 0 Then
            codtipotransaccion = "NULL"
        End If

        If Val(codindicadorpresencia) = 0 Then
            codindicadorpresencia = "NULL"
        End If


        Dim codigo As Long
        Dim numero As String
        Dim importe As String
        Dim cmd As New SqlCommand()
        ' The connection comes from ABD.Abrir and is closed by ser.Cerrar in the Finally block,
        ' whatever the outcome.
        ser = New ABD()
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        costo_promedio = 0
        If Val(codClienteprofesional) = 0 Then
            codClienteprofesional = "NULL"
        End If

        Dim aquif As DateTime
        aquif = Date.Parse(Now, formato)
        strFecha = aquif

        ' Every statement below runs on this transaction through cmd.Transaction. The rollback
        ' uses the same name, "Comprobanteventas", so the two strings must match.
        Dim tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = tran
        ' Thousands dots are dropped and the decimal comma becomes a point, so "1.234,5" becomes
        ' "1234.5". A Nothing value becomes an empty string first.
        promedioComision = If(promedioComision, "").Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        ' The numbering counter and the duplicate check are keyed by the branch this one belongs
        ' to (CODSUCURSALPERTENECE). When that is 0, the branch itself is used. The VENTAS row
        ' itself still stores codSucursal.
        Dim codSuc As Long = sentFuncion.Validar_Tabla("isnull(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa)
        If codSuc = 0 Then
            codSuc = codSucursal
        End If
        Try
            sql = ""
            ' This single batch takes CODVENTA as MAX+1 under UPDLOCK/HOLDLOCK, so concurrent
            ' inserts wait on each other until commit. It starts the order from DETPC.ULTIMO+1, or
            ' 1 when no counter row exists. The loop builds branch + point + order padded to 7
            ' digits and, while a sale with that number already exists for the branch, timbrado
            ' and comprobante, it increments the order. For example, "001" + "002" + 45 gives
            ' "0010020000045". The batch then inserts the header, stores the order as
            ' NUMVENTATIMBRADO, saves it back to DETPC and selects the code and the number.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf _
                & "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf _
                & "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf _
                & "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf _
                & "@NUMORDEN NUMERIC(18), " & vbCrLf _
                & "@NUMSUCURSAL AS CHAR(3), " & vbCrLf _
                & "@NROTIMBRADO AS CHAR(3) " & vbCrLf _
                & "SET @NUMSUCURSAL = @pNumSucursal" & vbCrLf _
                & "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " _
                & "SET @CONDICION = 10 " & vbCrLf _
                & "SET @NROTIMBRADO = @pIpMaquina " & vbCrLf _
                & "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf _
                & "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf _
                & "AND D.CODSUCURSAL = " & codSuc & " " & vbCrLf _
                & "AND D.IP = @pCodigoIp " & vbCrLf _
                & "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf _
                & "IF @NUMORDEN IS NULL SET @NUMORDEN = 1 " & vbCrLf _
                & "WHILE @CONDICION = 10 " & vbCrLf _
                & "	BEGIN " & vbCrLf _
                & "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf _
                & "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf _
                & "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf _
                & "       AND CODSUCURSAL = " & codSuc & " " & vbCrLf _
                & "       AND NROTIMBRADO = @pNroTimbrado " & vbCrLf _
                & "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf _
                & "		IF @EXISTE = 0 " & vbCrLf _
                & "			BEGIN " & vbCrLf _
                & "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf _
                & "				SET @CONDICION = 20 " & vbCrLf _
                & "			END " & vbCrLf _
                & "		ELSE " & vbCrLf _
                & "			BEGIN " & vbCrLf _
                & "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf _
                & "			END " & vbCrLf _
                & "	END " & vbCrLf _
                & "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, " & vbCrLf _
                & " PROMEDIOCOMISION, /*CODPEDIDO,*/ ENTREGADO, CUOTAS, NUMCAJA, CODTURNO,NROTIMBRADO, TIPOMOVVENTA, " & vbCrLf _
                & "                    IMPUTAIVA,	IMPUTAIRE,	IMPUTAIRP_RSP,	NOIMPUTA, SERIE, INICIOVALIDEZTIMBRADO,CODINDICADORPRESENCIA,CODTIPOTRANSACCION) " _
                & " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " _
                & "" & codComprobante & ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', @pPorcenDescuento, " & codvendedor & ", @pTipoVenta, @pCotizacion1, @pCotizacion2, " _
                & "@pModalidad, @pTotalExenta, @pTotalGravada, @pTotalIva, @pTotalDescuento, " & estado & ", GETDATE(), " & tipoprecio & ", @pDirEnvio, " _
                & "@pComisionProfesional, @pCodClienteProfesional, @pCodRuta, " & codcondicion & ", " & codlista & ", @pCodChofer, " _
                & "@pPromedioComision,/* CODPEDIDO,*/ " & entregado & ", @pCuotas, " & numCaja & ", @pCodTurno, @pNroTimbrado,0, @pIvaVentas, @pIreVentas" _
                & ", @pIrpRspVentas, @pNoImputaVentas, @pSerie, @pInicioValidezTimbrado, @pCodIndicadorPresencia, @pCodTipoTransaccion) " _
                & "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @pCodigoIp AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSuc & " AND CODCOMPROBANTE = " & codCompro & " " _
                & "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' Most numeric values are bound as strings and left to SQL Server's implicit
            ' conversion to the column types. That is why they must already be in point-decimal
            ' form.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumSucursal", numSucursalPertenece)
            cmd.Parameters.AddWithValue("@pIpMaquina", Ipmaquina)
            cmd.Parameters.AddWithValue("@pCodigoIp", codigo_ip)
            cmd.Parameters.AddWithValue("@pNroTimbrado", NroTimbrado)
            cmd.Parameters.AddWithValue("@pPorcenDescuento", porcendescuento)
            cmd.Parameters.AddWithValue("@pTipoVenta", tipoVenta)
            cmd.Parameters.AddWithValue("@pCotizacion1", cotizacion1)
            cmd.Parameters.AddWithValue("@pCotizacion2", cotizacion2)
            cmd.Parameters.AddWithValue("@pModalidad", modalidad)
            cmd.Parameters.AddWithValue("@pTotalExenta", total_exenta)
            cmd.Parameters.AddWithValue("@pTotalGravada", total_gravada)
            cmd.Parameters.AddWithValue("@pTotalIva", total_iva)
            cmd.Parameters.AddWithValue("@pTotalDescuento", total_descuento)
            cmd.Parameters.AddWithValue("@pDirEnvio", direnvio)
            cmd.Parameters.AddWithValue("@pComisionProfesional", comisionprofesional)
            ' These go through ValorParametroVenta so that the "NULL" markers set above become
            ' database NULLs instead of the literal text.
            cmd.Parameters.AddWithValue("@pCodClienteProfesional", ValorParametroVenta(codClienteprofesional))
            cmd.Parameters.AddWithValue("@pCodRuta", ValorParametroVenta(codruta))
            cmd.Parameters.AddWithValue("@pCodChofer", ValorParametroVenta(codchofer))
            cmd.Parameters.AddWithValue("@pPromedioComision", promedioComision)
            cmd.Parameters.AddWithValue("@pCuotas", cuotas)
            cmd.Parameters.AddWithValue("@pCodTurno", CodTurno)
            cmd.Parameters.AddWithValue("@pIvaVentas", IVA_VENTAS)
            cmd.Parameters.AddWithValue("@pIreVentas", IRE_VENTAS)
            cmd.Parameters.AddWithValue("@pIrpRspVentas", IRP_RSP_VENTAS)
            cmd.Parameters.AddWithValue("@pNoImputaVentas", NOIMPUTA_VENTAS)
            ' An empty series is stored as NULL instead of an empty string.
            cmd.Parameters.AddWithValue("@pSerie", If(serie = "", CObj(DBNull.Value), serie))
            cmd.Parameters.AddWithValue("@pInicioValidezTimbrado", iniciovalideztimbrado)
            cmd.Parameters.AddWithValue("@pCodIndicadorPresencia", ValorParametroVenta(codindicadorpresencia))
            cmd.Parameters.AddWithValue("@pCodTipoTransaccion", ValorParametroVenta(codtipotransaccion))
            ' The batch ends with one SELECT, so a successful run yields one row. codigo and
            ' numero feed every later insert and the audit.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codigo = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If

            Dim i As Integer
            Dim preciobruto As String
            Dim precioneto As String
            Dim preciolista As String
            Dim cant As String
            Dim costopromedio As String
            Dim ultimocosto As String
            Dim iva As String
            Dim porcendesc As String
            Dim porcencomi As String
            Dim codprod As String
            Dim existe As Integer
            Dim cantidad_existente_producto As Decimal
            Dim descripcionItem As String

            ' First pass: each row of detalles becomes a VENTASDETALLE line. Every numeric text
            ' loses its thousands dots and turns its comma into a point, so "1.500,25" becomes
            ' "1500.25". LINEANUMERO is i + 1, so lines are numbered from 1 in table order.
            For i = 0 To detalles.Rows.Count - 1
                cant = detalles.Rows(i).Item("cantidad")
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")
                preciobruto = detalles.Rows(i).Item("precioventabruto")
                preciobruto = preciobruto.Replace(".", "")
                preciobruto = preciobruto.Replace(",", ".")
                precioneto = detalles.Rows(i).Item("precioventaneto")
                precioneto = precioneto.Replace(".", "")
                precioneto = precioneto.Replace(",", ".")
                preciolista = detalles.Rows(i).Item("precioventalista")
                preciolista = preciolista.Replace(".", "")
                preciolista = preciolista.Replace(",", ".")
                costopromedio = detalles.Rows(i).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                ultimocosto = detalles.Rows(i).Item("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                iva = detalles.Rows(i).Item("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")
                porcendesc = detalles.Rows(i).Item("pordesc")
                porcendesc = porcendesc.Replace(".", "")
                porcendesc = porcendesc.Replace(",", ".")
                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                codprod = detalles.Rows(i).Item("Codigo")
                descripcionItem = detalles.Rows(i).Item("Descripcion")
                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) VALUES (@pCodProducto, " & codigo & ", @pCodMoneda, @pCantidad, @pPrecioBruto, @pPrecioNeto, @pPrecioLista, @pCostoPromedio, @pUltimoCosto, @pIva, @pDesc, @pPorcenComi, " & i & " + 1, @pLineaPedido, @pDescripcion) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' The product key is read from the Codproducto column; the Codigo column read
                ' above does not feed this insert.
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@pCodMoneda", detalles.Rows(i).Item("codmoneda"))
                cmd.Parameters.AddWithValue("@pCantidad", cant)
                cmd.Parameters.AddWithValue("@pPrecioBruto", preciobruto)
                cmd.Parameters.AddWithValue("@pPrecioNeto", precioneto)
                cmd.Parameters.AddWithValue("@pPrecioLista", preciolista)
                cmd.Parameters.AddWithValue("@pCostoPromedio", costopromedio)
                cmd.Parameters.AddWithValue("@pUltimoCosto", ultimocosto)
                cmd.Parameters.AddWithValue("@pIva", iva)
                cmd.Parameters.AddWithValue("@pDesc", porcendesc)
                cmd.Parameters.AddWithValue("@pPorcenComi", porcencomi)
                cmd.Parameters.AddWithValue("@pLineaPedido", detalles.Rows(i).Item("LINEAPEDIDO"))
                cmd.Parameters.AddWithValue("@pDescripcion", descripcionItem)
                cmd.ExecuteNonQuery()
            Next

            ' Second pass, done after all lines are inserted: it adjusts stock in PRODUCTOSUCURSAL
            ' for the selling branch (codSucursal, not codSuc). If the same product appears twice,
            ' the second row sees the stock row the first one created or updated, because both run
            ' in the same transaction.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCodProducto"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("CODPRODUCTO"))
                dr = cmd.ExecuteReader()
                existe = 0
                cantidad_existente_producto = 0
                ' When no stock row exists, dr.Read finds nothing and reading dr("existe") throws.
                ' The empty Catch swallows that, so existe stays 0 and the insert branch below is
                ' taken.
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        existe = 0
                    Else
                        existe = 1
                        cantidad_existente_producto = dr("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                cant = detalles.Rows(i).Item("cantidad")
                cant = cant.Replace(".", "")
                cant = cant.Replace(",", ".")
                ' A missing stock row is created with the sold quantity negated. Selling 3 units
                ' with no row gives CANTIDAD = -3 and STOCKINICIAL = 0. An existing row with 10
                ' drops to 7.
                If existe = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@pCodProducto, " & codSucursal & ", @pCantidad *-1, 0, '" & fechaVenta & "', GETDATE())"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCantidad WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCodProducto"
                End If
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                ' The quantity is parsed with the invariant culture because it is now in
                ' point-decimal form. "2.5" becomes 2.5 regardless of the machine's regional
                ' settings.
                cmd.Parameters.AddWithValue("@pCantidad", Decimal.Parse(cant, CultureInfo.InvariantCulture))
                cmd.ExecuteNonQuery()
            Next

            ' When a budget code is given, the budget is marked with the new sale's code so it
            ' links to this sale.
            If Val(codpresupuesto) > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTA = " & codigo & " " & vbNewLine _
                    & "WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.ExecuteNonQuery()
            End If

            ' Installments are written only for state 0 with a modality whose numeric value is 1.
            ' Each detcobranza row becomes one FACTURACOBRAR row.
            If estado = 0 And Val(modalidad) = 1 Then

                For i = 0 To detcobranza.Rows.Count - 1
                    importe = detcobranza.Rows(i).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    ' IMPORTECUOTA and SALDOCUOTA get the same amount, so every installment starts
                    ' fully unpaid.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codigo & ", @pCuota, " & codUsuario & ", " & "" & codEmpresa & ", @pVencimiento, @pImporte, @pImporte, " & "GETDATE())"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCuota", detcobranza.Rows(i).Item("cuota"))
                    cmd.Parameters.AddWithValue("@pVencimiento", detcobranza.Rows(i).Item("vencimiento"))
                    cmd.Parameters.AddWithValue("@pImporte", importe)
                    cmd.ExecuteNonQuery()
                Next

            End If

            ' A cash receipt is recorded only when payment forms are supplied. Cheques, cards and
            ' credit notes are processed only inside this block.
            If dtFormaCobro.Rows.Count > 0 Then
                Dim codigoingreso As Long
                Dim linea As Integer
                Dim rowFormaCobro As DataRow
                Dim cot1 As String
                Dim cot2 As String
                Dim imp As String

                ' The change amount gets the same dot/comma normalization as the other amounts
                ' before it is bound.
                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")
                sql = ""
                ' CODINGRESO is allocated as MAX+1 under UPDLOCK/HOLDLOCK, in the same way as
                ' CODVENTA. The same batch links the receipt to the sale through
                ' CAJAFACTURASCOBRADAS and returns the code, which every payment detail below
                ' references.
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK))" & vbNewLine _
                & "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION,CODTURNO) VALUES(" _
                & "@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", @pCotizacion1, @pCotizacion2, @pVuelto, '" & fechaVenta & "', GETDATE(), '',@pCodTurno) " & vbNewLine _
                & "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codigo & ") " _
                & "SELECT @CODIGO AS CODIGO "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCotizacion1", cotizacion1)
                cmd.Parameters.AddWithValue("@pCotizacion2", cotizacion2)
                cmd.Parameters.AddWithValue("@pVuelto", vuelto)
                cmd.Parameters.AddWithValue("@pCodTurno", CodTurno)
                dr = cmd.ExecuteReader()
                If dr.HasRows Then
                    dr.Read()
                    codigoingreso = dr("CODIGO")
                    dr.Close()
                End If

                sql = ""
                ' Each payment form is stored with its own Linea as CODFORMACOBRO. The cheque,
                ' card and credit-note loops rely on that same Linea to refer back to the matching
                ' form.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cot1 = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    cot2 = dtFormaCobro.Rows(i).Item("Cotizacion2")
                    imp = dtFormaCobro.Rows(i).Item("Importe")
                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    imp = imp.Replace(".", "")
                    imp = imp.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) VALUES(@pLinea, " & codigoingreso & ", @pCodForCobro, @pCodMoneda, @pCot1, @pCot2, @pImporte)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pLinea", dtFormaCobro.Rows(i).Item("Linea"))
                    cmd.Parameters.AddWithValue("@pCodForCobro", dtFormaCobro.Rows(i).Item("CodForCobro"))
                    cmd.Parameters.AddWithValue("@pCodMoneda", dtFormaCobro.Rows(i).Item("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCot1", cot1)
                    cmd.Parameters.AddWithValue("@pCot2", cot2)
                    cmd.Parameters.AddWithValue("@pImporte", imp)
                    cmd.ExecuteNonQuery()
                Next

                sql = ""
                ' Cheque rows carry only the bank data. Amount, rates and currency come from the
                ' payment form row found by Linea. Rows.Find needs a primary key on dtFormaCobro,
                ' and a matching row must exist for every cheque.
                For i = 0 To dtCheque.Rows.Count - 1
                    linea = dtCheque.Rows(i).Item("Linea")
                    rowFormaCobro = dtFormaCobro.Rows.Find(linea)
                    cot1 = rowFormaCobro.Item("Cotizacion1")
                    cot2 = rowFormaCobro.Item("Cotizacion2")
                    imp = rowFormaCobro.Item("Importe")
                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    imp = imp.Replace(".", "")
                    imp = imp.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) VALUES(" & linea & ", " & codigoingreso & ", @pCodBanco, @pNumCheque, @pCodMoneda, " & codSucursal & ", @pCodEstado, " & codUsuario & ", " & codEmpresa & ", @pVencimiento, @pImporte, @pCot1, @pCot2, GETDATE(), @pLibrador)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCodBanco", dtCheque.Rows(i).Item("CodBanco"))
                    ' The cheque number and the drawer are bound as text through ToString,
                    ' whatever type the DataTable columns hold.
                    cmd.Parameters.AddWithValue("@pNumCheque", dtCheque.Rows(i).Item("Numero").ToString())
                    cmd.Parameters.AddWithValue("@pCodMoneda", rowFormaCobro.Item("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCodEstado", dtCheque.Rows(i).Item("CodEstado"))
                    cmd.Parameters.AddWithValue("@pVencimiento", dtCheque.Rows(i).Item("Vencimiento"))
                    cmd.Parameters.AddWithValue("@pImporte", imp)
                    cmd.Parameters.AddWithValue("@pCot1", cot1)
                    cmd.Parameters.AddWithValue("@pCot2", cot2)
                    cmd.Parameters.AddWithValue("@pLibrador", dtCheque.Rows(i).Item("Librador").ToString())
                    cmd.ExecuteNonQuery()
                Next

                sql = ""
                ' Cards follow the same pattern as cheques: Linea locates the payment form that
                ' supplies the amount, rates and currency. Each card is stored with ESTADO 0.
                For i = 0 To dtTarjeta.Rows.Count - 1
                    linea = dtTarjeta.Rows(i).Item("Linea")
                    rowFormaCobro = dtFormaCobro.Rows.Find(linea)
                    cot1 = rowFormaCobro.Item("Cotizacion1")
                    cot2 = rowFormaCobro.Item("Cotizacion2")
                    imp = rowFormaCobro.Item("Importe")
                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    imp = imp.Replace(".", "")
                    imp = imp.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & linea & ", " & codigoingreso & ", @pCodTarjeta, @pNumTarjeta, @pImporte, 0, @pCodMoneda, @pCot1, @pCot2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCodTarjeta", dtTarjeta.Rows(i).Item("CodTarjeta"))
                    cmd.Parameters.AddWithValue("@pNumTarjeta", dtTarjeta.Rows(i).Item("Numero"))
                    cmd.Parameters.AddWithValue("@pImporte", imp)
                    cmd.Parameters.AddWithValue("@pCodMoneda", rowFormaCobro.Item("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCot1", cot1)
                    cmd.Parameters.AddWithValue("@pCot2", cot2)
                    cmd.ExecuteNonQuery()
                Next

                Dim codcomprobantenota As Long
                ' The credit-note comprobante code is looked up as the TIPOCOMPROBANTE row whose
                ' NCREDITO is 1. If that lookup returns 0, the first note's CODFORCOBRO is used
                ' instead. Because the value is then nonzero, it is kept for every later note.
                codcomprobantenota = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    linea = dtNotaCredito.Rows(i).Item("Linea")
                    rowFormaCobro = dtFormaCobro.Rows.Find(linea)
                    If codcomprobantenota = 0 Then
                        codcomprobantenota = rowFormaCobro.Item("CODFORCOBRO")
                    End If
                    cot1 = rowFormaCobro.Item("Cotizacion1")
                    cot2 = rowFormaCobro.Item("Cotizacion2")
                    imp = rowFormaCobro.Item("Importe")
                    cot1 = cot1.Replace(".", "")
                    cot1 = cot1.Replace(",", ".")
                    cot2 = cot2.Replace(".", "")
                    cot2 = cot2.Replace(",", ".")
                    imp = imp.Replace(".", "")
                    imp = imp.Replace(",", ".")
                    sql = ""
                    ' Notes are stored with ESTADO 0, and their amount comes from the payment form
                    ' row, not from dtNotaCredito.
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & linea & ", " & codigoingreso & ", " & codcomprobantenota & ", @pNumNotaCredito, @pImporte, 0, @pCodMoneda, @pCot1, @pCot2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pNumNotaCredito", dtNotaCredito.Rows(i).Item("Numero"))
                    cmd.Parameters.AddWithValue("@pImporte", imp)
                    cmd.Parameters.AddWithValue("@pCodMoneda", rowFormaCobro.Item("CodMoneda"))
                    cmd.Parameters.AddWithValue("@pCot1", cot1)
                    cmd.Parameters.AddWithValue("@pCot2", cot2)
                    cmd.ExecuteNonQuery()
                Next
            End If

            ' The audit call receives cmd, which still carries the open transaction. The amount
            ' passed is importe, which holds the last installment written; it stays Nothing when
            ' no installments were written. The line count passed is the number of detail rows.
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, _
                                     "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), importe, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' The commit happens only after every insert and the audit have succeeded. The
            ' function then returns the sale code.
            tran.Commit()
            insertar = codigo
        Catch ex As SqlException
            mensaje_si_exploto = ex.Message
            ' If the rollback itself fails, that error is swallowed. In every path through this
            ' handler the result is 0.
            Try
                tran.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If Not tran.Connection Is Nothing Then
                    insertar = 0
                End If
            End Try
            insertar = 0
        Finally
            ' The connection is closed here on success and on failure alike.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Converts the "NULL" marker used by insertar into DBNull.Value for a parameter. Any other
    ''' text is returned unchanged.
    ''' </summary>
    Private Shared Function ValorParametroVenta(ByVal valor As String) As Object
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

End Class
