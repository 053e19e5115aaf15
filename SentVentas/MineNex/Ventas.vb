' Records a complete sale in one database transaction. It numbers the invoice and writes the sale
' header, its item lines and the branch stock decrements, then any installments and any quote
' link. When payment lines are supplied it also writes a cash receipt with its payment forms,
' cheques, cards and credit notes, and finally an audit entry. Every statement runs through the
' single command comm1, bound to the transaction opened after the connection. The steps must keep
' this order because the sale code read back from the first batch is concatenated into every later
' insert, and the receipt code feeds the payment-detail inserts. Amounts arrive as text such as
' 1.234,56 and are rewritten as 1234.56 before they are sent; the function returns the new sale
' code, or 0 when stock is short or a SqlException occurs.
Imports SentVentas
Imports System.Data.SqlClient
Imports System.Math

Namespace Global.MineNex
Partial Public Class Ventas


#Region "Función Insertar"

    ''' <summary>
    ''' Returns the CODVENTA assigned to the new sale. numVenta is not used for the stored number,
    ''' which is rebuilt in SQL from numSucursalPertenece, NroTimbrado and the per-terminal counter
    ''' in DETPC. detalles, detcobranza, dtFormaCobro, dtCheque, dtTarjeta and dtNotaCredito must
    ''' carry the column names read below. Text amounts are expected with dot thousands separators
    ''' and a comma for decimals.
    ''' </summary>
    Public Function insertar_15022013(ByVal codMoneda As Long, ByVal codUsuario As Long, _
    ByVal codEmpresa As Long, ByVal codSucursal As Integer, _
    ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, _
    ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
    ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, _
    ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, _
    ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, _
    ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, _
    ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, _
    ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, _
    ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, _
    ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String, _
    ByVal NroTimbrado As String, ByVal numCaja As Long, ByVal vuelto As String, _
    ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, _
    Optional ByVal codPedido As String = "0", Optional ByVal codpresupuesto As Long = 0, _
    Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long


        ' "0" means no order; the word NULL acts as a marker that becomes DBNull.Value when
        ' @PCODPEDIDO is added, so the column is stored as NULL rather than 0.
        If codPedido = "0" Then codPedido = "NULL"
        Dim comm1 As New SqlCommand
        Dim codigoVenta As Long
        Dim OrdenCompra As String
        ' ser, cnn, dr and sql are class members rather than locals, so this call replaces
        ' whatever connection they held before; ser.Cerrar in the Finally block closes the one
        ' opened here.
        ser = New BD.ABD
        cnn = New SqlConnection

        cnn = ser.Abrir()
        costo_promedio = 0

        ' The text is compared with the number 0, so "0" turns into the NULL marker and is later
        ' sent as DBNull.Value for CODCLIENTEPROFESIONAL.
        If codClienteprofesional = 0 Then codClienteprofesional = "NULL"

        fecha = Now
        strFecha = fecha.ToString(formato)
        Dim Tran1 As SqlTransaction
        ' All later statements must run inside this ReadCommitted transaction, so comm1 is bound
        ' to it. The name Comprobanteventas is reused by the Rollback in the Catch block.
        Tran1 = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        comm1.Connection = cnn
        comm1.Transaction = Tran1
        ' Drops thousands dots first, then turns the decimal comma into a dot: for example
        ' "1.234,5" becomes "1234,5" and then "1234.5". Doing the two replacements in the other
        ' order would remove the decimal point too.
        promedioComision = promedioComision.Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")

        Try
            sql = ""
            ' One batch does the whole header. CODVENTA is MAX+1 over VENTAS, and @NUMORDEN is the
            ' DETPC counter for this company, branch, terminal IP and codCompro plus one. The loop
            ' builds branch + timbrado + a seven-digit zero-padded order and increments the order
            ' until no sale with that number, branch and codComprobante exists. It then inserts
            ' VENTAS, stores the final order back into DETPC.ULTIMO and selects both values. For
            ' example, prefixes 001 and 002 with order 45 give 0010020000045; if that number is
            ' taken, 46 is tried.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf & _
            "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbCrLf & _
            "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
            "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf & _
            "@NUMORDEN NUMERIC(18), " & vbCrLf & _
            "@NUMSUCURSAL AS CHAR(3), " & vbCrLf & _
            "@NROTIMBRADO AS CHAR(3) " & vbCrLf & _
            "SET @NUMSUCURSAL = @PNUMSUCURSAL" & vbCrLf & _
            "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS) SET @CONDICION = 10 " & vbCrLf & _
            "SET @NROTIMBRADO = @PNROTIMBRADO " & vbCrLf & _
            "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                            "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                            "AND D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                            "AND D.IP = @PIP " & vbCrLf & _
                            "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbCrLf & _
            "WHILE @CONDICION = 10 " & vbCrLf & _
            "	BEGIN " & vbCrLf & _
            "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
            "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbCrLf & _
            "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
            "       AND CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
            "       AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
            "		IF @EXISTE = 0 " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
            "				SET @CONDICION = 20 " & vbCrLf & _
            "			END " & vbCrLf & _
            "		ELSE " & vbCrLf & _
            "			BEGIN " & vbCrLf & _
            "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
            "			END " & vbCrLf & _
            "	END " & vbCrLf & _
            "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, " & _
            "CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, " & _
            "FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " & _
            "COTIZACION1, COTIZACION2, " & _
            "MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, " & _
            "TOTALIVA, TOTALDESCUENTO, " & _
            "ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, " & _
            "CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, " & _
            "PROMEDIOCOMISION, CODPEDIDO, " & _
            "ENTREGADO, CUOTAS) " & _
            " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & _
                    codEmpresa & ", " & codSucursal & ", " & _
                    codCliente & ", " & _
                    codComprobante & ", @NUMEROCOMPROBANTE1, @NUMORDEN, '" & fechaVenta & "', " & _
                    "@PPORCENDESCUENTO, " & codvendedor & ", @PTIPOVENTA, " & _
                    "@PCOTIZACION1, @PCOTIZACION2, @PMODALIDAD, " & _
                    "@PTOTALEXENTA, @PTOTALGRAVADA, " & _
                    "@PTOTALIVA, @PTOTALDESCUENTO, " & _
                    estado & ", GETDATE(), " & tipoprecio & ", @PDIRENVIO, " & _
                    "@PCOMISIONPROFESIONAL" & _
                    ", @PCODCLIENTEPROFESIONAL" & _
                    ", " & codruta & ", " & codcondicion & ", " & _
                    codlista & ", " & codchofer & ", @PPROMEDIOCOMISION, " & _
                    "@PCODPEDIDO, " & entregado & ", @PCUOTAS) " & _
                    "UPDATE DETPC SET ULTIMO =  @NUMORDEN " & _
                    "WHERE IP = @PIP AND " & _
                    "CODEMPRESA = " & codEmpresa & " " & _
                    "AND CODSUCURSAL = " & codSucursal & " " & _
                    "AND CODCOMPROBANTE = " & codCompro & " " & _
                    "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            ' The statement is built by string concatenation, so numeric codes and fechaVenta are
            ' embedded as text. Free-text fields travel as parameters, which keeps quotes in them
            ' from breaking the batch.
            comm1.CommandText = sql
            comm1.Parameters.Clear()
            ' The invoice prefix comes from numSucursalPertenece, not numSucursal. The SQL
            ' variable is CHAR(3), so the value is padded or cut to three characters before
            ' concatenation.
            comm1.Parameters.AddWithValue("@PNUMSUCURSAL", numSucursalPertenece)
            comm1.Parameters.AddWithValue("@PNROTIMBRADO", NroTimbrado)
            comm1.Parameters.AddWithValue("@PIP", codigo_ip)
            comm1.Parameters.AddWithValue("@PMODALIDAD", modalidad)
            comm1.Parameters.AddWithValue("@PDIRENVIO", direnvio)
            comm1.Parameters.AddWithValue("@PPORCENDESCUENTO", porcendescuento)
            comm1.Parameters.AddWithValue("@PTIPOVENTA", tipoVenta)
            comm1.Parameters.AddWithValue("@PCOTIZACION1", cotizacion1)
            comm1.Parameters.AddWithValue("@PCOTIZACION2", cotizacion2)
            comm1.Parameters.AddWithValue("@PTOTALEXENTA", total_exenta)
            comm1.Parameters.AddWithValue("@PTOTALGRAVADA", total_gravada)
            comm1.Parameters.AddWithValue("@PTOTALIVA", total_iva)
            comm1.Parameters.AddWithValue("@PTOTALDESCUENTO", total_descuento)
            comm1.Parameters.AddWithValue("@PCOMISIONPROFESIONAL", comisionprofesional)
            ' Turns the NULL marker from the earlier check into a real database null; any other
            ' value is sent as given.
            comm1.Parameters.AddWithValue("@PCODCLIENTEPROFESIONAL", If(codClienteprofesional = "NULL", CObj(DBNull.Value), CObj(codClienteprofesional)))
            comm1.Parameters.AddWithValue("@PPROMEDIOCOMISION", promedioComision)
            comm1.Parameters.AddWithValue("@PCODPEDIDO", If(codPedido = "NULL", CObj(DBNull.Value), CObj(codPedido)))
            comm1.Parameters.AddWithValue("@PCUOTAS", cuotas)
            ' The batch ends with a SELECT, so a reader is needed to get back the sale code and
            ' the formatted number.
            dr = comm1.ExecuteReader()
            comm1.Parameters.Clear()
            If dr.HasRows Then
                dr.Read()
                ' codigoVenta is concatenated into every following insert, and OrdenCompra goes to
                ' the audit entry. If no row came back, codigoVenta stays 0.
                codigoVenta = dr("CODIGO")
                OrdenCompra = dr("NUMERO")
                ' The reader must be closed before comm1 runs another statement on this
                ' connection; this happens only inside the HasRows branch.
                dr.Close()
            End If

            Dim i As Integer
            ' First pass over the items: each row becomes one VENTASDETALLE line tied to
            ' codigoVenta, after its numeric text is normalized to dot-decimal form.
            For i = 0 To detalles.Rows.Count - 1
                Dim precio_neto As String
                Dim costo_promedio As String
                Dim cantidad As String

                Dim precio_bruto As String
                Dim costo_ultimo As String
                Dim precio_lista As String
                Dim porcen_iva As String
                Dim porcen_desc As String
                Dim porcen_comi As String

                Dim codproducto As String
                Dim descripcion_producto As String

                ' Each numeric cell is read as text and normalized the same way as
                ' promedioComision: "2,500" becomes "2.500", meaning two and a half units.
                cantidad = detalles.Rows.Item(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precio_bruto = detalles.Rows.Item(i)("precioventabruto")
                precio_bruto = precio_bruto.Replace(".", "")
                precio_bruto = precio_bruto.Replace(",", ".")
                precio_neto = detalles.Rows.Item(i)("precioventaneto")
                precio_neto = precio_neto.Replace(".", "")
                precio_neto = precio_neto.Replace(",", ".")
                precio_lista = detalles.Rows.Item(i)("precioventalista")
                precio_lista = precio_lista.Replace(".", "")
                precio_lista = precio_lista.Replace(",", ".")
                costo_promedio = detalles.Rows.Item(i)("costopromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                costo_ultimo = detalles.Rows.Item(i)("ultimocosto")
                costo_ultimo = costo_ultimo.Replace(".", "")
                costo_ultimo = costo_ultimo.Replace(",", ".")
                porcen_iva = detalles.Rows.Item(i)("poriva")
                porcen_iva = porcen_iva.Replace(".", "")
                porcen_iva = porcen_iva.Replace(",", ".")
                porcen_desc = detalles.Rows.Item(i)("pordesc")
                porcen_desc = porcen_desc.Replace(".", "")
                porcen_desc = porcen_desc.Replace(",", ".")
                porcen_comi = detalles.Rows.Item(i)("porcencomi")
                porcen_comi = porcen_comi.Replace(".", "")
                porcen_comi = porcen_comi.Replace(",", ".")
                codproducto = detalles.Rows.Item(i)("Codigo")
                descripcion_producto = detalles.Rows.Item(i)("Descripcion")

                sql = ""
                ' LINEANUMERO is written as the loop index followed by "+ 1", so SQL Server
                ' computes a one-based line number: the third row, with i = 2, stores 3.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, " & _
                "CODMONEDA, CANTIDADVENTA, " & _
                "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, " & _
                "COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO)" & _
                       " VALUES (@PCODPRODUCTO, " & _
                       codigoVenta & ", " & _
                       "@PCODMONEDA, " & _
                       "@PCANTIDAD, " & _
                       "@PPRECIOBRUTO, " & _
                       "@PPRECIONETO, " & _
                       "@PPRECIOLISTA, " & _
                       "@PCOSTOPROMEDIO, " & _
                       "@PCOSTOULTIMO, " & _
                       "@PPORCENIVA, " & _
                       "@PPORCENDESC, " & _
                       "@PPORCENCOMI, " & _
                       i & " + 1, " & _
                       "@PLINEAPEDIDO, " & _
                        "@PDESCRIPCION) "

                comm1.CommandText = sql
                comm1.Parameters.Clear()
                ' The product code sent here comes from the Codproducto column. The Codigo value
                ' read above goes only into the local codproducto.
                comm1.Parameters.AddWithValue("@PCODPRODUCTO", detalles.Rows.Item(i)("Codproducto"))
                comm1.Parameters.AddWithValue("@PCODMONEDA", detalles.Rows.Item(i)("codmoneda"))
                comm1.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                comm1.Parameters.AddWithValue("@PPRECIOBRUTO", precio_bruto)
                comm1.Parameters.AddWithValue("@PPRECIONETO", precio_neto)
                comm1.Parameters.AddWithValue("@PPRECIOLISTA", precio_lista)
                comm1.Parameters.AddWithValue("@PCOSTOPROMEDIO", costo_promedio)
                comm1.Parameters.AddWithValue("@PCOSTOULTIMO", costo_ultimo)
                comm1.Parameters.AddWithValue("@PPORCENIVA", porcen_iva)
                comm1.Parameters.AddWithValue("@PPORCENDESC", porcen_desc)
                comm1.Parameters.AddWithValue("@PPORCENCOMI", porcen_comi)
                comm1.Parameters.AddWithValue("@PLINEAPEDIDO", detalles.Rows.Item(i)("LINEAPEDIDO"))
                comm1.Parameters.AddWithValue("@PDESCRIPCION", descripcion_producto)
                comm1.ExecuteNonQuery()
                comm1.Parameters.Clear()

            Next

            ' Second pass over the same items: check branch stock for each product and subtract
            ' the sold quantity. This runs after every detail line has already been inserted in
            ' the transaction.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                ' ISNULL(CODPRODUCTO,0) yields 0 only for a null code. When the product has no
                ' PRODUCTOSUCURSAL row, the query returns no row at all.
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE " & _
                "CODSUCURSAL = " & codSucursal & " AND " & _
                        "CODPRODUCTO = @PCODPRODUCTO"
                comm1.CommandText = sql
                comm1.Parameters.Clear()
                comm1.Parameters.AddWithValue("@PCODPRODUCTO", detalles.Rows.Item(i)("CODPRODUCTO"))
                dr = comm1.ExecuteReader()
                comm1.Parameters.Clear()
                Dim existe_producto As Integer = 0
                Dim existencia As Decimal = 0
                ' With no row, Read returns False and reading the existe field throws. The empty
                ' Catch swallows that, leaving existe_producto and existencia at 0, and the reader
                ' is closed either way.
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        existe_producto = 0
                    Else
                        existe_producto = 1
                        existencia = dr("EXISTENCIA")
                    End If
                Catch
                Finally
                    dr.Close()
                End Try


                ' The comparison uses the raw cell converted to Decimal, while the update below
                ' uses the normalized text in cantidad0. With existencia at 0 for a missing row,
                ' any positive quantity fails here.
                Dim cantidad As Decimal = detalles.Rows.Item(i)("cantidad")

                ' Selling more than the branch holds stops the whole function: a message box names
                ' the product and the function returns 0 without reaching Commit, while the
                ' Finally block still closes the connection.
                If cantidad > existencia Then
                    codigoVenta = 0
                    MsgBox("El producto: " + detalles.Rows.Item(i)("CODIGO") + " " + detalles.Rows.Item(i)("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Function
                End If

                Dim cantidad0 As String
                cantidad0 = detalles.Rows.Item(i)("cantidad")
                cantidad0 = cantidad0.Replace(".", "")
                cantidad0 = cantidad0.Replace(",", ".")
                ' Because a missing row leaves existencia at 0, this insert-then-subtract branch
                ' is reached only for quantities of zero or less. It creates the branch row with
                ' zero stock dated fechaVenta and then applies the same subtraction.
                If existe_producto = 0 Then

                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, " & _
                                       "CANTIDAD, " & _
                                       "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & _
                                       "@PCODPRODUCTO, " & _
                                       codSucursal & ", 0, 0, '" & _
                                       fechaVenta & "', GETDATE()) " & _
                                       "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @PCANTIDAD" & _
                                       " WHERE CODSUCURSAL = " & codSucursal & " " & _
                                       "AND CODPRODUCTO = @PCODPRODUCTO"
                Else
                    sql = ""
                    ' Subtracts in SQL from the current stored quantity rather than writing back
                    ' the value read above, so the decrement is applied to whatever the row holds
                    ' at update time.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @PCANTIDAD" & _
                    " WHERE CODSUCURSAL = " & codSucursal & " " & _
                    "AND CODPRODUCTO = @PCODPRODUCTO"
                End If
                comm1.CommandText = sql
                comm1.Parameters.Clear()
                comm1.Parameters.AddWithValue("@PCODPRODUCTO", detalles.Rows.Item(i)("Codproducto"))
                comm1.Parameters.AddWithValue("@PCANTIDAD", cantidad0)
                comm1.ExecuteNonQuery()
                comm1.Parameters.Clear()
            Next

            Dim aux As String
            ' Installments are written only for estado 0 with payment mode 1. Each detcobranza row
            ' becomes a FACTURACOBRAR row whose balance starts equal to its amount, since
            ' @PIMPORTE fills both IMPORTECUOTA and SALDOCUOTA.
            If estado = 0 And Val(modalidad) = 1 Then
                For i = 0 To detcobranza.Rows.Count - 1
                    aux = detcobranza.Rows.Item(i)("importe")
                    aux = aux.Replace(".", "")
                    aux = aux.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, " & _
                    "CODNUMEROCUOTA, " & _
                    "CODUSUARIO, CODEMPRESA, " & _
                    "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & codigoVenta & ", " & _
                           "@PCUOTA, " & _
                           codUsuario & ", " & _
                           "" & codEmpresa & ", " & _
                           "@PVENCIMIENTO, " & _
                           "@PIMPORTE, @PIMPORTE, " & _
                           "GETDATE())"
                    comm1.CommandText = sql
                    comm1.Parameters.Clear()
                    comm1.Parameters.AddWithValue("@PCUOTA", detcobranza.Rows.Item(i)("cuota"))
                    comm1.Parameters.AddWithValue("@PVENCIMIENTO", detcobranza.Rows.Item(i)("vencimiento"))
                    comm1.Parameters.AddWithValue("@PIMPORTE", aux)
                    comm1.ExecuteNonQuery()
                    comm1.Parameters.Clear()
                Next
            End If

            ' Links the originating quote to the new sale. A codpresupuesto of 0, the default,
            ' skips this step.
            If codpresupuesto > 0 Then
                sql = ""
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codigoVenta & _
                " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                comm1.CommandText = sql
                comm1.ExecuteNonQuery()
            End If

            Dim codinsert As Long

            ' The cash receipt and all payment details are written only when at least one payment
            ' line exists. The cheque, card and credit note loops are inside this block too, so
            ' they are skipped when dtFormaCobro is empty.
            If dtFormaCobro.Rows.Count > 0 Then
                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")
                'Cabecera de Ingresos
                sql = ""
                ' The receipt header takes MAX+1 of CODINGRESO with TIPOINGRESO 0 and the change
                ' amount, records the sale in CAJAFACTURASCOBRADAS, and returns the new code,
                ' which every payment-detail insert below needs.
                sql = "DECLARE @CODIGO NUMERIC(18) " & _
                    "SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS )" & vbCrLf & _
                    "INSERT INTO CAJAINGRESOS(CODINGRESO, " & _
                    "TIPOINGRESO, CODUSUARIO, " & _
                    "CODEMPRESA, NUMCAJA, " & _
                    "CODMONEDA, COTIZACION1, COTIZACION2, " & _
                    "VUELTO, FECINGRESO, FECGRA, OBSERVACION) " & _
                    "VALUES(@CODIGO, 0, " & codUsuario & ", " & _
                    codEmpresa & ", " & numCaja & ", " & _
                    codMoneda & ", @PCOTIZACION1, @PCOTIZACION2, " & _
                    "@PVUELTO, '" & fechaVenta & "', GETDATE(), '') " & vbCrLf & _
                    "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) VALUES(@CODIGO, " & codigoVenta & ") " & _
                    "SELECT @CODIGO AS CODIGO "
                comm1.CommandText = sql
                comm1.Parameters.Clear()
                comm1.Parameters.AddWithValue("@PCOTIZACION1", cotizacion1)
                comm1.Parameters.AddWithValue("@PCOTIZACION2", cotizacion2)
                comm1.Parameters.AddWithValue("@PVUELTO", vuelto)
                dr = comm1.ExecuteReader()
                comm1.Parameters.Clear()
                If dr.HasRows Then
                    dr.Read()
                    ' codinsert keeps the receipt code for the payment-form, cheque, card and
                    ' credit-note rows. The reader is closed here before the next command runs.
                    codinsert = dr("CODIGO")
                    dr.Close()
                End If

                sql = ""
                Dim CodFormaCobro As Integer
                Dim drFormaCobro As DataRow
                Dim cotizacionCobro1 As String
                Dim cotizacionCobro2 As String
                Dim total As String

                ' Each payment line is stored with its own Linea as CODFORMACOBRO. The cheque,
                ' card and credit-note rows point back to these lines by the same value.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacionCobro1 = dtFormaCobro.Rows.Item(i)("Cotizacion1")
                    cotizacionCobro2 = dtFormaCobro.Rows.Item(i)("Cotizacion2")
                    total = dtFormaCobro.Rows.Item(i)("ImporteFormaCobro")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, " & _
                    "CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                    "VALUES(@PLINEA, " & codinsert & ", " & _
                        "@PCODFORCOBRO, " & _
                        "@PCODMONEDA, @PCOTIZACION1, " & _
                        "@PCOTIZACION2, @PIMPORTE)"
                    comm1.CommandText = sql
                    comm1.Parameters.Clear()
                    comm1.Parameters.AddWithValue("@PLINEA", dtFormaCobro.Rows.Item(i)("Linea"))
                    comm1.Parameters.AddWithValue("@PCODFORCOBRO", dtFormaCobro.Rows.Item(i)("CodForCobro"))
                    comm1.Parameters.AddWithValue("@PCODMONEDA", dtFormaCobro.Rows.Item(i)("CodMoneda"))
                    comm1.Parameters.AddWithValue("@PCOTIZACION1", cotizacionCobro1)
                    comm1.Parameters.AddWithValue("@PCOTIZACION2", cotizacionCobro2)
                    comm1.Parameters.AddWithValue("@PIMPORTE", total)
                    comm1.ExecuteNonQuery()
                    comm1.Parameters.Clear()
                Next

                sql = ""
                ' Each cheque row names its payment line through Linea. Rows.Find requires
                ' dtFormaCobro to have a primary key, which must be Linea for this lookup, and it
                ' returns Nothing when no line matches. The amount, currency and exchange rates
                ' come from that payment line, not from the cheque row.
                For i = 0 To dtCheque.Rows.Count - 1
                    CodFormaCobro = dtCheque.Rows.Item(i)("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(CodFormaCobro)
                    cotizacionCobro1 = drFormaCobro("Cotizacion1")
                    cotizacionCobro2 = drFormaCobro("Cotizacion2")
                    total = drFormaCobro("ImporteFormaCobro")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, " & _
                        "CODINGRESO, CODBANCO, NUMCHEQUE, " & _
                        "CODMONEDA, " & _
                    "CODSUCURSAL, CODESTADO, CODUSUARIO, " & _
                    "CODEMPRESA, FECHAVCTO, IMPORTE, " & _
                    "COTIZACION1, COTIZACION2, FECGRA, " & _
                    "LIBRADOR) VALUES(" & CodFormaCobro & ", " & codinsert & ", " & _
                        "@PCODBANCO, @PNUMCHEQUE, " & _
                        "@PCODMONEDA, " & codSucursal & ", @PCODESTADO, " & _
                        codUsuario & ", " & codEmpresa & ", " & "@PVENCIMIENTO, " & _
                        "@PIMPORTE, @PCOTIZACION1, @PCOTIZACION2, GETDATE(), @PLIBRADOR)"
                    comm1.CommandText = sql
                    comm1.Parameters.Clear()
                    comm1.Parameters.AddWithValue("@PCODBANCO", dtCheque.Rows.Item(i)("CodBanco"))
                    comm1.Parameters.AddWithValue("@PCODMONEDA", drFormaCobro("CodMoneda"))
                    comm1.Parameters.AddWithValue("@PCODESTADO", dtCheque.Rows.Item(i)("CodEstado"))
                    comm1.Parameters.AddWithValue("@PVENCIMIENTO", dtCheque.Rows.Item(i)("Vencimiento"))
                    comm1.Parameters.AddWithValue("@PIMPORTE", total)
                    comm1.Parameters.AddWithValue("@PCOTIZACION1", cotizacionCobro1)
                    comm1.Parameters.AddWithValue("@PCOTIZACION2", cotizacionCobro2)
                    comm1.Parameters.AddWithValue("@PNUMCHEQUE", dtCheque.Rows.Item(i)("Numero"))
                    comm1.Parameters.AddWithValue("@PLIBRADOR", dtCheque.Rows.Item(i)("Librador"))
                    comm1.ExecuteNonQuery()
                    comm1.Parameters.Clear()
                Next

                sql = ""
                ' Card rows follow the same lookup as cheques: amount, currency and rates come
                ' from the matching payment line, and each card is stored with ESTADO 0.
                For i = 0 To dtTarjeta.Rows.Count - 1
                    CodFormaCobro = dtTarjeta.Rows.Item(i)("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(CodFormaCobro)
                    cotizacionCobro1 = drFormaCobro("Cotizacion1")
                    cotizacionCobro2 = drFormaCobro("Cotizacion2")
                    total = drFormaCobro("ImporteFormaCobro")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, " & _
                    "IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & CodFormaCobro & ", " & codinsert & ", " & _
                    "@PCODTARJETA, " & _
                    "@PNUMERO, " & _
                    "@PIMPORTE, 0, @PCODMONEDA, " & _
                    "@PCOTIZACION1, @PCOTIZACION2)"
                    comm1.CommandText = sql
                    comm1.Parameters.Clear()
                    comm1.Parameters.AddWithValue("@PCODTARJETA", dtTarjeta.Rows.Item(i)("CodTarjeta"))
                    comm1.Parameters.AddWithValue("@PNUMERO", dtTarjeta.Rows.Item(i)("Numero"))
                    comm1.Parameters.AddWithValue("@PIMPORTE", total)
                    comm1.Parameters.AddWithValue("@PCODMONEDA", drFormaCobro("CodMoneda"))
                    comm1.Parameters.AddWithValue("@PCOTIZACION1", cotizacionCobro1)
                    comm1.Parameters.AddWithValue("@PCOTIZACION2", cotizacionCobro2)
                    comm1.ExecuteNonQuery()
                    comm1.Parameters.Clear()
                Next

                Dim CodNotaCredito As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)

                sql = ""
                ' Credit-note rows also resolve their payment line through Find. CODFORCOBRO is
                ' taken from that line, and each note is stored with ESTADO 0.
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    CodFormaCobro = dtNotaCredito.Rows.Item(i)("Linea")
                    drFormaCobro = dtFormaCobro.Rows.Find(CodFormaCobro)
                    cotizacionCobro1 = drFormaCobro("Cotizacion1")
                    cotizacionCobro2 = drFormaCobro("Cotizacion2")
                    total = drFormaCobro("ImporteFormaCobro")
                    cotizacionCobro1 = cotizacionCobro1.Replace(".", "")
                    cotizacionCobro1 = cotizacionCobro1.Replace(",", ".")
                    cotizacionCobro2 = cotizacionCobro2.Replace(".", "")
                    cotizacionCobro2 = cotizacionCobro2.Replace(",", ".")
                    total = total.Replace(".", "")
                    total = total.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, " & _
                    "NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                    "VALUES(" & CodFormaCobro & ", " & codinsert & ", @PCODFORCOBRO, " & _
                    "@PNUMERO, " & _
                    "@PIMPORTE, 0, @PCODMONEDA, " & _
                    "@PCOTIZACION1, @PCOTIZACION2)"
                    comm1.CommandText = sql
                    comm1.Parameters.Clear()
                    comm1.Parameters.AddWithValue("@PCODFORCOBRO", drFormaCobro("CodForCobro"))
                    comm1.Parameters.AddWithValue("@PNUMERO", dtNotaCredito.Rows.Item(i)("Numero"))
                    comm1.Parameters.AddWithValue("@PIMPORTE", total)
                    comm1.Parameters.AddWithValue("@PCODMONEDA", drFormaCobro("CodMoneda"))
                    comm1.Parameters.AddWithValue("@PCOTIZACION1", cotizacionCobro1)
                    comm1.Parameters.AddWithValue("@PCOTIZACION2", cotizacionCobro2)
                    comm1.ExecuteNonQuery()
                    comm1.Parameters.Clear()
                Next
            End If

            ' The audit call receives comm1, which still carries the open transaction, together
            ' with descriptions looked up for branch, voucher type, currency and client.
            ' OrdenCompra is the formatted invoice number, and aux holds the last installment
            ' amount processed, if any.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", OrdenCompra, _
            sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
           cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), aux, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, comm1)

            ' Only this commit makes the sale, stock, installment and cash rows permanent; every
            ' earlier return path leaves it unreached.
            Tran1.Commit()

            Return codigoVenta

        Catch ex As SqlException
            ' Only SqlException is handled here; other exceptions leave the function after the
            ' Finally block. The error text is shown, and then the named transaction is rolled
            ' back.
            MsgBox("Error" & vbCrLf & ex.Message)
            Try
                Tran1.Rollback("Comprobanteventas")
            Catch exep As SqlException
                ' If the rollback itself fails while the transaction still has a connection, its
                ' error is shown and 0 is returned. Otherwise execution falls through and the
                ' original message is shown again.
                If Tran1.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & exep.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return 0
        Finally
            ' Runs on every exit, including the early stock-shortage return, so the connection
            ' opened through ser is always handed back to ser.Cerrar.
            ser.Cerrar(cnn)
        End Try
    End Function

#End Region

End Class
End Namespace
