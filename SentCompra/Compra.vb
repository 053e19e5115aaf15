' Records supplier purchases in SQL Server and keeps branch stock, product costs, sale prices and
' payable instalments in step with them. Saving runs the COMPRAS header, its COMPRASDETALLE lines,
' the stock changes, the FACTURAPAGAR instalments, the PRECIO rows and the links to expense
' purchases inside one named transaction, and rolls all of them back on any error. Editing and
' deleting first call InsertarAuditoria on a separate connection and stop when it returns False;
' editing takes the stored lines out of stock before it writes the new ones. Quantities and
' amounts from the caller's tables arrive as text with dot grouping and a comma decimal, and they
' pass through a dot strip and a comma-to-dot swap before Numero parses them. Within a call, one
' SqlCommand is reused through Parametro, so a parameter bound for an earlier statement stays
' available to later ones.
Imports System.Data.SqlClient
''' <summary>
''' Each method opens its own connection through ser and keeps it in the shared cnn field. Because
''' sql, cnn, cmd, dr and the per-line scratch strings are all fields, an instance carries only one
''' call at a time. Also, InsertarAuditoria closes the connection it left in cnn before its caller
''' reopens that field.
''' </summary>
Public Class Compra

    ''' <summary>
    ''' Holds the text of the statement about to run. Each step overwrites it before assigning
    ''' CommandText, so it only ever holds the latest statement.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' Used by drDetalle and InsertarAuditoria. insertar declares a local cmd of the same name, and
    ''' the edit methods create theirs with cnn.CreateCommand.
    ''' </summary>
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Shared reader. insertar and Modificar close it in Finally before the next command runs on
    ''' the same connection, while drDetalle and drfacpag return it still open.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Receives the connection returned by ser.Abrir in every method. Whatever SqlConnection was
    ''' built just before that call is replaced by it.
    ''' </summary>
    Dim cnn As SqlConnection
    ''' <summary>
    ''' Gives out open connections through Abrir and takes them back through Cerrar. insertar,
    ''' drDetalle, drfacpag and InsertarAuditoria replace it with a new instance before opening.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Used only by insertar, which gets the next CODCOMPRA from it through MaximoMas1.
    ''' </summary>
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    ''' <summary>
    ''' Receives a new DataSet on every fill, so a DataSet already returned to a caller is not
    ''' changed by a later call.
    ''' </summary>
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' Text of the current time in the current culture. It is pasted as a quoted literal into the
    ''' FECGRA columns written by insertar and Modificar.
    ''' </summary>
    Dim strFecha As String
    ''' <summary>
    ''' es-PY culture, used only to parse the current time into b. The True argument lets the user's
    ''' own overrides of that culture apply.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    ''' <summary>
    ''' Current time after being turned into text and read back with formato. Its text form becomes
    ''' strFecha.
    ''' </summary>
    Dim b As DateTime

    ''' <summary>
    ''' Scratch strings for one detail row at a time. Each takes a raw cell and then the separator
    ''' conversion Numero needs. Because they are fields, after a loop they hold only the last row's
    ''' values.
    ''' </summary>
    Dim cantidad As String
    Dim costo As String
    Dim costoprorrateadoR As String
    Dim poriva As String
    Dim ultimocosto As String
    Dim costobruto As String
    Dim costo_promedio As String
    Dim costoppmaestro As String
    Dim mayorista As String
    Dim detalle As String

    ''' <summary>
    ''' Saves a new purchase with everything it moves in one transaction and returns the new
    ''' CODCOMPRA, or 0 when any step throws. detalles must offer the columns Codproducto, cantidad,
    ''' costopromedio, costoppmaestro, costo, costobruto, UltimoCosto, poriva, sugemayo, sugedeta,
    ''' COTIZACION and COHEFICIENTE. detpaganza must offer cuota, vencimiento and importe, and
    ''' detaux must offer Historia. detPorcentajePrecio needs CODTIPOCLIENTE when grabarPorcentaje
    ''' is False.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                              ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, _
                              ByVal codigo_comprobante As Long, _
                              ByVal numero_compra As String, _
                              ByVal fecha_compra As String, _
                             ByVal fecha_Fiscal As String, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                                ByVal total_exenta As String, _
                              ByVal total_gravada As String, _
                              ByVal total_iva As String, _
                              ByVal total_compra As String, _
                              ByVal total_comprabruto As String, _
                             ByVal total_descuento As String, _
                             ByVal numresponsable As String, _
                              ByVal detalles As DataTable, _
                              ByVal detpaganza As DataTable, _
                              ByVal codigo_ip As String, _
                              ByVal codigo_tipogastodet As Long, _
                              ByVal codigo_centrocosto As Long, _
                              ByVal modalidadPago As Integer, _
                              ByVal detPorcentajePrecio As DataTable, _
                              ByVal grabarPorcentaje As Boolean, _
                              ByVal facturas As String, _
                              ByVal timbrado As String, _
                              ByVal detaux As DataTable, _
                              ByVal marca As Long, Optional ByVal cotizacion3 As String = "") As Long

        Dim codigo_compra As Long
        Dim MaxId As Long = 0
        Dim cmd As New SqlCommand
        ' A new ser is created and cnn is taken from its Abrir. The SqlConnection built on the
        ' next line is replaced at once by that open connection.
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' The key is fetched on the open connection before the transaction begins, so the lookup
        ' is not part of it. A result of 0 is turned into 1, which gives the first purchase code
        ' 1.
        MaxId = max.MaximoMas1("CODCOMPRA", "COMPRAS", cnn)
        If MaxId = 0 Then MaxId = 1
        codigo_compra = MaxId
        Dim myTrans As SqlTransaction

        ' cotizacion3 is the only header rate converted here. Dots are dropped and the comma
        ' becomes the decimal point, so 7.250,50 becomes 7250.50. cotizacion1, cotizacion2 and the
        ' totals go to Numero as given, so they must already use a dot decimal with no grouping.
        Dim valor_temporal As String = cotizacion3
        valor_temporal = valor_temporal.Replace(".", "")
        valor_temporal = valor_temporal.Replace(",", ".")

        ' Now is turned into text and parsed back with es-PY. The resulting strFecha stamps FECGRA
        ' on the COMPRAS, COMPRASDETALLE, PRODUCTOSUCURSAL and FACTURAPAGAR rows of this call,
        ' while PRECIO rows use GETDATE instead.
        b = DateTime.Parse(Now, formato)
        strFecha = CType(b, String)

        ' Named transaction. The Catch rolls it back by the same name, which undoes the header,
        ' the lines, the cost, stock and price changes, the instalments and the links together.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        ' One command carries every statement of the call. Parametro adds a name the first time
        ' and later only changes its value. So header parameters such as @FECHACOMPRA and @COTIZ1
        ' are still bound when the stock and price statements below use them.
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            'Proceso de Insercion
            '****************************************************************************************
            'insercion de las tablas de la compra
            cmd.Parameters.AddWithValue("@NUMCOMPRA", If(numero_compra, ""))
            ' A Nothing string is sent as empty text instead of null. These names are added
            ' directly because each is bound only once in this call.
            cmd.Parameters.AddWithValue("@FECHACOMPRA", If(fecha_compra, ""))
            cmd.Parameters.AddWithValue("@NUMRESPONSABLE", If(numresponsable, ""))
            cmd.Parameters.AddWithValue("@FACTURAS", If(facturas, ""))
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            cmd.Parameters.AddWithValue("@FECHAFISCAL", If(fecha_Fiscal, ""))
            ' Numero parses with the invariant culture. So 7000.5 reads as 7000.5, but a grouped
            ' 7.000 would read as 7, and 7.000,5 fails and rolls the purchase back.
            Parametro(cmd, "@COTIZ1", Numero(cotizacion1))
            Parametro(cmd, "@COTIZ2", Numero(cotizacion2))
            Parametro(cmd, "@COTIZ3", Numero(valor_temporal))
            Parametro(cmd, "@TOTEXENTA", Numero(total_exenta))
            Parametro(cmd, "@TOTGRAVADA", Numero(total_gravada))
            Parametro(cmd, "@TOTIVA", Numero(total_iva))
            Parametro(cmd, "@TOTCOMPRA", Numero(total_compra))
            Parametro(cmd, "@TOTDESCUENTO", Numero(total_descuento))
            Parametro(cmd, "@TOTBRUTO", Numero(total_comprabruto))
            sql = ""
            ' Codes are concatenated as numbers, while text and amounts go through parameters.
            ' RES_CODEMPRESA takes codigo_empresa a second time, and FECGRA takes the strFecha
            ' literal.
            sql = " INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & _
                  " CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPRA, FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, " & _
                  " COTIZACION1, COTIZACION2, COTIZACION3, MODALIDADPAGO, " & _
                  " TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA, " & _
                  " TOTALDESCUENTO, FECGRA, CODTIPOGASTODET, CODCENTRO, " & _
                  " FACTURAS, TIMBRADO,TOTALCOMPRABRUTO,FECHAFISCAL) " & _
                  " VALUES (" & codigo_compra & ", " & codigo_moneda & ", " & codigo_usuario & ", " & _
                  codigo_empresa & ", " & codigo_sucursal & ", " & _
                   codigo_proveedor & ", " & codigo_comprobante & ", @NUMCOMPRA, @FECHACOMPRA, @NUMRESPONSABLE, " & _
                     codigo_empresa & ", @COTIZ1, @COTIZ2, @COTIZ3, " & _
                      modalidadPago & ", @TOTEXENTA, @TOTGRAVADA, @TOTIVA, @TOTCOMPRA, " & _
                     "@TOTDESCUENTO, '" & strFecha & "', " & codigo_tipogastodet & ", " & codigo_centrocosto & ", " & _
                     "@FACTURAS, @TIMBRADO,@TOTBRUTO,@FECHAFISCAL) "
            cmd.CommandText = sql
            ' The header is written first, so the detail, instalment and link rows below all carry
            ' a codigo_compra that already exists in COMPRAS.
            cmd.ExecuteNonQuery()

            ' First pass over the lines. Each line writes its COMPRASDETALLE row and then updates
            ' the product's cost fields, and @PROD is shared by both statements.
            For cont = 0 To detalles.Rows.Count - 1
                ' Conversion example: the cell 1.250,75 loses its dot to become 1250,75, and the
                ' comma becomes the decimal point, giving 1250.75. A cell already written as
                ' 1250.75 would become 125075. A DBNull cell fails the conversion to String, and
                ' an empty one makes Numero throw; either rolls back the whole purchase.
                cantidad = detalles.Rows(cont)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo_promedio = detalles.Rows(cont)("costopromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                costoppmaestro = detalles.Rows(cont)("costoppmaestro")
                costoppmaestro = costoppmaestro.Replace(".", "")
                costoppmaestro = costoppmaestro.Replace(",", ".")

                costo = detalles.Rows(cont)("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costobruto = detalles.Rows(cont)("costobruto")
                costobruto = costobruto.Replace(".", "")
                costobruto = costobruto.Replace(",", ".")

                ultimocosto = detalles.Rows(cont)("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                poriva = detalles.Rows(cont)("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                mayorista = detalles.Rows(cont)("sugemayo")
                mayorista = mayorista.Replace(".", "")
                mayorista = mayorista.Replace(",", ".")

                detalle = detalles.Rows(cont)("sugedeta")
                detalle = detalle.Replace(".", "")
                detalle = detalle.Replace(",", ".")

                ' The product code is bound as the cell holds it, without Numero. It also keys the
                ' PRODUCTOS update below.
                Parametro(cmd, "@PROD", detalles.Rows(cont)("Codproducto"))
                Parametro(cmd, "@COSTOPROM", Numero(costo_promedio))
                Parametro(cmd, "@CANT", Numero(cantidad))
                Parametro(cmd, "@IVA", Numero(poriva))
                Parametro(cmd, "@COSTO", Numero(costo))
                Parametro(cmd, "@COSTOBRUTO", Numero(costobruto))
                Parametro(cmd, "@PRECIOMAY", Numero(mayorista))
                Parametro(cmd, "@PRECIOMIN", Numero(detalle))
                sql = ""

                ' codigo_compra and the strFecha stamp are literals. PRECIOMAY and PRECIOMIN store
                ' the converted sugemayo and sugedeta values of the line.
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOPROMEDIO, CANTIDADCOMPRA, " & _
                     "IVA, COSTOUNITARIO, COSTOBRUTO, FECGRA, PRECIOMAY, PRECIOMIN) " & _
                     " VALUES (@PROD, " & codigo_compra & ",@COSTOPROM, @CANT, " & _
                     "@IVA, @COSTO, @COSTOBRUTO, '" & strFecha & "', " & _
                     "@PRECIOMAY, @PRECIOMIN)"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' These two are bound after the detail insert because only the PRODUCTOS update
                ' uses them.
                Parametro(cmd, "@ULTCOSTO", Numero(ultimocosto))
                Parametro(cmd, "@COSTOPP", Numero(costoppmaestro))
                sql = ""
                ' SQL Server evaluates every right-hand side against the row as it was before the
                ' update. So an old ULTIMOCOSTO of 100 and a new value of 120 leave COSTOANTERIOR
                ' at 100 and ULTIMOCOSTO at 120. A product listed twice in detalles shifts its
                ' costs once per listing.
                sql = "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @ULTCOSTO, " & _
                " COSTOPP = @COSTOPP " & _
                "WHERE CODPRODUCTO = @PROD"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' Second pass: adds the bought quantities to the stock of codigo_sucursal, and creates
            ' the branch row when the product has none.
            For cont = 0 To detalles.Rows.Count - 1
                Parametro(cmd, "@PROD", detalles.Rows(cont)("CODPRODUCTO"))
                sql = ""
                ' When the product has no stock row in this branch, no row comes back. The While
                ' body never runs and existe stays 0, which selects the insert.
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE " & _
                        "FROM PRODUCTOSUCURSAL " & _
                        "WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & _
                        "CODPRODUCTO = @PROD"

                cmd.CommandText = sql
                ' The reader must be closed before the next ExecuteNonQuery on this connection,
                ' which the Finally does. An error while reading is only shown, and the line goes
                ' on with existe as far as it got.
                dr = cmd.ExecuteReader
                Dim existe As Integer = 0
                Try
                    While dr.Read

                        ' EXISTE holds the product code itself, so any nonzero code marks the row
                        ' as present.
                        If dr("existe") = 0 Then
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

                ' Read again because the first pass left cantidad holding the last line's value.
                cantidad = detalles.Rows(cont)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                Parametro(cmd, "@CANT", Numero(cantidad))
                If existe = 0 Then
                    sql = ""
                    ' A new branch row starts with the bought quantity and STOCKINICIAL 0.
                    ' ULTIMOINVENTARIO takes the header's @FECHACOMPRA, which is still bound on
                    ' cmd.
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                          "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                          "VALUES (@PROD, " & codigo_sucursal & ", @CANT, 0, @FECHACOMPRA, '" & strFecha & "')"
                Else
                    sql = ""
                    ' Adds to the stored stock, so 40 in stock plus 12 bought gives 52.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANT WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & _
                    "CODPRODUCTO = @PROD"
                End If
                cmd.CommandText = sql
                ' Either statement runs here, with @PROD and @CANT bound for this line.
                cmd.ExecuteNonQuery()

            Next

            ' Instalments are written only when marca is not 1. With marca 1 the loop still runs
            ' but writes nothing.
            For cont = 0 To detpaganza.Rows.Count - 1

                If marca <> 1 Then

                    Dim importe As String
                    importe = detpaganza.Rows(cont)("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")

                    ' cuota and vencimiento are bound as the cells hold them. Only importe goes
                    ' through the separator conversion.
                    Parametro(cmd, "@CUOTA", detpaganza.Rows(cont)("cuota"))
                    Parametro(cmd, "@VENCE", detpaganza.Rows(cont)("vencimiento"))
                    Parametro(cmd, "@IMPORTE", Numero(importe))
                    sql = ""
                    ' @IMPORTE fills both IMPORTECUOTA and SALDOCUOTA, so each instalment starts
                    ' fully outstanding, e.g. 500000 owed and 500000 still due.
                    sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                          "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                          "VALUES (" & codigo_compra & ", @CUOTA, " & codigo_usuario & ", " & "" & codigo_empresa & ", " & _
                          "@VENCE, @IMPORTE, @IMPORTE, '" & strFecha & "')"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                End If

            Next

            ' With grabarPorcentaje True, each line writes prices for client types 1 and 2 from
            ' sugemayo and sugedeta. Otherwise the client types come from the rows of
            ' detPorcentajePrecio.
            If grabarPorcentaje Then
                For cont = 0 To detalles.Rows.Count - 1
                    ' i is both the loop index and the CODTIPOCLIENTE written: 1 goes with
                    ' sugemayo and 2 with sugedeta.
                    For i = 1 To 2
                        Dim precio As String = "0"
                        If i = 1 Then
                            precio = detalles.Rows(cont)("sugemayo")
                            precio = precio.Replace(".", "")
                            precio = precio.Replace(",", ".")
                        End If

                        If i = 2 Then
                            precio = detalles.Rows(cont)("sugedeta")
                            precio = precio.Replace(".", "")
                            precio = precio.Replace(",", ".")
                        End If


                        Dim cotizacion As String
                        ' COTIZACION and COHEFICIENTE come from the same line for both values of
                        ' i, and are converted before the zero check.
                        cotizacion = detalles.Rows(cont)("COTIZACION")
                        cotizacion = cotizacion.Replace(".", "")
                        cotizacion = cotizacion.Replace(",", ".")

                        Dim coheficiente As String
                        coheficiente = detalles.Rows(cont)("COHEFICIENTE")
                        coheficiente = coheficiente.Replace(".", "")
                        coheficiente = coheficiente.Replace(",", ".")

                        ' Only the exact text 0 skips the write. A cell of 0,00 becomes 0.00,
                        ' which differs from 0 and is written.
                        If precio <> "0" Then
                            sql = ""
                            ' The batch finds the branch whose NUMSUCURSAL is CEN and the
                            ' product's own currency, divides the price by @COHEF into a
                            ' NUMERIC(18,5), and scales it by @COTIZ1 over the line's @COTIZ.
                            ' Example: price 110 with coefficient 1.1 gives 100, and with @COTIZ1
                            ' 7000 and @COTIZ 1 gives 700000.00000. A coefficient or @COTIZ of 0
                            ' raises a divide-by-zero error and rolls back the purchase. An
                            ' existing PRECIO row for the same type, branch, product and company
                            ' is updated; otherwise a row is inserted with the CODPRIORIDAD whose
                            ' ORDEN is 1.
                            sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), " & _
                            "	@CODSUCURSAL AS NUMERIC(9), " & _
                            "	@CODPRODUCTO AS NUMERIC(9), " & _
                            "	@CODUSUARIO AS NUMERIC(9), " & _
                            "	@CODEMPRESA AS NUMERIC(9), " & _
                            "	@MONEDAPRODUCTO AS NUMERIC(9), " & _
                            "	@PRECIOVENTA AS NUMERIC(18,5), " & _
                            "	@COTIZACION AS NUMERIC(18,5) " & _
                            "SET	@CODTIPOCLIENTE = " & i & " " & _
                            "SET	@CODSUCURSAL	= (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = 'CEN') " & _
                            "SET	@CODPRODUCTO	= @PROD " & _
                            "SET	@CODUSUARIO	= " & codigo_usuario & " " & _
                            "SET	@CODEMPRESA	= " & codigo_empresa & " " & _
                            "SET	@MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS WHERE CODPRODUCTO = @PROD) " & _
                            "SET	@PRECIOVENTA	= (@PRECIO / @COHEF) " & _
                            "SET	@COTIZACION	= @COTIZ " & _
                            "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                            "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                            "		AND CODSUCURSAL = @CODSUCURSAL " & _
                            "		AND CODPRODUCTO = @CODPRODUCTO " & _
                            "		AND CODEMPRESA = @CODEMPRESA) " & _
                            "	BEGIN " & _
                            "		UPDATE PRECIO SET PRECIOVENTA = ROUND(@PRECIOVENTA * @COTIZ1 / @COTIZACION, 5), CODUSUARIO = @CODUSUARIO, FECGRA = GETDATE()  " & _
                            "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                            "		AND CODSUCURSAL = @CODSUCURSAL " & _
                            "		AND CODPRODUCTO = @CODPRODUCTO " & _
                            "		AND CODEMPRESA = @CODEMPRESA " & _
                            "	END " & _
                            "ELSE " & _
                            "	BEGIN " & _
                            "		DECLARE @CODPRIORIDAD AS NUMERIC(9) " & _
                            "		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " & _
                            "		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " & _
                            " " & _
                            "		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                            "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                            "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                            "		@CODPRODUCTO, @MONEDAPRODUCTO, @CODUSUARIO, @CODEMPRESA, ROUND(@PRECIOVENTA * @COTIZ1 / @COTIZACION, 5), GETDATE()) " & _
                            "	END"
                            ' @PROD is rebound because the stock pass left it on the last line.
                            ' These values must be set before ExecuteNonQuery, since the batch
                            ' reads @PROD twice.
                            Parametro(cmd, "@PROD", detalles.Rows(cont)("CODPRODUCTO"))
                            Parametro(cmd, "@PRECIO", Numero(precio))
                            Parametro(cmd, "@COHEF", Numero(coheficiente))
                            Parametro(cmd, "@COTIZ", Numero(cotizacion))
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If
                    Next
                Next
            Else
                ' Writes one price per line for each row of detPorcentajePrecio. An empty
                ' detPorcentajePrecio writes no prices at all.
                For cont = 0 To detalles.Rows.Count - 1
                    For count2 = 0 To detPorcentajePrecio.Rows.Count - 1
                        Dim precio As String = "0"
                        ' Client types other than 1 and 2 leave precio at 0, so they are skipped.
                        If detPorcentajePrecio.Rows(count2)("CODTIPOCLIENTE") = 1 Then
                            precio = detalles.Rows(cont)("sugemayo")
                            precio = precio.Replace(".", "")
                            precio = precio.Replace(",", ".")
                        End If

                        If detPorcentajePrecio.Rows(count2)("CODTIPOCLIENTE") = 2 Then
                            precio = detalles.Rows(cont)("sugedeta")
                            precio = precio.Replace(".", "")
                            precio = precio.Replace(",", ".")
                        End If

                        Dim cotizacion As String
                        cotizacion = detalles.Rows(cont)("COTIZACION")
                        cotizacion = cotizacion.Replace(".", "")
                        cotizacion = cotizacion.Replace(",", ".")

                        Dim coheficiente As String
                        coheficiente = detalles.Rows(cont)("COHEFICIENTE")
                        coheficiente = coheficiente.Replace(".", "")
                        coheficiente = coheficiente.Replace(",", ".")

                        If precio <> "0" Then
                            sql = ""
                            ' Same batch as in the branch above, except that the client type
                            ' arrives as @TIPOCLI from detPorcentajePrecio instead of a literal.
                            sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), " & _
                            "	@CODSUCURSAL AS NUMERIC(9), " & _
                            "	@CODPRODUCTO AS NUMERIC(9), " & _
                            "	@CODUSUARIO AS NUMERIC(9), " & _
                            "	@CODEMPRESA AS NUMERIC(9), " & _
                            "	@MONEDAPRODUCTO AS NUMERIC(9), " & _
                            "	@PRECIOVENTA AS NUMERIC(18,5), " & _
                            "	@COTIZACION AS NUMERIC(18,5) " & _
                            "SET	@CODTIPOCLIENTE = @TIPOCLI " & _
                            "SET	@CODSUCURSAL	= (SELECT CODSUCURSAL FROM SUCURSAL WHERE NUMSUCURSAL = 'CEN') " & _
                            "SET	@CODPRODUCTO	= @PROD " & _
                            "SET	@CODUSUARIO	= " & codigo_usuario & " " & _
                            "SET	@CODEMPRESA	= " & codigo_empresa & " " & _
                            "SET	@MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS WHERE CODPRODUCTO = @PROD) " & _
                            "SET	@PRECIOVENTA	= (@PRECIO / @COHEF) " & _
                            "SET	@COTIZACION	= @COTIZ " & _
                            "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                            "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                            "		AND CODSUCURSAL = @CODSUCURSAL " & _
                            "		AND CODPRODUCTO = @CODPRODUCTO " & _
                            "		AND CODEMPRESA = @CODEMPRESA) " & _
                            "	BEGIN " & _
                            "		UPDATE PRECIO SET PRECIOVENTA = ROUND(@PRECIOVENTA * @COTIZ1 / @COTIZACION, 5), CODUSUARIO = @CODUSUARIO, FECGRA = GETDATE() " & _
                            "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                            "		AND CODSUCURSAL = @CODSUCURSAL " & _
                            "		AND CODPRODUCTO = @CODPRODUCTO " & _
                            "		AND CODEMPRESA = @CODEMPRESA " & _
                            "	END " & _
                            "ELSE " & _
                            "	BEGIN " & _
                            "		DECLARE @CODPRIORIDAD AS NUMERIC(9) " & _
                            "		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " & _
                            "		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " & _
                            " " & _
                            "		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                            "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                            "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                            "		@CODPRODUCTO, @MONEDAPRODUCTO, @CODUSUARIO, @CODEMPRESA, ROUND(@PRECIOVENTA * @COTIZ1 / @COTIZACION, 5), GETDATE()) " & _
                            "	END"
                            ' CODTIPOCLIENTE is bound as stored in detPorcentajePrecio. The other
                            ' four values are rebound for the current line.
                            Parametro(cmd, "@TIPOCLI", detPorcentajePrecio.Rows(count2)("CODTIPOCLIENTE"))
                            Parametro(cmd, "@PROD", detalles.Rows(cont)("CODPRODUCTO"))
                            Parametro(cmd, "@PRECIO", Numero(precio))
                            Parametro(cmd, "@COHEF", Numero(coheficiente))
                            Parametro(cmd, "@COTIZ", Numero(cotizacion))
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If
                    Next
                Next
            End If

            ' Each detaux row links this purchase to the purchase code in its Historia column.
            ' DsRecorrerDescripcion later sums the linked purchases as TOTALGASTO.
            If detaux.Rows.Count > 0 Then
                For cont = 0 To detaux.Rows.Count - 1
                    sql = ""
                    Parametro(cmd, "@HISTORIA", detaux.Rows(cont)("Historia"))
                    sql = "INSERT INTO COMPRASGASTOSEXTERNOS(CODCOMPRA, CODCOMPRAP) " & _
                    "VALUES (" & codigo_compra & ", @HISTORIA)"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            'el paso final es confirmar la transacción
            myTrans.Commit()
            ' The new code is returned only after the commit succeeds.
            insertar = codigo_compra
        Catch ex As Exception
            ' Any failure shows the exception, rolls back by name and returns 0. A rollback that
            ' fails with a SqlException is shown as well.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ComprobanteCompras")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If Not myTrans.Connection Is Nothing Then
                    insertar = 0
                End If
            End Try
            insertar = 0
        Finally
            ' Runs on both success and failure, so the connection from ser.Abrir is handed back
            ' either way.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a purchase once InsertarAuditoria with accion 1 has succeeded, and returns True only
    ''' after the commit. Stock is reduced from the caller's detalles rather than from the stored
    ''' lines, so the rows passed in must match the quantities bought in codigo_sucursal.
    ''' </summary>
    Public Function eliminar(ByVal cod_compra As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal Usucodigo As Long) As Boolean
        ' The audit runs and commits on its own connection first. If it returns False, nothing
        ' else is touched.
        If InsertarAuditoria(cod_compra, Usucodigo, 1) = False Then
            eliminar = False
            Exit Function
        End If

        Dim myTrans As SqlTransaction
        ' cnn is reassigned here, after InsertarAuditoria has closed the connection it left in the
        ' same field.
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "update PRODUCTOS set COSTOPP = 0 " & vbCrLf & _
                  "where CODPRODUCTO in(select CODPRODUCTO from COMPRAS where CODCOMPRA = " & cod_compra & ") "
            ' Each line subtracts its quantity from the branch stock, so 52 in stock minus 12
            ' leaves 40. A product with no branch row matches nothing and stays as it is.
            For cont = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(cont)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                Parametro(cmd, "@CANT", Numero(cantidad))
                Parametro(cmd, "@PROD", detalles.Rows(cont)("Codproducto"))
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANT WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & _
                "CODPRODUCTO = @PROD"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' FACTURAPAGAR rows are deleted only when the caller passes instalments. With an empty
            ' detpaganza this statement is skipped.
            If detpaganza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            sql = ""
            ' The rows keyed by the purchase code in ORDENPAGO and COMPRASDETALLE are removed
            ' first, and the COMPRAS header last.
            sql = "DELETE FROM ORDENPAGO WHERE codcompra = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM comprasdetalle WHERE codcompra = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "delete from COMPRAS where CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The commit makes the stock changes and all the deletions final together.
            myTrans.Commit()
            eliminar = True
        Catch ex As Exception
            Try
                ' After the rollback, the command clears this purchase's rows from
                ' COMPRASDETALLE_ELI and COMPRAS_ELI. The result is False in every failure case.
                myTrans.Rollback("ComprobanteCompras")
                sql = ""
                sql = "DELETE FROM COMPRASDETALLE_ELI WHERE CODCOMPRA = " & cod_compra & " " & vbCrLf
                sql = sql & "DELETE FROM COMPRAS_ELI WHERE CODCOMPRA = " & cod_compra & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Catch ex2 As SqlException

                If Not myTrans.Connection Is Nothing Then
                    eliminar = False
                End If
            End Try
            eliminar = False
        Finally
            ' Hands the connection back on both the success and the failure path.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites a purchase in one transaction after InsertarAuditoria with accion 0, and returns
    ''' True on commit or False after any error. The stored lines come out of stock first. Then the
    ''' lines and header are replaced, stock and instalments are rebuilt from the caller's tables,
    ''' and the ORDENPAGO of the purchase is updated. PRODUCTOS costs and PRECIO rows are not
    ''' touched, and the new lines carry no PRECIOMAY or PRECIOMIN.
    ''' </summary>
    Public Function Modificar(ByVal cod_compra As Long, _
                              ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                              ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, _
                              ByVal codigo_comprobante As Integer, _
                              ByVal numero_compra As String, _
                              ByVal fecha_compra As Date, _
                              ByVal fecha_Fiscal As String, _
                             ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal total_exenta As String, _
                              ByVal total_gravada As String, _
                              ByVal total_iva As String, _
                              ByVal total_compra As String, _
                              ByVal total_comprabruto As String, _
                             ByVal total_descuento As String, _
                             ByVal numresponsable As String, _
                              ByVal detalles As DataTable, _
                              ByVal detpaganza As DataTable, _
                              ByVal tipofactura As Boolean, _
                              ByVal codigo_tipogastodet As Long, _
                              ByVal codigo_centrocosto As Long, _
                              ByVal modalidadPago As Integer, _
                              ByVal facturas As String, _
                              ByVal timbrado As String, _
                              ByVal detaux As DataTable, _
                              ByVal marca As Long) As Boolean

        ' The audit commits on its own connection before this transaction opens. A False result
        ' returns at once with no change made.
        If InsertarAuditoria(cod_compra, codigo_usuario, 0) = False Then
            Return False
        End If

        Dim myTrans As SqlTransaction
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        ' strFecha is refreshed, so the rows rewritten here carry this call's time.
        b = DateTime.Parse(Now, formato)
        strFecha = CType(b, String)
        Try
            'recoremos el detalle para devolver el stock
            sql = ""
            ' The stored lines are read together with the purchase's stored branch. So stock is
            ' taken back from the branch it was added to, even when codigo_sucursal now names
            ' another branch.
            sql = "SELECT cd.*, c.codsucursal " & _
            " FROM COMPRASDETALLE cd, compras c WHERE cd.codcompra = c.codcompra and cd.CODCOMPRA = " & cod_compra & "" & _
            ""

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' Buffer for the old lines. It is needed because the reader must be closed before the
            ' stock updates run on the same connection.
            Dim tablaaux As New DataTable("detanterior")
            Dim linea As DataColumn
            Dim articulo As DataColumn
            Dim colCantidad As DataColumn
            Dim fila As DataRow
            Dim lin As Integer
            Dim codigosucursal As Long
            linea = New DataColumn("Lin", GetType(Long))
            articulo = New DataColumn("CodProducto", GetType(Long))
            ' Cantidad is typed String, so the decimal read from CANTIDADCOMPRA is kept as text.
            ' It then goes through the same separator conversion as the caller's values.
            colCantidad = New DataColumn("Cantidad", GetType(String))
            tablaaux.Columns.Add(linea)
            tablaaux.Columns.Add(colCantidad)
            tablaaux.Columns.Add(articulo)
            Try
                While dr.Read
                    fila = tablaaux.NewRow
                    ' The row is added first and then filled by index lin - 1, which is the row
                    ' just added.
                    lin = tablaaux.Rows.Count + 1
                    fila("Lin") = lin
                    tablaaux.Rows.Add(fila)
                    tablaaux.Rows(lin - 1)("Codproducto") = dr("Codproducto")
                    tablaaux.Rows(lin - 1)("Cantidad") = dr("Cantidadcompra")
                    ' All rows belong to the same purchase, so the last value read is its branch.
                    ' With no stored lines it stays 0 and the loop below does nothing.
                    codigosucursal = dr("codsucursal")
                End While
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
            End Try

            ' Takes each old quantity back out of the old branch, so 52 in stock with 12 stored
            ' leaves 40 before the new lines are applied.
            For cont = 0 To tablaaux.Rows.Count - 1
                cantidad = tablaaux.Rows(cont)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                Parametro(cmd, "@CANT", Numero(cantidad))
                Parametro(cmd, "@PROD", tablaaux.Rows(cont)("Codproducto"))
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANT WHERE CODSUCURSAL = " & codigosucursal & " AND " & _
                "CODPRODUCTO = @PROD"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            'Eliminamos el detalleb para modificar
            sql = ""
            ' The old lines are deleted only after their quantities have left the stock.
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' These header values are bound once here. The header update uses them, and so does
            ' the ORDENPAGO update near the end, which reuses @TOTCOMPRA, @COTIZ1 and @COTIZ2.
            cmd.Parameters.AddWithValue("@NUMCOMPRA", If(numero_compra, ""))
            cmd.Parameters.AddWithValue("@FECHAFISCAL", If(fecha_Fiscal, ""))
            cmd.Parameters.AddWithValue("@FACTURAS", If(facturas, ""))
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            Parametro(cmd, "@COTIZ1", Numero(cotizacion1))
            Parametro(cmd, "@COTIZ2", Numero(cotizacion2))
            Parametro(cmd, "@TOTEXENTA", Numero(total_exenta))
            Parametro(cmd, "@TOTGRAVADA", Numero(total_gravada))
            Parametro(cmd, "@TOTIVA", Numero(total_iva))
            Parametro(cmd, "@TOTCOMPRA", Numero(total_compra))
            Parametro(cmd, "@TOTBRUTO", Numero(total_comprabruto))
            Parametro(cmd, "@TOTDESCUENTO", Numero(total_descuento))
            sql = ""
            ' fecha_compra is a Date pasted as text in the current culture. CODEMPRESA,
            ' NUMRESPONSABLE and COTIZACION3 are left as stored.
            sql = "UPDATE COMPRAS SET " & _
                  "CODMONEDA = " & codigo_moneda & ", " & _
                  "CODUSUARIO = " & codigo_usuario & ", " & _
                  "CODSUCURSAL = " & codigo_sucursal & ", " & _
                  "CODPROVEEDOR = " & codigo_proveedor & ", " & _
                  "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
                  "NUMCOMPRA = @NUMCOMPRA, " & _
                  "FECHACOMPRA = '" & fecha_compra & "'," & _
                  "FECHAFISCAL = @FECHAFISCAL, " & _
                  "COTIZACION1 = @COTIZ1, " & _
                  "COTIZACION2 = @COTIZ2, " & _
                  "TOTALEXENTA = @TOTEXENTA, " & _
                  "TOTALGRAVADA = @TOTGRAVADA, " & _
                  "TOTALIVA = @TOTIVA, " & _
                  "TOTALCOMPRA = @TOTCOMPRA," & _
                  "TOTALCOMPRABRUTO = @TOTBRUTO, " & _
                  "TOTALDESCUENTO = @TOTDESCUENTO, " & _
                  "FECGRA = '" & strFecha & "', " & _
                  "MODALIDADPAGO = " & modalidadPago & ", " & _
                  "CODTIPOGASTODET = " & codigo_tipogastodet & ", " & _
                  "CODCENTRO = " & codigo_centrocosto & ", " & _
                  "FACTURAS = @FACTURAS, " & _
                  "TIMBRADO = @TIMBRADO " & _
                  "WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            ' The header update runs after the old lines are gone and before the new ones are
            ' written.
            cmd.ExecuteNonQuery()

            ' Each new line gets a COMPRASDETALLE row under the same cod_compra, with the
            ' separator conversion applied to every amount.
            For cont = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(cont)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo_promedio = detalles.Rows(cont)("costopromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                costo = detalles.Rows(cont)("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costobruto = detalles.Rows(cont)("costobruto")
                costobruto = costobruto.Replace(".", "")
                costobruto = costobruto.Replace(",", ".")

                poriva = detalles.Rows(cont)("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                Parametro(cmd, "@PROD", detalles.Rows(cont)("Codproducto"))
                Parametro(cmd, "@COSTOPROM", Numero(costo_promedio))
                Parametro(cmd, "@CANT", Numero(cantidad))
                Parametro(cmd, "@IVA", Numero(poriva))
                Parametro(cmd, "@COSTO", Numero(costo))
                Parametro(cmd, "@COSTOBRUTO", Numero(costobruto))
                sql = ""
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOPROMEDIO, CANTIDADCOMPRA, " & _
                      "IVA, COSTOUNITARIO, COSTOBRUTO, FECGRA) " & _
                      " VALUES (@PROD, " & cod_compra & ",@COSTOPROM, " & _
                      "@CANT, " & _
                      "@IVA, @COSTO, @COSTOBRUTO, '" & strFecha & "')"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Same existence check as in insertar, but against the new codigo_sucursal, after the
            ' old quantities have already been subtracted.
            For cont = 0 To detalles.Rows.Count - 1
                Parametro(cmd, "@PROD", detalles.Rows(cont)("CODPRODUCTO"))
                sql = ""
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE " & _
                        "FROM PRODUCTOSUCURSAL " & _
                        "WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & _
                        "CODPRODUCTO = @PROD"

                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim existe As Integer = 0
                Try
                    While dr.Read

                        If dr("existe") = 0 Then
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

                cantidad = detalles.Rows(cont)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ultimocosto = detalles.Rows(cont)("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                Parametro(cmd, "@CANT", Numero(cantidad))
                ' With no branch row, a new one starts at the bought quantity. Otherwise the
                ' quantity is added, so stock ends at the old level minus the old line plus the
                ' new line.
                If existe = 0 Then


                    sql = ""
                    ' A new branch row takes fecha_compra as a text literal for ULTIMOINVENTARIO,
                    ' instead of a parameter.
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " & _
                          "STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                          "VALUES (@PROD, " & codigo_sucursal & ", " & _
                          "@CANT, 0, '" & fecha_compra & "', '" & strFecha & "')"

                Else

                    sql = ""

                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANT WHERE CODSUCURSAL = " & codigo_sucursal & " AND " & _
                    "CODPRODUCTO = @PROD"

                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            ' All instalments are removed first. With marca 1 the purchase ends up with none;
            ' otherwise only the rows of detpaganza remain.
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Same instalment rule as in insertar: IMPORTECUOTA and SALDOCUOTA both start at the
            ' converted importe.
            For cont = 0 To detpaganza.Rows.Count - 1

                If marca <> 1 Then

                    Dim importe As String

                    importe = detpaganza.Rows(cont)("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")

                    Parametro(cmd, "@CUOTA", detpaganza.Rows(cont)("cuota"))
                    Parametro(cmd, "@VENCE", detpaganza.Rows(cont)("vencimiento"))
                    Parametro(cmd, "@IMPORTE", Numero(importe))
                    sql = ""
                    sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                          "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                          "VALUES (" & cod_compra & ", @CUOTA, " & _
                          codigo_usuario & ", " & "" & codigo_empresa & ", " & _
                          "@VENCE, @IMPORTE, " & _
                          "@IMPORTE, '" & strFecha & "')"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                End If

            Next

            sql = ""
            ' The payment order keyed by this purchase takes the new header values and total. When
            ' none exists, no row changes and the call still succeeds.
            sql = "UPDATE ORDENPAGO SET " & _
                  "CODMONEDA = " & codigo_moneda & ", " & _
                  "CODUSUARIO = " & codigo_usuario & ", " & _
                  "CODSUCURSAL = " & codigo_sucursal & ", " & _
                  "CODPROVEEDOR = " & codigo_proveedor & ", " & _
                  "FECORDEN = '" & fecha_compra & "', " & _
                  " " & _
                  "IMPORTE = @TOTCOMPRA, " & _
                  "COTIZACION1 = @COTIZ1, " & _
                  "COTIZACION2 = @COTIZ2 " & _
                  "WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If detaux.Rows.Count > 0 Then
                For cont = 0 To detaux.Rows.Count - 1
                    sql = ""
                    Parametro(cmd, "@HISTORIA", detaux.Rows(cont)("Historia"))
                    sql = "INSERT INTO COMPRASGASTOSEXTERNOS(CODCOMPRA, CODCOMPRAP) " & _
                    "VALUES (" & cod_compra & ", @HISTORIA)"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            ' Everything from the stock reversal to the links becomes visible only at this commit.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' After the rollback, this purchase's rows in COMPRASDETALLE_ELI and COMPRAS_ELI
                ' are cleared. Then the message is shown and False is returned.
                myTrans.Rollback("ComprobanteCompras")

                sql = ""
                sql = "DELETE FROM COMPRASDETALLE_ELI WHERE CODCOMPRA = " & cod_compra & " " & vbCrLf
                sql = sql & "DELETE FROM COMPRAS_ELI WHERE CODCOMPRA = " & cod_compra & " "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Catch ex2 As SqlException

                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Changes only COTIZACION3, after an audit with accion 0. cotizacion goes straight to Numero,
    ''' so 7250.5 is stored as 7250.5, while 7.250,5 fails to parse and the function returns False.
    ''' </summary>
    Public Function ModificarCotizacion(ByVal cod_compra As Long, _
                              ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                              ByVal cotizacion As String) As Boolean

        If InsertarAuditoria(cod_compra, codigo_usuario, 0) = False Then
            Return False
        End If

        Dim myTrans As SqlTransaction
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = DateTime.Parse(Now, formato)
        strFecha = CType(b, String)

        Try
            ' The single update runs inside its own named transaction and becomes visible only at
            ' the commit.
            Parametro(cmd, "@COTIZ3", Numero(cotizacion))
            sql = ""
            sql = "UPDATE COMPRAS SET " & _
                  "COTIZACION3 = @COTIZ3 " & _
                  "WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Changes only TIMBRADO, after an audit with accion 0. A Nothing value is stored as empty
    ''' text.
    ''' </summary>
    Public Function ModificarTimbrado(ByVal cod_compra As Long, _
                             ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                             ByVal timbrado As String) As Boolean

        If InsertarAuditoria(cod_compra, codigo_usuario, 0) = False Then
            Return False
        End If

        Dim myTrans As SqlTransaction
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = DateTime.Parse(Now, formato)
        strFecha = CType(b, String)

        Try
            ' The update keys on the purchase code alone and leaves every other column as it is.
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            sql = ""
            sql = "UPDATE COMPRAS SET " & _
                  "TIMBRADO = @TIMBRADO " & _
                  "WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Changes FECHAFISCAL and TOTALCOMPRABRUTO together, after an audit with accion 0. The date is
    ''' sent as text for SQL Server to convert, and the amount must use a dot decimal.
    ''' </summary>
    Public Function ModificarDatosFiscales(ByVal cod_compra As Long, _
                          ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                          ByVal fecha_Fiscal As String, _
                          ByVal total_comprabruto As String) As Boolean

        If InsertarAuditoria(cod_compra, codigo_usuario, 0) = False Then
            Return False
        End If

        Dim myTrans As SqlTransaction
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = DateTime.Parse(Now, formato)
        strFecha = CType(b, String)

        Try
            cmd.Parameters.AddWithValue("@FECHAFISCAL", If(fecha_Fiscal, ""))
            ' A total that Numero cannot parse throws before any update runs, so the function
            ' returns False with nothing changed.
            Parametro(cmd, "@TOTBRUTO", Numero(total_comprabruto))
            sql = ""
            sql = "UPDATE COMPRAS SET " & _
                  "TOTALCOMPRABRUTO = @TOTBRUTO,FECHAFISCAL = @FECHAFISCAL " & _
                  "WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Lists the codes of a company's purchases whose ESTADO is null, in the single table of the
    ''' returned DataSet.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODCOMPRA " & _
             "FROM COMPRAS " & _
             "WHERE CODEMPRESA = " & codigo_empresa & " " & _
             "AND ESTADO IS NULL"

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' Fill leaves an already open connection open, so Cerrar hands it back afterwards.
        da.Fill(ds)
        ser.Cerrar(cnn)
        DsRecorrerCodigo = ds
    End Function
    ''' <summary>
    ''' Loads one purchase of a company with descriptions from its PROVEEDOR, MONEDA, SUCURSAL,
    ''' TIPOCOMPROBANTE, RESPONSABLE, CENTROCOSTO and TIPOGASTODET rows. Dates come back as
    ''' dd/mm/yyyy text through style 103.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' Each lookup is an inner join, so if any looked-up row is missing, no row comes back at
        ' all. RESPONSABLE is matched on NUMRESPONSABLE plus RES_CODEMPRESA. TOTALGASTO adds the
        ' TOTALCOMPRA of the purchases linked through COMPRASGASTOSEXTERNOS.CODCOMPRAP: links to
        ' 150000 and 50000 give 200000, and no links give 0.
        sql = " SELECT C.CODCOMPRA, C.CODPROVEEDOR, C.CODMONEDA, C.CODCOMPROBANTE, " & _
              "C.CODSUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " & _
              "C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALDESCUENTO, C.TOTALCOMPRA, " & _
              "C.COTIZACION1, C.COTIZACION2, isnull(c.cotizacion3, 0) as cotizacion3, " & _
              "C.NUMCOMPRA, C.FECGRA,C.CODCENTRO  ,C.CODTIPOGASTODET,RTRIM (CC.NUMCENTRO)AS NUMCENTRO ," & _
              "ISNULL(C.TOTALCOMPRABRUTO,0)TOTALCOMPRABRUTO,CONVERT(VARCHAR(10), C.FECHAFISCAL, 103) AS FECHAFISCAL, " & _
              " RTRIM(CC.DESCENTRO) AS DESCENTRO,RTRIM (TG.NUMTIPOGASTODET) AS TIPOGASTODET,RTRIM (TG.DESTIPOGASTODET) AS DESTIPOGASTO , " & _
              "RTRIM(R.NUMRESPONSABLE) AS NUMRESPONSABLE, RTRIM(R.DESRESPONSABLE) AS DESRESPONSABLE , " & _
              " RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, (RTRIM(P.APELLIDO)+', ' + RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR,  " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL,  " & _
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO,  " & _
              "RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, " & _
              "ISNULL(RTRIM(C.FACTURAS), '') AS FACTURAS, " & _
              "ISNULL(RTRIM(C.TIMBRADO), '') AS TIMBRADO  , " & _
              " ISNULL((SELECT SUM(V.TOTALCOMPRA)  FROM COMPRAS V INNER  JOIN COMPRASGASTOSEXTERNOS CGE ON CGE.CODCOMPRAP = V.CODCOMPRA  INNER JOIN COMPRAS C ON CGE.CODCOMPRA = C.CODCOMPRA WHERE C.CODCOMPRA = " & codigo_de_busqueda & "  GROUP BY C.CODCOMPRA ),0) AS TOTALGASTO  " & _
              "FROM COMPRAS C  " & _
              " INNER JOIN PROVEEDOR P  ON P.CODPROVEEDOR = C.CODPROVEEDOR " & _
              " INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
              " INNER JOIN  " & _
              "SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " INNER JOIN RESPONSABLE R ON C.NUMRESPONSABLE = R.NUMRESPONSABLE " & _
              " AND C.RES_CODEMPRESA = R.CODEMPRESA " & _
              " INNER JOIN CENTROCOSTO CC " & _
              " ON C.CODCENTRO = CC.CODCENTRO " & _
              " INNER JOIN TIPOGASTODET TG  " & _
              " ON  C.CODTIPOGASTODET = TG.CODTIPOGASTODET " & _
              " LEFT OUTER JOIN COMPRASGASTOSEXTERNOS CGE ON CGE.CODCOMPRA = C.CODCOMPRA " & _
              " WHERE C.CODCOMPRA = " & codigo_de_busqueda & "" & _
              " And C.CODEMPRESA = " & codigo_empresa & "" & _
              " And C.CODPROVEEDOR = P.CODPROVEEDOR "
        ' Each call builds a new adapter and DataSet, so one purchase read never overwrites a
        ' DataSet returned earlier.
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        DsRecorrerDescripcion = ds
    End Function
    ''' <summary>
    ''' Returns an open reader on the shared cnn field. Closing the reader also closes that
    ''' connection, since CommandBehavior.CloseConnection is passed. On an exception the
    ''' connection is closed and the function returns Nothing. Lines come back in LINEANUMERO order, and the inner joins leave
    ''' out lines whose product or IVA row is missing.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_compra As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        ' COHEFICIENTE comes from the IVA row of the product's CODIVA. Null PRECIOMAY and
        ' PRECIOMIN values read as 0, and a null COSTOPROMEDIO reads as 0 as well.
        sql = "SELECT C.CODCOMPRA, C.CODPRODUCTO, C.CANTIDADCOMPRA, ISNULL(C.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
              "C.IVA, C.FECGRA, C.COSTOUNITARIO, C.COSTOBRUTO, I.COHEFICIENTE, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, ISNULL(PRECIOMAY, 0) AS PRECIOMAY, ISNULL(PRECIOMIN, 0) AS PRECIOMIN " & _
              " FROM COMPRASDETALLE C, PRODUCTOS P, IVA I " & _
              "WHERE C.CODCOMPRA = " & codigo_compra & " " & _
              "AND C.CODPRODUCTO = P.CODPRODUCTO " & _
              "AND I.CODIVA = P.CODIVA order by C.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' The aliases cuota, importe and vencimiento match the detpaganza columns that insertar and
    ''' Modificar read. The connection stays open until the reader is closed, and errors reach the caller.
    ''' </summary>
    Public Function drfacpag(ByVal codigo_compra As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        ' Only the stored IMPORTECUOTA is returned, not SALDOCUOTA, so the amounts read back are
        ' the original instalment values.
        sql = "select f.codcompra, f.numerocuota as cuota, f.importecuota as importe, f.fechavcto as vencimiento" & _
              " from facturapagar f where f.codcompra = " & codigo_compra & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' Each lookup is a scalar subquery. It yields empty text or 0 when nothing matches, raises
        ' an error when more than one row matches, and the cast cuts text to 40 characters.
        ' EXISTENCIA adds CANTIDAD over every branch except the one whose NUMSUCURSAL is UNI, so
        ' 30 and 12 in two branches plus 5 in UNI give 42.
        sql = "DECLARE @empre numeric(9) set @empre = " & codigo_empresa & " " & _
              "SELECT P.CODPRODUCTO, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              "P.CODFAMILIA, " & _
              "P.CODLINEA, " & _
              "P.CODRUBRO, " & _
              "P.CODIVA, " & _
              "P.CODMEDIDA, " & _
              "P.CODMONEDA, " & _
              "P.CODESTADOPRODUCTO, " & _
              "isnull(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & _
              "isnull(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
              "isnull(P.CUENTACOSTO,0) as CODCUENTACOSTO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "P.COSTOANTERIOR, " & _
              "isnull(P.STOCKMINIMO,0) as STOCKMINIMO, " & _
              "isnull(P.STOCKMAXIMO,0) AS STOCKMAXIMO , " & _
              "P.FECHAINGRESO, " & _
              "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " & _
              "isnull(P.PORCENCOMI,0) AS PORCENCOMI," & _
              "P.ULTIMOCOSTO, " & _
              "P.PRODUCTOACTIVO, " & _
              "ISNULL(P.COSTOPP,0) AS COSTOPP, " & _
              "isnull(rtrim(cast((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA  AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
              "isnull((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
              "isnull((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
              "isnull((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAMER, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAMER, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAVTA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAVTA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTACOSTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTACOSTO, " & _
              "isnull((SELECT SUM(PS.CANTIDAD) AS EXISTENCIA FROM PRODUCTOSUCURSAL PS, SUCURSAL S WHERE S.CODSUCURSAL = PS.CODSUCURSAL AND PS.CODPRODUCTO = P.CODPRODUCTO AND S.NUMSUCURSAL<>'UNI'),'') AS EXISTENCIA " & _
              "FROM PRODUCTOS AS P " & _
              "WHERE P.CODPRODUCTO = " & codigo_de_producto & " " & _
              "AND P.CODEMPRESA = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Productos_Datos = ds
    End Function
    ''' <summary>
    ''' Runs the stored procedure paComprasEli with the purchase code, the user and accion, on its
    ''' own connection and transaction. It commits only when the procedure returns 0. eliminar
    ''' passes accion 1, and the four edit functions pass 0.
    ''' </summary>
    Public Function InsertarAuditoria(ByVal codventa As Long, ByVal codusuario As Long, ByVal accion As Long) As Boolean
        ser = New BD.ABD
        cnn = New SqlConnection
        cmd = New SqlCommand
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarAuditoria")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            cmd.CommandText = "paComprasEli"
            cmd.CommandType = CommandType.StoredProcedure

            ' The procedure's return value is read through this parameter once ExecuteNonQuery
            ' finishes.
            Dim paramUno As SqlParameter = cmd.Parameters.Add("RetValor", SqlDbType.Int)
            paramUno.Direction = ParameterDirection.ReturnValue

            Dim paramDos As SqlParameter = cmd.Parameters.Add("@CODIGO", SqlDbType.Int)
            paramDos.Direction = ParameterDirection.Input

            Dim paramTres As SqlParameter = cmd.Parameters.Add("@USUARIOELIMINACION", SqlDbType.Int)
            paramTres.Direction = ParameterDirection.Input

            Dim paramCuatro As SqlParameter = cmd.Parameters.Add("@ACCION", SqlDbType.Int)
            paramCuatro.Direction = ParameterDirection.Input

            ' The values are set only after all parameters are declared, so the procedure receives
            ' them in one call.
            paramDos.Value = codventa
            paramTres.Value = codusuario
            paramCuatro.Value = accion

            Try
                cmd.ExecuteNonQuery()
                ' A return of 0 commits and gives True, and 10 gives False without a commit. Any
                ' other code falls out of the Select, and the function ends with its default of
                ' False, also uncommitted.
                Select Case paramUno.Value
                    Case 0
                        myTrans.Commit()
                        InsertarAuditoria = True
                        Exit Function
                    Case 10
                        InsertarAuditoria = False
                        Exit Function
                End Select
            Catch ex As Exception
                ' An error from the procedure returns False without calling Rollback. The Finally
                ' still closes the connection.
                InsertarAuditoria = False
                Exit Function
            End Try
        Catch ex As Exception
            Try
                myTrans.Rollback("InsertarAuditoria")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    InsertarAuditoria = False
                    Exit Function
                End If
            End Try
            InsertarAuditoria = False
            Exit Function
        Finally
            ' Closing the connection ends any transaction left open, which SQL Server rolls back.
            ' It also frees the shared cnn before the caller opens its own.
            cnn.Close()
        End Try
    End Function

    Private Sub Parametro(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As Object)
        If comando.Parameters.Contains(nombre) Then
            comando.Parameters(nombre).Value = valor
        Else
            comando.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Float, which accepts surrounding spaces,
    ''' a leading sign, a dot decimal and an exponent, but no group separators. So 1250.75 gives
    ''' 1250.75, while 1,250.75 and empty text throw FormatException; callers therefore strip dots
    ''' and swap commas first.
    ''' </summary>
    Private Function Numero(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
