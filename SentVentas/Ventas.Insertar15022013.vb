' Records a complete sale inside one SQL Server transaction. It numbers and inserts the sale
' header, inserts its lines, lowers branch stock, and optionally creates receivable installments
' and links a quotation. It then records the cash intake with its payment forms, cheques, cards
' and credit notes, and writes an audit entry before committing. Every statement runs through the
' single SqlCommand comm bound to trx, so each step clears and refills its parameters before
' setting CommandText. The header batch returns the sale key used as CODVENTA below, and the cash
' batch returns the intake key used as CODINGRESO by all payment rows.
Imports BD
Imports System.Data.SqlClient
Imports Funcion
Imports SentRangoComprobanteDetalle
Imports SentAuditoria

Partial Public Class Ventas
    ''' <summary>
    ''' Returns the new CODVENTA after a commit, or 0 when a SqlException forces a rollback or a
    ''' line lacks stock. Numeric arguments arrive as strings in the "1.234,56" style. The default
    ''' codPedido "0" means no order. When dtFormaCobro has no rows, none of dtCheque, dtTarjeta or
    ''' dtNotaCredito is read.
    ''' </summary>
    Function insertar_15022013(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                               ByVal codSucursal As Integer, ByVal codCliente As Long, _
                               ByVal codComprobante As Integer, ByVal numVenta As String, _
                               ByVal fechaVenta As Date, ByVal cotizacion1 As String, _
                               ByVal cotizacion2 As String, ByVal total_exenta As String, _
                               ByVal total_gravada As String, ByVal total_iva As String, _
                               ByVal total_descuento As String, ByVal porcendescuento As String, _
                               ByVal codvendedor As Integer, ByVal estado As Integer, _
                               ByVal tipoVenta As String, ByVal detalles As DataTable, _
                               ByVal detcobranza As DataTable, ByVal modalidad As String, _
                               ByVal codigo_ip As String, ByVal tipoprecio As Integer, _
                               ByVal direnvio As String, ByVal codigo_ip2 As String, _
                               ByVal codCompro As Integer, _
                               ByVal comisionprofesional As String, _
                               ByVal codClienteprofesional As String, _
                               ByVal codruta As Long, ByVal codcondicion As Long, _
                               ByVal codlista As Long, ByVal codchofer As Long, _
                               ByVal numSucursal As String, ByVal promedioComision As String, _
                               ByVal numSucursalPertenece As String, ByVal NroTimbrado As String, ByVal numCaja As Long, ByVal vuelto As String, _
                               ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, _
                               ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, _
                               Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, _
                               Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long

        ' ValorNumericoSql later maps the literal "NULL" to DBNull, so the default order value is
        ' stored as a database NULL in VENTAS.CODPEDIDO.
        If codPedido = "0" Then
            codPedido = "NULL"
        End If

        Dim comm As New SqlCommand
        ' The connection returned by ser.Abrir must already be open, since BeginTransaction is
        ' called on it directly; ser.Cerrar releases it in the Finally block.
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir

        costo_promedio = 0

        Dim _fechaAct As Date

        _fechaAct = Date.Parse(Now, formato)
        strFecha = CStr(_fechaAct)
        Dim trx As SqlClient.SqlTransaction

        ' The transaction is named "Comprobanteventas", and the Catch block passes the same name
        ' to Rollback. Every statement below must carry trx, which is why comm is the only command
        ' used.
        trx = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        comm.Connection = cnn
        comm.Transaction = trx


        Try
            ' When codClienteprofesional compares equal to zero it becomes "NULL", which
            ' ValorNumericoSql turns into DBNull for CODCLIENTEPROFESIONAL.
            If codClienteprofesional = 0 Then
                codClienteprofesional = "NULL"
            End If
            ' promedioComision is converted here, at the start of the Try, from "1.234,56" style
            ' to "1234.56" style.
            promedioComision = promedioComision.Replace(".", "")
            promedioComision = promedioComision.Replace(",", ".")
            Dim preciocompra As String
            Dim precioventabruto As String
            Dim precioventaneto As String
            Dim precioventa_lista As String
            Dim preciocosto_promedio As String
            Dim preciocosto_ultimo As String
            Dim cantidadVenta As String
            Dim iva As String
            Dim descuento As String
            Dim porcencomi As String
            Dim codigo As String
            Dim descripcion As String
            Dim codventa As Long
            Dim numerocompro As String
            Dim i As Integer
            Dim cobranza As String
            Dim ban As Integer
            Dim lineacodigo As Integer
            Dim fila As DataRow
            Dim codCobrar As Long
            Dim codCaja As Long
            Dim _vuelto As String
            ' Text and decimal header values are bound as parameters, while Long and Integer codes
            ' such as codEmpresa and codSucursal are concatenated into the SQL text.
            comm.Parameters.Clear()
            comm.Parameters.AddWithValue("@P_NUMSUCURSAL", If(numSucursalPertenece, ""))
            comm.Parameters.AddWithValue("@P_NROTIMBRADO", If(NroTimbrado, ""))
            comm.Parameters.AddWithValue("@P_IP", If(codigo_ip, ""))
            comm.Parameters.AddWithValue("@P_MODALIDAD", If(modalidad, ""))
            comm.Parameters.AddWithValue("@P_DIRENVIO", If(direnvio, ""))
            comm.Parameters.AddWithValue("@P_FECHAVENTA", fechaVenta)
            comm.Parameters.AddWithValue("@P_PORCENDESCUENTO", ValorNumericoSql(porcendescuento))
            comm.Parameters.AddWithValue("@P_TIPOVENTA", ValorNumericoSql(tipoVenta))
            comm.Parameters.AddWithValue("@P_COTIZACION1", ValorNumericoSql(cotizacion1))
            comm.Parameters.AddWithValue("@P_COTIZACION2", ValorNumericoSql(cotizacion2))
            comm.Parameters.AddWithValue("@P_TOTALEXENTA", ValorNumericoSql(total_exenta))
            comm.Parameters.AddWithValue("@P_TOTALGRAVADA", ValorNumericoSql(total_gravada))
            comm.Parameters.AddWithValue("@P_TOTALIVA", ValorNumericoSql(total_iva))
            comm.Parameters.AddWithValue("@P_TOTALDESCUENTO", ValorNumericoSql(total_descuento))
            comm.Parameters.AddWithValue("@P_COMISIONPROFESIONAL", ValorNumericoSql(comisionprofesional))
            comm.Parameters.AddWithValue("@P_CODCLIENTEPROFESIONAL", ValorNumericoSql(codClienteprofesional))
            comm.Parameters.AddWithValue("@P_PROMEDIOCOMISION", ValorNumericoSql(promedioComision))
            comm.Parameters.AddWithValue("@P_CODPEDIDO", ValorNumericoSql(codPedido))
            comm.Parameters.AddWithValue("@P_CUOTAS", ValorNumericoSql(cuotas))
            ' Example: @P_NUMSUCURSAL "001", @P_NROTIMBRADO "002" and DETPC.ULTIMO 44 give
            ' NUMORDEN 45. LEN gives 2, so REPLICATE adds five zeros and NUMVENTA becomes
            ' "0010020000045"; if that number already exists, 46 is tried next. Both variables are
            ' CHAR(3), so longer inputs are cut to three characters.
            sql = ""
            ' CODVENTA is MAX+1 read with UPDLOCK and HOLDLOCK, so the lock is held until the
            ' transaction ends and a concurrent sale waits instead of taking the same key.
            ' NUMORDEN starts at DETPC.ULTIMO+1 for this company, branch, IP and codCompro, or at
            ' 1 when no DETPC row exists. The loop then raises it until no VENTAS row of this
            ' branch and codComprobante has the built number. Finally, ULTIMO is set to the number
            ' used.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbNewLine & _
            "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbNewLine & _
            "@NUMEROCOMPROBANTE VARCHAR(20), " & vbNewLine & _
            "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbNewLine & _
            "@NUMORDEN NUMERIC(18), " & vbNewLine & _
            "@NUMSUCURSAL AS CHAR(3), " & vbNewLine & _
            "@NROTIMBRADO AS CHAR(3) " & vbNewLine & _
            "SET @NUMSUCURSAL = @P_NUMSUCURSAL" & vbNewLine & _
            "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK))" & _
            " SET @CONDICION = 10 " & vbNewLine & _
            "SET @NROTIMBRADO = @P_NROTIMBRADO " & vbNewLine & _
            "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbNewLine & _
            "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbNewLine & _
            "AND D.CODSUCURSAL = " & codSucursal & " " & vbNewLine & _
            "AND D.IP = @P_IP " & vbNewLine & _
            "AND D.CODCOMPROBANTE = " & codCompro & "), 1) " & vbNewLine & _
            "WHILE @CONDICION = 10 " & vbNewLine & _
            "	BEGIN " & vbNewLine & _
            "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + " & _
            "REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbNewLine & _
            "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbNewLine & _
            "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1 " & _
            " " & vbNewLine & _
            "       AND CODSUCURSAL = " & codSucursal & " " & vbNewLine & _
            "       AND CODCOMPROBANTE = " & codComprobante & " " & vbNewLine & _
            "		IF @EXISTE = 0 " & vbNewLine & _
            "			BEGIN " & vbNewLine & _
            "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbNewLine & _
            "				SET @CONDICION = 20 " & vbNewLine & _
            "			END " & vbNewLine & _
            "		ELSE " & vbNewLine & _
            "			BEGIN " & vbNewLine & _
            "				SET @NUMORDEN = @NUMORDEN + 1 " & vbNewLine & _
            "			END " & vbNewLine & _
            "	END " & vbNewLine & _
            "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, " & _
            "CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, " & _
            "PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, " & _
            "MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO," & _
            " FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL," & _
            " CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION, CODPEDIDO, " & _
            "ENTREGADO, CUOTAS) " & _
            " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & _
            codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & _
            ", @NUMEROCOMPROBANTE1, @NUMORDEN, @P_FECHAVENTA, @P_PORCENDESCUENTO" & _
            ", " & codvendedor & ", @P_TIPOVENTA, @P_COTIZACION1, " & _
            "@P_COTIZACION2, @P_MODALIDAD, @P_TOTALEXENTA, " & _
            "@P_TOTALGRAVADA, @P_TOTALIVA, @P_TOTALDESCUENTO, " & _
            estado & ", GETDATE(), " & tipoprecio & ", @P_DIRENVIO, " & _
            "@P_COMISIONPROFESIONAL, @P_CODCLIENTEPROFESIONAL, " & codruta & ", " & _
            codcondicion & ", " & codlista & ", " & codchofer & ", @P_PROMEDIOCOMISION, " & _
            "@P_CODPEDIDO, " & entregado & ", @P_CUOTAS) " & _
            "UPDATE DETPC SET ULTIMO =  @NUMORDEN WHERE IP = @P_IP " & _
            "AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & _
            " AND CODCOMPROBANTE = " & codCompro & " SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            ' The batch ends by selecting CODIGO and NUMERO. codventa feeds every later insert and
            ' numerocompro feeds the audit entry, while VENTAS.NUMVENTATIMBRADO receives the bare
            ' order number.
            comm.CommandText = sql
            dr = comm.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codventa = dr("CODIGO")
                numerocompro = dr("NUMERO")
                dr.Close()
            End If
            ' First pass: one VENTASDETALLE row per detail row, all keyed by the codventa just
            ' read.
            For i = 0 To detalles.Rows.Count - 1
                cantidadVenta = detalles.Rows(i).Item("cantidad")
                ' Locale numbers are normalised by dropping the thousands dots and turning the
                ' decimal comma into a dot: "1.234,50" becomes "1234.50", which ValorNumericoSql
                ' parses as the Decimal 1234.50.
                cantidadVenta = cantidadVenta.Replace(".", "")
                cantidadVenta = cantidadVenta.Replace(",", ".")
                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventa_lista = detalles.Rows(i).Item("precioventalista")
                precioventa_lista = precioventa_lista.Replace(".", "")
                precioventa_lista = precioventa_lista.Replace(",", ".")
                preciocosto_promedio = detalles.Rows(i).Item("costopromedio")
                preciocosto_promedio = preciocosto_promedio.Replace(".", "")
                preciocosto_promedio = preciocosto_promedio.Replace(",", ".")
                preciocosto_ultimo = detalles.Rows(i).Item("ultimocosto")
                preciocosto_ultimo = preciocosto_ultimo.Replace(".", "")
                preciocosto_ultimo = preciocosto_ultimo.Replace(",", ".")

                iva = detalles.Rows(i).Item("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                descuento = detalles.Rows(i).Item("pordesc")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")

                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")

                codigo = detalles.Rows(i).Item("Codigo")
                descripcion = detalles.Rows(i).Item("Descripcion")

                ' The shared command still holds the previous statement's parameters, so they are
                ' cleared and only this line's values are bound.
                comm.Parameters.Clear()
                comm.Parameters.AddWithValue("@P_DESCRIPCION", descripcion)
                comm.Parameters.AddWithValue("@P_CODPRODUCTO", ValorNumericoSql(detalles.Rows(i).Item("Codproducto")))
                comm.Parameters.AddWithValue("@P_CODMONEDA", ValorNumericoSql(detalles.Rows(i).Item("codmoneda")))
                comm.Parameters.AddWithValue("@P_CANTIDAD", ValorNumericoSql(cantidadVenta))
                comm.Parameters.AddWithValue("@P_PRECIOVENTABRUTO", ValorNumericoSql(precioventabruto))
                comm.Parameters.AddWithValue("@P_PRECIOVENTANETO", ValorNumericoSql(precioventaneto))
                comm.Parameters.AddWithValue("@P_PRECIOVENTALISTA", ValorNumericoSql(precioventa_lista))
                comm.Parameters.AddWithValue("@P_COSTOPROMEDIO", ValorNumericoSql(preciocosto_promedio))
                comm.Parameters.AddWithValue("@P_COSTOULTIMO", ValorNumericoSql(preciocosto_ultimo))
                comm.Parameters.AddWithValue("@P_IVA", ValorNumericoSql(iva))
                comm.Parameters.AddWithValue("@P_DESC", ValorNumericoSql(descuento))
                comm.Parameters.AddWithValue("@P_PORCENCOMI", ValorNumericoSql(porcencomi))
                comm.Parameters.AddWithValue("@P_LINEAPEDIDO", ValorNumericoSql(detalles.Rows(i).Item("LINEAPEDIDO")))
                sql = ""
                ' LINEANUMERO is written as the text i + 1, which SQL Server evaluates: the first
                ' detail row gives 0 + 1 = 1, so lines are numbered from 1 in DataTable order.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " & _
                "CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, " & _
                "COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) " & _
                "VALUES (@P_CODPRODUCTO, " & _
                codventa & ", " & "" & _
                "@P_CODMONEDA, " & "" & _
                "@P_CANTIDAD, " & "" & _
                "@P_PRECIOVENTABRUTO, " & "" & _
                "@P_PRECIOVENTANETO, " & "" & _
                "@P_PRECIOVENTALISTA, " & "" & _
                "@P_COSTOPROMEDIO, " & "" & _
                "@P_COSTOULTIMO, " & "" & _
                "@P_IVA, " & "" & _
                "@P_DESC, " & "" & _
                "@P_PORCENCOMI, " & i & " + 1, @P_LINEAPEDIDO, " & _
                "@P_DESCRIPCION) "

                comm.CommandText = sql
                comm.ExecuteNonQuery()
            Next
            ' Second pass, run after all lines are inserted, checks and then lowers
            ' PRODUCTOSUCURSAL stock for each line in codSucursal.
            For i = 0 To detalles.Rows.Count - 1
                'Obtenemos la existencia del producto
                comm.Parameters.Clear()
                comm.Parameters.AddWithValue("@P_CODPRODUCTO", ValorNumericoSql(detalles.Rows(i).Item("CODPRODUCTO")))
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM " & _
                "PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & _
                " AND CODPRODUCTO = @P_CODPRODUCTO"
                comm.CommandText = sql
                dr = comm.ExecuteReader
                ban = 0
                Dim _cantStockItem As Decimal = 0
                ' If the product has no row in this branch, dr.Read returns False and reading
                ' existe throws. The empty Catch swallows that, so ban stays 0 and stock counts as
                ' 0. The Finally closes the reader before the command is reused.
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        ban = 0
                    Else
                        ban = 1
                        _cantStockItem = CDec(dr.Item("EXISTENCIA"))
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                ' The check uses the raw cantidad value converted by CDec under the current
                ' culture, not the dot-decimal string sent to SQL. A product with no branch row
                ' has stock 0, so any positive quantity stops here; for example, 3 requested
                ' against 2 in stock goes to the message.
                Dim _cantStockVenta As Decimal = CDec(detalles.Rows(i).Item("cantidad"))

                If _cantStockVenta > _cantStockItem Then
                    ' codventa is zeroed and the GoTo leaves the Try, skipping the commit and the
                    ' audit step. The Finally still closes the connection, and the function
                    ' returns its default value 0.
                    codventa = 0
                    MsgBox("El producto: " & detalles.Rows(i).Item("CODIGO") & " " & detalles.Rows(i).Item("DESCRIPCION") & " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    GoTo ttttt
                Else
                    cantidadVenta = detalles.Rows(i).Item("cantidad")
                    cantidadVenta = cantidadVenta.Replace(".", "")
                    cantidadVenta = cantidadVenta.Replace(",", ".")
                    ' @P_CODPRODUCTO from the SELECT above is still in the collection because it
                    ' was not cleared; both stock statements below use it together with these two
                    ' additions.
                    comm.Parameters.AddWithValue("@P_CANTIDAD", ValorNumericoSql(cantidadVenta))
                    comm.Parameters.AddWithValue("@P_FECHAVENTA", fechaVenta)

                    If ban = 0 Then
                        sql = ""
                        ' A new branch row starts with the sold quantity negated as CANTIDAD,
                        ' STOCKINICIAL 0 and the sale date as ULTIMOINVENTARIO.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, " & _
                        "CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@P_CODPRODUCTO, " & _
                        codSucursal & ", @P_CANTIDAD *-1, 0, @P_FECHAVENTA, GETDATE())"
                    Else
                        sql = ""
                        ' The decrement happens in SQL, so the value read earlier serves only the
                        ' check; selling 2 units from 10 leaves 8.
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @P_CANTIDAD" & _
                        " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @P_CODPRODUCTO"
                    End If
                End If
                comm.CommandText = sql
                comm.ExecuteNonQuery()
            Next
            ' Val reads the leading digits of modalidad, so "1" and "1x" both give 1; estado must
            ' also be 0.
            If estado = 0 And Val(modalidad) = 1 Then
                'Grabamos en facturas a cobrar solamente cuando sea una venta
                'Pasada al sistema total.
                For i = 0 To detcobranza.Rows.Count - 1
                    cobranza = detcobranza.Rows(i).Item("importe")
                    cobranza = cobranza.Replace(".", "")
                    cobranza = cobranza.Replace(",", ".")
                    comm.Parameters.Clear()
                    comm.Parameters.AddWithValue("@P_CUOTA", ValorNumericoSql(detcobranza.Rows(i).Item("cuota")))
                    comm.Parameters.AddWithValue("@P_VENCIMIENTO", detcobranza.Rows(i).Item("vencimiento"))
                    comm.Parameters.AddWithValue("@P_IMPORTE", ValorNumericoSql(cobranza))
                    sql = ""
                    ' Each installment starts with SALDOCUOTA equal to IMPORTECUOTA: an importe of
                    ' "500.000" is stored as 500000 in both, so the whole amount is still owed.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                    "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codventa & ", " & _
                    "@P_CUOTA, " & codUsuario & ", " & "" & _
                    codEmpresa & ", @P_VENCIMIENTO, " & "" & _
                    "@P_IMPORTE, @P_IMPORTE, " & "GETDATE())"

                    comm.CommandText = sql
                    comm.ExecuteNonQuery()
                Next
            End If

            ' A positive codpresupuesto links that quotation to this sale by storing codventa in
            ' PRESUPUESTOVENTAS.CODVENTAS; the default 0 skips this step.
            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codventa & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                comm.CommandText = sql
                comm.ExecuteNonQuery()
            End If

            ' Cash intake is recorded only when dtFormaCobro has rows. Cheques, cards and credit
            ' notes are details of those payment forms and are written only inside this block.
            If dtFormaCobro.Rows.Count > 0 Then
                _vuelto = vuelto.Replace(".", "")
                _vuelto = _vuelto.Replace(",", ".")
                comm.Parameters.Clear()
                comm.Parameters.AddWithValue("@P_COTIZACION1", ValorNumericoSql(cotizacion1))
                comm.Parameters.AddWithValue("@P_COTIZACION2", ValorNumericoSql(cotizacion2))
                comm.Parameters.AddWithValue("@P_VUELTO", ValorNumericoSql(_vuelto))
                comm.Parameters.AddWithValue("@P_FECHAVENTA", fechaVenta)
                sql = ""
                ' CODINGRESO is MAX+1 over CAJAINGRESOS, computed in the same batch as its insert,
                ' with TIPOINGRESO 0 and an empty OBSERVACION. CAJAFACTURASCOBRADAS then ties that
                ' intake to codventa, and the SELECT returns the key into codCaja.
                sql = "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbNewLine & _
                "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, OBSERVACION) " & _
                "VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " & codMoneda & ", @P_COTIZACION1, @P_COTIZACION2, @P_VUELTO, @P_FECHAVENTA, GETDATE(), '') " & vbNewLine & _
                "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codventa & ") SELECT @CODIGO AS CODIGO "
                comm.CommandText = sql
                dr = comm.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    codCaja = dr("CODIGO")
                    dr.Close()
                End If

                sql = ""
                ' One CAJAFORMACOBRO row is written per payment form, all under codCaja. Each
                ' form's Linea becomes CODFORMACOBRO, the value the cheque, card and credit-note
                ' rows use to refer back to it.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    Dim _cot1 As String
                    Dim _cot2 As String
                    Dim _imp As String
                    _cot1 = dtFormaCobro.Rows(i).Item("Cotizacion1")
                    _cot2 = dtFormaCobro.Rows(i).Item("Cotizacion2")
                    _imp = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")
                    _cot1 = _cot1.Replace(".", "")
                    _cot1 = _cot1.Replace(",", ".")
                    _cot2 = _cot2.Replace(".", "")
                    _cot2 = _cot2.Replace(",", ".")
                    _imp = _imp.Replace(".", "")
                    _imp = _imp.Replace(",", ".")

                    comm.Parameters.Clear()
                    comm.Parameters.AddWithValue("@P_LINEA", ValorNumericoSql(dtFormaCobro.Rows(i).Item("Linea")))
                    comm.Parameters.AddWithValue("@P_CODFORCOBRO", ValorNumericoSql(dtFormaCobro.Rows(i).Item("CodForCobro")))
                    comm.Parameters.AddWithValue("@P_CODMONEDA", ValorNumericoSql(dtFormaCobro.Rows(i).Item("CodMoneda")))
                    comm.Parameters.AddWithValue("@P_COT1", ValorNumericoSql(_cot1))
                    comm.Parameters.AddWithValue("@P_COT2", ValorNumericoSql(_cot2))
                    comm.Parameters.AddWithValue("@P_IMPORTE", ValorNumericoSql(_imp))
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                    "VALUES(@P_LINEA, " & codCaja & ", @P_CODFORCOBRO" & _
                    ", @P_CODMONEDA, @P_COT1, @P_COT2, @P_IMPORTE)"
                    comm.CommandText = sql
                    comm.ExecuteNonQuery()
                Next
                sql = ""
                For i = 0 To dtCheque.Rows.Count - 1
                    lineacodigo = dtCheque.Rows(i).Item("Linea")
                    ' Rows.Find searches dtFormaCobro by its primary key, so that table must have
                    ' one whose value matches each cheque's Linea; a missing match leaves fila as
                    ' Nothing. Currency, quotes and amount come from the matched payment form, not
                    ' from dtCheque.
                    fila = dtFormaCobro.Rows.Find(lineacodigo)
                    Dim _cot1 As String
                    Dim _cot2 As String
                    Dim _imp As String
                    _cot1 = fila("Cotizacion1")
                    _cot2 = fila("Cotizacion2")
                    _imp = fila("ImporteFormaCobro")
                    _cot1 = _cot1.Replace(".", "")
                    _cot1 = _cot1.Replace(",", ".")
                    _cot2 = _cot2.Replace(".", "")
                    _cot2 = _cot2.Replace(",", ".")
                    _imp = _imp.Replace(".", "")
                    _imp = _imp.Replace(",", ".")
                    comm.Parameters.Clear()
                    comm.Parameters.AddWithValue("@P_NUMCHEQUE", dtCheque.Rows(i).Item("Numero").ToString())
                    comm.Parameters.AddWithValue("@P_LIBRADOR", dtCheque.Rows(i).Item("Librador").ToString())
                    comm.Parameters.AddWithValue("@P_CODBANCO", ValorNumericoSql(dtCheque.Rows(i).Item("CodBanco")))
                    comm.Parameters.AddWithValue("@P_CODMONEDA", ValorNumericoSql(fila("CodMoneda")))
                    comm.Parameters.AddWithValue("@P_CODESTADO", ValorNumericoSql(dtCheque.Rows(i).Item("CodEstado")))
                    comm.Parameters.AddWithValue("@P_VENCIMIENTO", dtCheque.Rows(i).Item("Vencimiento"))
                    comm.Parameters.AddWithValue("@P_IMPORTE", ValorNumericoSql(_imp))
                    comm.Parameters.AddWithValue("@P_COT1", ValorNumericoSql(_cot1))
                    comm.Parameters.AddWithValue("@P_COT2", ValorNumericoSql(_cot2))
                    sql = ""
                    ' CODFORMACOBRO and CODINGRESO are literals taken from lineacodigo and
                    ' codCaja, matching the CAJAFORMACOBRO row written above; the branch comes
                    ' from codSucursal.
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, " & _
                    "CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " & _
                    "VALUES(" & lineacodigo & ", " & codCaja & ", @P_CODBANCO, @P_NUMCHEQUE" & _
                    ", @P_CODMONEDA, " & codSucursal & ", @P_CODESTADO, " & codUsuario & _
                    ", " & codEmpresa & ", @P_VENCIMIENTO, @P_IMPORTE, @P_COT1, @P_COT2, GETDATE(), " & _
                    "@P_LIBRADOR)"

                    comm.CommandText = sql
                    comm.ExecuteNonQuery()
                Next

                sql = ""
                ' Card rows follow the cheque pattern: the payment form found by Linea supplies
                ' currency, quotes and amount, and each card is stored with ESTADO 0.
                For i = 0 To dtTarjeta.Rows.Count - 1
                    lineacodigo = dtTarjeta.Rows(i).Item("Linea")
                    fila = dtFormaCobro.Rows.Find(lineacodigo)
                    Dim _cot1 As String
                    Dim _cot2 As String
                    Dim _imp As String
                    _cot1 = fila("Cotizacion1")
                    _cot2 = fila("Cotizacion2")
                    _imp = fila("ImporteFormaCobro")
                    _cot1 = _cot1.Replace(".", "")
                    _cot1 = _cot1.Replace(",", ".")
                    _cot2 = _cot2.Replace(".", "")
                    _cot2 = _cot2.Replace(",", ".")
                    _imp = _imp.Replace(".", "")
                    _imp = _imp.Replace(",", ".")
                    comm.Parameters.Clear()
                    comm.Parameters.AddWithValue("@P_CODTARJETA", ValorNumericoSql(dtTarjeta.Rows(i).Item("CodTarjeta")))
                    ' The card number goes through ValorNumericoSql, so a purely numeric value is
                    ' sent as a Decimal and anything else as trimmed text.
                    comm.Parameters.AddWithValue("@P_NUMTARJETA", ValorNumericoSql(dtTarjeta.Rows(i).Item("Numero")))
                    comm.Parameters.AddWithValue("@P_IMPORTE", ValorNumericoSql(_imp))
                    comm.Parameters.AddWithValue("@P_CODMONEDA", ValorNumericoSql(fila("CodMoneda")))
                    comm.Parameters.AddWithValue("@P_COT1", ValorNumericoSql(_cot1))
                    comm.Parameters.AddWithValue("@P_COT2", ValorNumericoSql(_cot2))
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & lineacodigo & ", " & codCaja & ", @P_CODTARJETA, @P_NUMTARJETA" & _
                    ", @P_IMPORTE, 0, @P_CODMONEDA, @P_COT1, @P_COT2)"
                    comm.CommandText = sql
                    comm.ExecuteNonQuery()
                Next

                Dim _codComp As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)

                sql = ""
                ' Credit notes also resolve their payment form by Linea. CODFORCOBRO is taken from
                ' that form row, and each note is stored with ESTADO 0.
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    lineacodigo = dtNotaCredito.Rows(i).Item("Linea")
                    fila = dtFormaCobro.Rows.Find(lineacodigo)
                    Dim _cot1 As String
                    Dim _cot2 As String
                    Dim _imp As String
                    _cot1 = fila("Cotizacion1")
                    _cot2 = fila("Cotizacion2")
                    _imp = fila("ImporteFormaCobro")
                    _cot1 = _cot1.Replace(".", "")
                    _cot1 = _cot1.Replace(",", ".")
                    _cot2 = _cot2.Replace(".", "")
                    _cot2 = _cot2.Replace(",", ".")
                    _imp = _imp.Replace(".", "")
                    _imp = _imp.Replace(",", ".")
                    comm.Parameters.Clear()
                    comm.Parameters.AddWithValue("@P_CODFORCOBRO", ValorNumericoSql(fila("CodForCobro")))
                    comm.Parameters.AddWithValue("@P_NUMNOTACREDITO", ValorNumericoSql(dtNotaCredito.Rows(i).Item("Numero")))
                    comm.Parameters.AddWithValue("@P_IMPORTE", ValorNumericoSql(_imp))
                    comm.Parameters.AddWithValue("@P_CODMONEDA", ValorNumericoSql(fila("CodMoneda")))
                    comm.Parameters.AddWithValue("@P_COT1", ValorNumericoSql(_cot1))
                    comm.Parameters.AddWithValue("@P_COT2", ValorNumericoSql(_cot2))
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, NUMNOTACREDITO, IMPORTE, ESTADO, " & _
                    "CODMONEDA, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & lineacodigo & ", " & codCaja & ", @P_CODFORCOBRO, @P_NUMNOTACREDITO" & _
                    ", @P_IMPORTE, 0, @P_CODMONEDA, @P_COT1, @P_COT2)"
                    comm.CommandText = sql
                    comm.ExecuteNonQuery()
                Next
            End If
            ' Parameters from the last payment statement are cleared before comm is handed to the
            ' audit call.
            comm.Parameters.Clear()
            ' The audit call receives comm, whose Connection and Transaction are the ones opened
            ' above. It also gets descriptions looked up for branch, receipt type, currency and
            ' client, the receipt number from the header batch, and the count of detail rows.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa), _
                        sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa) & "  " _
                        , numerocompro, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa), cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, _
                        "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", CStr(codCliente), codEmpresa) _
                        , cobranza, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, comm)
            ' The commit comes only after the audit call, so every insert and stock change above
            ' is kept or lost together. The GoTo then skips the Catch and the function returns
            ' codventa.
            trx.Commit()
            insertar_15022013 = codventa
            GoTo ttttt
        Catch ex As SqlException
            MsgBox("Error" & vbNewLine & ex.Message)
            Try
                ' Rollback takes the name given to BeginTransaction and undoes the whole
                ' transaction. If it fails while trx still has a connection, the second error is
                ' shown and 0 is returned.
                trx.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If Not trx.Connection Is Nothing Then
                    MsgBox("Error" & vbNewLine & ex2.Message)
                    insertar_15022013 = 0
                    GoTo ttttt
                End If
            End Try
            insertar_15022013 = 0
        Finally
            ' The Finally runs on every exit path, including the GoTo jumps out of the Try, so the
            ' connection is always released through ser.Cerrar.
            ser.Cerrar(cnn)
        End Try
ttttt:
    End Function

    ''' <summary>
    ''' Turns a value into something AddWithValue can bind. Nothing, DBNull and the text "NULL" in
    ''' any case give DBNull. Trimmed text that parses under the invariant culture with
    ''' NumberStyles.Float gives a Decimal, and anything else comes back as the trimmed string.
    ''' </summary>
    Private Shared Function ValorNumericoSql(ByVal valor As Object) As Object
        If valor Is Nothing OrElse IsDBNull(valor) Then Return DBNull.Value
        Dim texto As String = valor.ToString().Trim()
        If String.Equals(texto, "NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
        Dim numero As Decimal
        ' Float allows a sign, a decimal point and an exponent but no thousands separators.
        ' "1234.56" gives 1234.56 and "1e3" gives 1000, while "12,5" fails and is returned as
        ' text, which is why callers rewrite commas first.
        If Decimal.TryParse(texto, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, numero) Then Return numero
        Return texto
    End Function
End Class
