' Records a complete distributor sale in one SQL Server transaction. It reserves the next sale
' code and a receipt number not already used, writes the header and detail lines, and deducts
' branch stock. For credit sales it adds receivable instalments, then links any budget and
' registers the cash receipt with its payment forms, cheques, cards and credit notes. Every
' statement built here runs through one SqlCommand bound to the same connection and transaction,
' so its parameters are cleared before each reuse. Amounts arrive as comma-decimal strings and are
' turned into dot-decimal text before they are sent.
Imports BD.ABD
Imports System.Data.SqlClient
Imports sentFuncion.Funcion
Imports sentVentas.Ventas
Imports sentCliente.ClienteProf
Imports sentObtenerLista.Obtener_lista
Imports sentProducto.Productos
Imports sentNumeroComprobante.Numero
Imports sentMovimientoVenta.MovimientoVentas
Imports SentRangoComprobante
Imports SentRangoComprobanteDetalle
Imports sentProducto.ProductoAfectadoVentas
Imports sentTrasladoEntrada.Transferencia
Imports sentAuditoria.Auditoria
Imports System.Globalization

Partial Public Class VentasDistribuidora

    ''' <summary>
    ''' Returns the new CODVENTA when everything commits, and 0 when a stock check fails or a
    ''' SqlException occurs. The detalles rows must carry cantidad, the price, cost, IVA, discount
    ''' and commission columns, Codigo, Descripcion, Codproducto, codmoneda and LINEAPEDIDO. The
    ''' detcobranza rows need cuota, vencimiento and importe. dtFormaCobro must have a primary key
    ''' on Linea, because cheque, card and credit-note rows look up their payment form by that
    ''' value. Numeric strings are expected with "." as the thousands separator and "," as the
    ''' decimal separator.
    ''' </summary>
    Public Function insertar_15022013(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
   ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer,
   ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String,
   ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String,
   ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
   ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String,
   ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As String, ByVal promedioComision As String, ByVal numSucursalPertenece As String,
ByVal NroTimbrado As String, ByVal numCaja As Long, ByVal vuelto As String, ByRef dtFormaCobro As DataTable, ByRef dtCheque As DataTable, ByVal dtTarjeta As DataTable, ByVal dtNotaCredito As DataTable, Optional ByVal codPedido As String = "0",
   Optional ByVal codpresupuesto As Long = 0, Optional ByVal entregado As Long = 0, Optional ByVal cuotas As String = "0") As Long

        ' A pedido code of "0" means no order. The literal "NULL" is later turned into DBNull by
        ' ValorParametro, so CODPEDIDO is stored as a database null.
        If codPedido = "0" Then
            codPedido = "NULL"
        End If
        ' This single command is reused for every statement. Each block resets CommandText and
        ' clears Parameters so that values from the previous statement do not carry over.
        Dim cmd As New SqlCommand
        ' ser and cnn are class-level fields, and the connection opened here is closed by
        ' ser.Cerrar in the Finally block whatever the outcome.
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        costo_promedio = 0

        ' Val returns 0 for an empty or non-numeric string as well as for "0", so any of these
        ' store CODCLIENTEPROFESIONAL as null through the "NULL" marker.
        If Val(codClienteprofesional) = 0 Then
            codClienteprofesional = "NULL"
        End If

        Dim d As Date
        d = Date.Parse(Now, formato)
        strFecha = d

        Dim tran As SqlClient.SqlTransaction
        ' The transaction is named so that the Rollback in the SqlException handler can refer to
        ' it by the same name.
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = tran

        ' A Nothing value becomes "" first, so the Replace calls cannot fail. The two replaces
        ' turn comma-decimal text into invariant text, for example "1.234,56" becomes "1234.56".
        promedioComision = If(promedioComision, "").Replace(".", "")
        promedioComision = promedioComision.Replace(",", ".")
        Dim i As Integer
        Dim coti1, coti2, importeForma As String
        Dim l As Integer
        Dim m As DataRow
        Dim codigoVenta, codigoIngreso, x As Long
        Dim codigoComprobanteActual, numero As String
        Try
            sql = ""
            ' One batch does the header work. CODVENTA is MAX+1 read under UPDLOCK and HOLDLOCK,
            ' so concurrent sales in other transactions wait instead of getting the same code. The
            ' order number starts at DETPC.ULTIMO+1, or 1 when no DETPC row matches, and the loop
            ' builds branch + timbrado + zero padding to 7 digits + order. It moves to the next
            ' order until no VENTAS row in this branch and comprobante has that NUMVENTA. For
            ' example, branch "001", timbrado "001" and order 45 give "001001" + "00000" + "45".
            ' DETPC.ULTIMO is then set to the order number used.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbNewLine &
                "@CODVENTA NUMERIC(9), @CONDICION INTEGER, " & vbNewLine &
                "@NUMEROCOMPROBANTE VARCHAR(20), " & vbNewLine &
                "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbNewLine &
                "@NUMORDEN NUMERIC(18), " & vbNewLine &
                "@NUMSUCURSAL AS CHAR(3), " & vbNewLine &
                "@NROTIMBRADO AS CHAR(3) " & vbNewLine &
                "SET @NUMSUCURSAL = @NUMSUCURSALPERTENECE" & vbNewLine &
                "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " &
                "SET @CONDICION = 10 " & vbNewLine &
                "SET @NROTIMBRADO = @NROTIMBRADOVENTA " & vbNewLine &
                "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO + 1,1) AS ULTIMO FROM DETPC D " & vbNewLine &
                "WHERE D.CODEMPRESA = " & codEmpresa & " " & vbNewLine &
                "AND D.CODSUCURSAL = " & codSucursal & " " & vbNewLine &
                "AND D.IP = @IP " & vbNewLine &
                "AND D.CODCOMPROBANTE = " & codCompro & ") " & vbNewLine &
                "IF @NUMORDEN IS NULL SET @NUMORDEN = 1 " & vbNewLine &
                "WHILE @CONDICION = 10 " & vbNewLine &
                "	BEGIN " & vbNewLine &
                "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbNewLine &
                "		SELECT @EXISTE=ISNULL(MAX(CODVENTA),0) FROM VENTAS " & vbNewLine &
                "       WHERE NUMVENTA = @NUMEROCOMPROBANTE1  " & vbNewLine &
                "       AND CODSUCURSAL = " & codSucursal & " " & vbNewLine &
                "       AND CODCOMPROBANTE = " & codComprobante & " " & vbNewLine &
                "		IF @EXISTE = 0 " & vbNewLine &
                "			BEGIN " & vbNewLine &
                "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbNewLine &
                "				SET @CONDICION = 20 " & vbNewLine &
                "			END " & vbNewLine &
                "		ELSE " & vbNewLine &
                "			BEGIN " & vbNewLine &
                "				SET @NUMORDEN = @NUMORDEN + 1 " & vbNewLine &
                "			END " & vbNewLine &
                "	END " & vbNewLine &
                "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, " &
                "CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, NUMVENTATIMBRADO, FECHAVENTA, " &
                "PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, " &
                "MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, " &
                "FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, " &
                "CODRUTA, CODCONDICION, CODLISTA, CODCHOFER, " &
                "PROMEDIOCOMISION, CODPEDIDO, ENTREGADO, CUOTAS) " & _
                " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " &
                codSucursal & ", " & codCliente & ", " & codComprobante &
                ", @NUMEROCOMPROBANTE1, @NUMORDEN, " &
                "'" & fechaVenta & "', @PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA" &
                ", @COTIZACION1, @COTIZACION2, @MODALIDAD, @TOTALEXENTA" &
                ", @TOTALGRAVADA, @TOTALIVA, @TOTALDESCUENTO, " & estado & ", GETDATE(), " & tipoprecio &
                ", @DIRENVIO, @COMISIONPROFESIONAL, @CODCLIENTEPROFESIONAL, " & codruta & ", " & codcondicion & ", " & codlista & ", " & codchofer &
                ", @PROMEDIOCOMISION, @CODPEDIDO, " & entregado & ", @CUOTAS) " & _
                "UPDATE DETPC SET ULTIMO =  @NUMORDEN " & _
                "WHERE IP = @IP " & _
                "AND CODEMPRESA = " & codEmpresa & " " & _
                "AND CODSUCURSAL = " & codSucursal & " " & _
                "AND CODCOMPROBANTE = " & codCompro & " " & _
                "SELECT @CODVENTA AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' Free-text and decimal values go in as parameters. Codes, dates and the line index
            ' are concatenated straight into the SQL text instead.
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' A null branch, timbrado or IP becomes an empty string, because AddWithValue with
            ' Nothing would leave the parameter without a value.
            cmd.Parameters.AddWithValue("@NUMSUCURSALPERTENECE", If(numSucursalPertenece, ""))
            cmd.Parameters.AddWithValue("@NROTIMBRADOVENTA", If(NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            ' ValorParametro maps the text "NULL" to DBNull and passes every other value through
            ' unchanged.
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", ValorParametro(porcendescuento))
            cmd.Parameters.AddWithValue("@TIPOVENTA", ValorParametro(tipoVenta))
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorParametro(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorParametro(cotizacion2))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", ValorParametro(total_exenta))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", ValorParametro(total_gravada))
            cmd.Parameters.AddWithValue("@TOTALIVA", ValorParametro(total_iva))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", ValorParametro(total_descuento))
            cmd.Parameters.AddWithValue("@COMISIONPROFESIONAL", ValorParametro(comisionprofesional))
            cmd.Parameters.AddWithValue("@CODCLIENTEPROFESIONAL", ValorParametro(codClienteprofesional))
            cmd.Parameters.AddWithValue("@PROMEDIOCOMISION", ValorParametro(promedioComision))
            cmd.Parameters.AddWithValue("@CODPEDIDO", ValorParametro(codPedido))
            cmd.Parameters.AddWithValue("@CUOTAS", ValorParametro(cuotas))
            ' The batch ends with one SELECT that returns the new sale code and the receipt
            ' number. If no row comes back, codigoVenta stays 0 and later rows are linked to code
            ' 0.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                codigoVenta = dr.Item("CODIGO")
                codigoComprobanteActual = dr.Item("NUMERO")
                dr.Close()
            End If


            Dim importe, precioventabruto, precioventaneto, precioventalista, costopromedio, ultimocosto As String
            Dim existencia As Decimal
            Dim existe As Integer
            Dim precio, cantidad, poriva, pordescuento, porcencomi As String
            Dim Codigo, Descripcion As String


            ' The first pass inserts every detail line before any stock is checked. A later stock
            ' failure therefore leaves these inserts uncommitted together with the header.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i)("cantidad")
                ' Each numeric column is normalized the same way: thousands dots are removed, then
                ' the decimal comma becomes a dot. For example, "2,5" becomes "2.5" and "1.000"
                ' becomes "1000".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                precioventabruto = detalles.Rows(i)("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")
                precioventaneto = detalles.Rows(i)("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")
                precioventalista = detalles.Rows(i)("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")


                costopromedio = detalles.Rows(i)("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                ultimocosto = detalles.Rows(i)("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                poriva = detalles.Rows(i)("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                pordescuento = detalles.Rows(i)("pordesc")
                pordescuento = pordescuento.Replace(".", "")
                pordescuento = pordescuento.Replace(",", ".")

                porcencomi = detalles.Rows(i)("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")

                Codigo = detalles.Rows(i)("Codigo")
                Descripcion = detalles.Rows(i)("Descripcion")

                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO, LINEAPEDIDO,DESCRIPCIONPRODUCTO) VALUES (@CODPRODUCTO, " & codigoVenta & ", @CODMONEDA, @CANTIDAD, @PRECIOVENTABRUTO, @PRECIOVENTANETO, @PRECIOVENTALISTA, @COSTOPROMEDIO, @COSTOULTIMO, @IVA, @DESC, @PORCENCOMI, " & i & " + 1, @LINEAPEDIDO, @DESCRIPCION) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", ValorParametro(detalles.Rows(i)("Codproducto")))
                cmd.Parameters.AddWithValue("@CODMONEDA", ValorParametro(detalles.Rows(i)("codmoneda")))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorParametro(cantidad))
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO", ValorParametro(precioventabruto))
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO", ValorParametro(precioventaneto))
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA", ValorParametro(precioventalista))
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", ValorParametro(costopromedio))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", ValorParametro(ultimocosto))
                cmd.Parameters.AddWithValue("@IVA", ValorParametro(poriva))
                cmd.Parameters.AddWithValue("@DESC", ValorParametro(pordescuento))
                cmd.Parameters.AddWithValue("@PORCENCOMI", ValorParametro(porcencomi))
                ' LINEAPEDIDO is taken from the row as-is, so a DBNull value stays null, and so
                ' does the literal "NULL".
                cmd.Parameters.AddWithValue("@LINEAPEDIDO", ValorParametro(detalles.Rows(i)("LINEAPEDIDO")))
                ' A Nothing description is sent as an empty string, not as a database null.
                cmd.Parameters.AddWithValue("@DESCRIPCION", If(Descripcion, ""))
                cmd.ExecuteNonQuery()
            Next

            ' The second pass checks and moves stock one product at a time, in the same order as
            ' the detail lines.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                ' ISNULL turns a null CODPRODUCTO into 0, which the code below treats the same as
                ' a missing row.
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE, CANTIDAD AS EXISTENCIA FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", ValorParametro(detalles.Rows(i)("CODPRODUCTO")))
                dr = cmd.ExecuteReader
                existe = 0
                existencia = 0
                Try
                    ' When no PRODUCTOSUCURSAL row exists, Read returns False and reading Item
                    ' throws. The empty Catch absorbs that, so existe and existencia stay 0 and
                    ' the reader is still closed in Finally.
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        existe = 0
                    Else
                        existe = 1
                        existencia = dr.Item("EXISTENCIA")
                    End If
                Catch

                Finally
                    dr.Close()
                End Try
                ' The raw cantidad value is converted with the current culture, not with the
                ' normalized text. A positive quantity against a missing row, where existencia is
                ' 0, always fails this check.
                Dim cantidadVendida As Decimal = detalles.Rows(i)("cantidad")
                If cantidadVendida > existencia Then
                    codigoVenta = 0
                    ' Products must have existencia at least equal to the quantity sold. Otherwise
                    ' codigoVenta is zeroed, the user is warned, and Exit Try skips every
                    ' remaining step including Commit, so the method returns 0.
                    MsgBox("El producto: " + detalles.Rows(i)("CODIGO") + " " + detalles.Rows(i)("DESCRIPCION") + " no tiene suficiente stock!!!...", MsgBoxStyle.Critical, "ADVERTENCIA !!!")
                    Exit Try
                Else
                    cantidad = detalles.Rows(i)("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    ' A new stock row is created only when the product had no PRODUCTOSUCURSAL
                    ' row. Its starting CANTIDAD is the negated quantity, so it begins at minus
                    ' the units sold.
                    If existe = 0 Then
                        sql = ""
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, " & _
                                "CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES" & _
                                " (@CODPRODUCTO, " & codSucursal & ", " & _
                                "@CANTIDAD *-1, 0, '" & fechaVenta & "', GETDATE())"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                                "WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                    End If

                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", ValorParametro(detalles.Rows(i)("Codproducto")))
                    ' The quantity is parsed with the invariant culture from the normalized text.
                    ' For example, "1.234,5" becomes "1234.5", which gives 1234.5.
                    cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, NumberStyles.Number, CultureInfo.InvariantCulture))
                    cmd.ExecuteNonQuery()

                End If
            Next

            'cuentas a cobrar

            If (estado = 0 And Val(modalidad) = 1) Then
                For i = 0 To detcobranza.Rows.Count - 1
                    importe = detcobranza.Rows(i)("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                          "VALUES (" & codigoVenta & ", @CUOTA, " & codUsuario & ", " & codEmpresa & ", @FECHAVCTO, @IMPORTE, @IMPORTE, " & "GETDATE())"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CUOTA", ValorParametro(detcobranza.Rows(i)("cuota")))
                    ' The due date is passed as the DataTable value without conversion or NULL
                    ' mapping.
                    cmd.Parameters.AddWithValue("@FECHAVCTO", detcobranza.Rows(i)("vencimiento"))
                    cmd.Parameters.AddWithValue("@IMPORTE", ValorParametro(importe))
                    cmd.ExecuteNonQuery()
                Next
            End If

            'Actualizar ventas a presupuestos
            If codpresupuesto > 0 Then
                sql = ""
                ' A positive budget code links that budget to this sale. This UPDATE has no
                ' parameters, and the Parameters collection still holds values from the last
                ' statement, which SQL Server accepts.
                sql = "UPDATE PRESUPUESTOVENTAS SET CODVENTAS = " & codigoVenta & " WHERE CODPRESUPUESTO = " & codpresupuesto & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' The cash receipt block runs only when at least one payment form is given. Cheques,
            ' cards and credit notes are written only inside it, so they are skipped when
            ' dtFormaCobro is empty.
            If dtFormaCobro.Rows.Count > 0 Then
                ' The change amount is normalized like the other amounts before being sent. For
                ' example, "5.000" becomes "5000".
                vuelto = vuelto.Replace(".", "")
                vuelto = vuelto.Replace(",", ".")
                sql = ""
                ' CODINGRESO is reserved as MAX+1 under UPDLOCK and HOLDLOCK, the same way as
                ' CODVENTA. The batch inserts the receipt, links it to the sale in
                ' CAJAFACTURASCOBRADAS, and returns the new code.
                sql = "DECLARE @CODIGO NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESO),0) + 1 FROM CAJAINGRESOS WITH (UPDLOCK, HOLDLOCK))" & vbNewLine &
                  "INSERT INTO CAJAINGRESOS(CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, " &
                  "NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, FECINGRESO, FECGRA, " &
                  "OBSERVACION) " &
                  "VALUES(@CODIGO, 0, " & codUsuario & ", " & codEmpresa & ", " & numCaja & ", " &
                  codMoneda & ", @COTIZACION1, @COTIZACION2, @VUELTO, " &
                  "'" & fechaVenta & "', GETDATE(), '') " & vbNewLine &
                  "INSERT INTO CAJAFACTURASCOBRADAS(CODINGRESO, CODVENTA) " &
                  "VALUES(@CODIGO, " & codigoVenta & ") " &
                  "SELECT @CODIGO AS CODIGO "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@COTIZACION1", ValorParametro(cotizacion1))
                cmd.Parameters.AddWithValue("@COTIZACION2", ValorParametro(cotizacion2))
                cmd.Parameters.AddWithValue("@VUELTO", ValorParametro(vuelto))
                dr = cmd.ExecuteReader
                If dr.HasRows = True Then
                    dr.Read()
                    codigoIngreso = dr.Item("CODIGO")
                    dr.Close()
                End If

                sql = ""
                ' Each payment form row becomes one CAJAFORMACOBRO row, with its Linea value used
                ' as CODFORMACOBRO. The cheque, card and credit-note rows then join back through
                ' that Linea.
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    coti1 = dtFormaCobro.Rows(i)("Cotizacion1")
                    coti2 = dtFormaCobro.Rows(i)("Cotizacion2")
                    importeForma = dtFormaCobro.Rows(i)("ImporteFormaCobro")
                    coti1 = coti1.Replace(".", "")
                    coti1 = coti1.Replace(",", ".")
                    coti2 = coti2.Replace(".", "")
                    coti2 = coti2.Replace(",", ".")
                    importeForma = importeForma.Replace(".", "")
                    importeForma = importeForma.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJAFORMACOBRO(CODFORMACOBRO, CODINGRESO, CODFORCOBRO, " &
                          "CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " &
                          "VALUES(@LINEA, " & codigoIngreso & ", " &
                          "@CODFORCOBRO, " &
                          "@CODMONEDA, @COTIZACION1, " &
                          "@COTIZACION2, @IMPORTE)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@LINEA", ValorParametro(dtFormaCobro.Rows(i)("Linea")))
                    cmd.Parameters.AddWithValue("@CODFORCOBRO", ValorParametro(dtFormaCobro.Rows(i)("CodForCobro")))
                    cmd.Parameters.AddWithValue("@CODMONEDA", ValorParametro(dtFormaCobro.Rows(i)("CodMoneda")))
                    cmd.Parameters.AddWithValue("@COTIZACION1", ValorParametro(coti1))
                    cmd.Parameters.AddWithValue("@COTIZACION2", ValorParametro(coti2))
                    cmd.Parameters.AddWithValue("@IMPORTE", ValorParametro(importeForma))
                    cmd.ExecuteNonQuery()
                Next

                sql = ""
                ' Each cheque takes its amount, currency and exchange rates from the payment form
                ' row with the same Linea. If Find returns Nothing, m(...) raises an exception
                ' that is not a SqlException, so it leaves the method after Finally closes the
                ' connection.
                For i = 0 To dtCheque.Rows.Count - 1
                    l = dtCheque.Rows(i)("Linea")
                    ' DataRowCollection.Find searches by the table's primary key and throws when
                    ' dtFormaCobro has none.
                    m = dtFormaCobro.Rows.Find(l)
                    coti1 = m("Cotizacion1")
                    coti2 = m("Cotizacion2")
                    importeForma = m("ImporteFormaCobro")
                    coti1 = coti1.Replace(".", "")
                    coti1 = coti1.Replace(",", ".")
                    coti2 = coti2.Replace(".", "")
                    coti2 = coti2.Replace(",", ".")
                    importeForma = importeForma.Replace(".", "")
                    importeForma = importeForma.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, " &
                          "CODINGRESO, " &
                          "CODBANCO, " &
                          "NUMCHEQUE, " &
                          "CODMONEDA, " &
                          "CODSUCURSAL, " &
                          "CODESTADO, " &
                          "CODUSUARIO, " &
                          "CODEMPRESA, " &
                          "FECHAVCTO, " &
                          "IMPORTE, " &
                          "COTIZACION1, " &
                          "COTIZACION2, " &
                          "FECGRA, " &
                          "LIBRADOR) " &
                          "VALUES(" & l & ", " &
                          codigoIngreso & ", " &
                          "@CODBANCO, " &
                          "@NUMCHEQUE, " &
                          "@CODMONEDA, " &
                          codSucursal & ", " &
                          "@CODESTADO, " &
                          codUsuario & ", " &
                          codEmpresa & ", " &
                          "@FECHAVCTO, " &
                          "@IMPORTE, " &
                          "@COTIZACION1, " &
                          "@COTIZACION2, GETDATE(), " &
                          "@LIBRADOR)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODBANCO", ValorParametro(dtCheque.Rows(i)("CodBanco")))
                    cmd.Parameters.AddWithValue("@CODMONEDA", ValorParametro(m("CodMoneda")))
                    cmd.Parameters.AddWithValue("@CODESTADO", ValorParametro(dtCheque.Rows(i)("CodEstado")))
                    cmd.Parameters.AddWithValue("@IMPORTE", ValorParametro(importeForma))
                    cmd.Parameters.AddWithValue("@COTIZACION1", ValorParametro(coti1))
                    cmd.Parameters.AddWithValue("@COTIZACION2", ValorParametro(coti2))
                    ' Cheque number, due date and drawer are passed as raw DataTable values and
                    ' are not mapped through ValorParametro.
                    cmd.Parameters.AddWithValue("@NUMCHEQUE", dtCheque.Rows(i)("Numero"))
                    cmd.Parameters.AddWithValue("@FECHAVCTO", dtCheque.Rows(i)("Vencimiento"))
                    cmd.Parameters.AddWithValue("@LIBRADOR", dtCheque.Rows(i)("Librador"))
                    cmd.ExecuteNonQuery()
                Next


                sql = ""

                ' Cards follow the same Linea lookup as cheques. Each card row is stored with
                ' ESTADO 0 and the amount and rates of its payment form.
                For i = 0 To dtTarjeta.Rows.Count - 1
                    l = dtTarjeta.Rows(i)("Linea")
                    m = dtFormaCobro.Rows.Find(l)
                    coti1 = m("Cotizacion1")
                    coti2 = m("Cotizacion2")
                    importeForma = m("ImporteFormaCobro")
                    coti1 = coti1.Replace(".", "")
                    coti1 = coti1.Replace(",", ".")
                    coti2 = coti2.Replace(".", "")
                    coti2 = coti2.Replace(",", ".")
                    importeForma = importeForma.Replace(".", "")
                    importeForma = importeForma.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJATARJETAS(CODFORMACOBRO, " &
                                              "CODINGRESO, " &
                                              "CODTARJETA, " &
                                              "NUMTARJETA, " &
                                              "IMPORTE, " &
                                              "ESTADO, " &
                                              "CODMONEDA, " &
                                              "COTIZACION1, " &
                                              "COTIZACION2) " &
                                              "VALUES(" & l & ", " &
                                              codigoIngreso & ", " &
                                              "@CODTARJETA, " &
                                              "@NUMTARJETA, " &
                                              "@IMPORTE, " &
                                              "0, " &
                                              "@CODMONEDA, " &
                                              "@COTIZACION1, " &
                                              "@COTIZACION2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODTARJETA", ValorParametro(dtTarjeta.Rows(i)("CodTarjeta")))
                    cmd.Parameters.AddWithValue("@IMPORTE", ValorParametro(importeForma))
                    cmd.Parameters.AddWithValue("@CODMONEDA", ValorParametro(m("CodMoneda")))
                    cmd.Parameters.AddWithValue("@COTIZACION1", ValorParametro(coti1))
                    cmd.Parameters.AddWithValue("@COTIZACION2", ValorParametro(coti2))
                    cmd.Parameters.AddWithValue("@NUMTARJETA", dtTarjeta.Rows(i)("Numero"))
                    cmd.ExecuteNonQuery()
                Next

                Dim c_compro_nc As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codEmpresa)
                sql = ""
                ' Credit notes also resolve their payment form by Linea. CODFORCOBRO, the currency
                ' and the amounts all come from that form row, and only the note number comes from
                ' dtNotaCredito.
                For i = 0 To dtNotaCredito.Rows.Count - 1
                    l = dtNotaCredito.Rows(i)("Linea")
                    m = dtFormaCobro.Rows.Find(l)
                    coti1 = m("Cotizacion1")
                    coti2 = m("Cotizacion2")
                    importeForma = m("ImporteFormaCobro")
                    coti1 = coti1.Replace(".", "")
                    coti1 = coti1.Replace(",", ".")
                    coti2 = coti2.Replace(".", "")
                    coti2 = coti2.Replace(",", ".")
                    importeForma = importeForma.Replace(".", "")
                    importeForma = importeForma.Replace(",", ".")
                    sql = ""
                    sql = "INSERT CAJANOTACREDITO(CODFORMACOBRO, " &
                                              "CODINGRESO, " &
                                              "CODFORCOBRO, " &
                                              "NUMNOTACREDITO, " &
                                              "IMPORTE, " &
                                              "ESTADO, " &
                                              "CODMONEDA, " &
                                              "COTIZACION1, " &
                                              "COTIZACION2) " &
                                              "VALUES(" & l & ", " &
                                              codigoIngreso & ", " &
                                              "@CODFORCOBRO, " &
                                              "@NUMNOTACREDITO, " &
                                              "@IMPORTE, " &
                                              "0, " &
                                              "@CODMONEDA, @COTIZACION1, @COTIZACION2)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODFORCOBRO", ValorParametro(m("CodForCobro")))
                    cmd.Parameters.AddWithValue("@IMPORTE", ValorParametro(importeForma))
                    cmd.Parameters.AddWithValue("@CODMONEDA", ValorParametro(m("CodMoneda")))
                    cmd.Parameters.AddWithValue("@COTIZACION1", ValorParametro(coti1))
                    cmd.Parameters.AddWithValue("@COTIZACION2", ValorParametro(coti2))
                    cmd.Parameters.AddWithValue("@NUMNOTACREDITO", dtNotaCredito.Rows(i)("Numero"))
                    cmd.ExecuteNonQuery()
                Next
            End If

            ' Parameters are cleared so the audit call starts with an empty collection on the
            ' shared command. That command is still bound to the open connection and transaction.
            cmd.Parameters.Clear()
            ' The audit entry uses text descriptions of branch, comprobante type, currency and
            ' client, together with the receipt number returned by the header batch. importe holds
            ' the last instalment amount from the receivables loop, or Nothing when that loop did
            ' not run.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                    sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", codigoComprobanteActual,
                    sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), importe, detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)




            ' Commit runs only after every step above has succeeded. Only then does the return
            ' value become the sale code.
            tran.Commit()
            x = codigoVenta
        Catch ex As SqlException
            MsgBox("Error" & vbNewLine & ex.Message)
            Try
                ' The rollback uses the name the transaction was started with.
                tran.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                ' If the rollback itself fails while the transaction still has a connection, the
                ' second error is shown and the method returns 0 at once. Finally still closes the
                ' connection.
                If Not tran.Connection Is Nothing Then
                    MsgBox("Error" & vbNewLine & ex2.Message)
                    x = 0
                    Return x
                End If
            End Try
            ' After a handled SqlException the result is 0, so callers can treat 0 as "sale not
            ' saved".
            x = 0
        Finally
            ser.Cerrar(cnn)
        End Try
        Return x
    End Function

    ''' <summary>
    ''' Maps the text "NULL", ignoring case and surrounding spaces, to DBNull.Value so the marker
    ''' strings set above reach the database as nulls. For example, " null " becomes DBNull. Empty
    ''' strings, numbers and existing DBNull values pass through unchanged.
    ''' </summary>
    Private Shared Function ValorParametro(ByVal valor As Object) As Object
        If TypeOf valor Is String AndAlso String.Equals(CStr(valor).Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor
    End Function


End Class
