' Rewrites an existing purchase, identified by cod_compra, inside one SQL Server transaction. It
' updates the header row in COMPRAS, and for each dependent table (TPY, COMPRASDETALLE,
' FACTURAPAGAR, COMPRASORDENCOMPRA, COMPRASGASTOS, COMPRASPORCENPRECIO) it deletes that purchase's
' rows and inserts new ones from the DataTables passed in. It then shifts each product's last cost
' and upserts a sale price in PRECIO for every product and customer-type pair. Amounts arrive as
' text with dot thousands separators and a comma decimal, and are normalized before being sent.
' The connection, command, transaction, reader and scratch variables are class-level fields, so
' every statement runs through the same cmd one after another.
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Partial Public Class ComprasConsignaciones

#Region "MODIFICAR"
    ''' <summary>
    ''' Returns True after a commit and False after a rollback. Because the outer Try starts later,
    ''' exceptions from opening the connection, starting the transaction or the Maximo call go to
    ''' the caller instead of producing False. The parameters canDecimales, tipofactura and
    ''' numresponsable are not read in this body.
    ''' </summary>
    Public Function Modificar(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal tipofactura As Boolean, ByVal codigo_tipogastodet As Long, ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, ByVal canDecimales As Integer, ByVal detTarjeta As DataTable) As Boolean
        ser.Abrir(sqlc)
        ' The transaction name given here is the one Rollback uses in the Catch below, and cmd
        ' must be enlisted in it before any statement runs.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCompras")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim nroDetalle As Integer
        Dim i As Integer
        Dim j As Long
        ' Computes the first CODDETORDEN for the order links inserted further down. This runs
        ' before that purchase's old links are deleted, so the new numbers start above every
        ' existing row. For example, a maximum of 7 gives 8, 9, and so on.
        j = funcion.Maximo("CODDETORDEN", "COMPRASORDENCOMPRA")
        If j = 0 Then
            j = 1
        Else
            j = j + 1
        End If
        Try
            sql = ""
            ' Copies the purchase's current detail lines into detanterior before they are deleted.
            ' Each row gets a 1-based Lin plus its product and quantity.
            sql = "SELECT * FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim detanterior As New DataTable("detanterior")
            Dim cod As New DataColumn("Lin", GetType(Long))
            Dim prod As New DataColumn("CodProducto", GetType(Long))
            Dim cant As New DataColumn("Cantidad", GetType(String))
            detanterior.Columns.Add(cod)
            detanterior.Columns.Add(cant)
            detanterior.Columns.Add(prod)
            Dim det_remision As DataRow
            ' Errors while reading are only shown in a message box and do not stop the method, so
            ' the deletes below still run.
            Try
                Do While dr.Read
                    nroDetalle = detanterior.Rows.Count + 1
                    det_remision = detanterior.NewRow
                    det_remision("Lin") = nroDetalle

                    detanterior.Rows.Add(det_remision)
                    detanterior.Rows(nroDetalle - 1)("Codproducto") = dr.Item("Codproducto")
                    detanterior.Rows(nroDetalle - 1)("Cantidad") = dr.Item("Cantidadcompra")

                Loop
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                ' The reader must be closed before cmd can run other statements on this
                ' connection, which is why it is in Finally.
                dr.Close()
            End Try

            sql = ""
            ' TPY and COMPRASDETALLE rows are removed first and rebuilt from detTarjeta and
            ' detalles, so any line left out of those tables disappears from the purchase.
            sql = "DELETE FROM TPY WHERE CODCOMPRA =" & cod_compra & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            ' Codes and the purchase number are concatenated into the statement, with single
            ' quotes in the number doubled. Dates and amounts go as parameters.
            sql = "UPDATE COMPRAS SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & "," &
                " CODSUCURSAL = " & codigo_sucursal & ", CODPROVEEDOR = " & codigo_proveedor & "," &
                " CODCOMPROBANTE = " & codigo_comprobante & ", NUMCOMPRA = '" & numero_compra.Replace("'", "''") & "'," &
                " FECHACOMPRA = @FECHACOMPRA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2," &
                " TOTALEXENTA = @TOTALEXENTA, TOTALGRAVADA = @TOTALGRAVADA, TOTALIVA = @TOTALIVA," &
                " TOTALCOMPRA = @TOTALCOMPRA, TOTALDESCUENTO = @TOTALDESCUENTO," &
                " BASEIMPONIBLE = @BASEIMPONIBLE, FECGRA = GETDATE(), CODTIPOGASTODET = " & codigo_tipogastodet & ", CODCENTRO = " & codigo_centrocosto & "," &
                " MODALIDADPAGO = " & modalidadPago & " WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            ' cmd is shared by every statement, so parameters from the previous command must be
            ' cleared before new ones with the same names are added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHACOMPRA", fecha_compra)
            ' Removing dots and then turning commas into dots converts "1.234,56" into "1234.56".
            ' The value is sent as a string for the server to convert.
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALCOMPRA", total_compra.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento.Replace(".", "").Replace(",", "."))
            cmd.Parameters.AddWithValue("@BASEIMPONIBLE", baseImponible.Replace(".", "").Replace(",", "."))
            cmd.ExecuteNonQuery()

            For i = 0 To detalles.Rows.Count - 1

                ' The values are read by column name from detalles, which must contain cantidad,
                ' costo, costoBruto, poriva, Codproducto and UltimoCosto.
                cantidad = detalles.Rows.Item(i)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = detalles.Rows.Item(i)("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costoBruto = detalles.Rows.Item(i)("costoBruto")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")

                poriva = detalles.Rows.Item(i)("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")


                sql = ""

                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, COSTOPROMEDIO, CANTIDADCOMPRA," &
                    " IVA, COSTOUNITARIO, FECGRA) " &
                    " VALUES (@CODPRODUCTO, " & cod_compra & ", @COSTOBRUTO, @COSTOPROMEDIO, @CANTIDADCOMPRA, @IVA, @COSTOUNITARIO, GETDATE())"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows.Item(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@COSTOBRUTO", costoBruto)
                ' costo_promedio is not set in this method, so every inserted line gets whatever
                ' value the field holds when the method is called.
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", costo_promedio)
                cmd.Parameters.AddWithValue("@CANTIDADCOMPRA", cantidad)
                cmd.Parameters.AddWithValue("@IVA", poriva)
                cmd.Parameters.AddWithValue("@COSTOUNITARIO", costo)
                cmd.ExecuteNonQuery()
            Next
            sql = ""
            ' Rebuilds the TPY rows for the purchase, one per detTarjeta row, each with ESTADO 0.
            For i = 0 To detTarjeta.Rows.Count - 1
                cantidad = detTarjeta.Rows.Item(i)("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = "DECLARE @CODIGO NUMERIC(25) " & vbCrLf
                ' The batch computes the next CODTPY as MAX+1, with 1 for an empty table, inside
                ' the same transaction. fecha_compra is embedded as quoted text from its default
                ' string form, not as a parameter.
                sql = sql & "SET @CODIGO = (SELECT ISNULL(MAX(CODTPY),0) + 1 FROM TPY ) INSERT INTO TPY(CODTPY, CODCOMPRA, CODSUCURSAL,CODPRODUCTO,NUMTPY, CANTIDAD,FECGRA,CODUSUARIO,CODEMPRESA,ESTADO,FECHACOMPRA) VALUES(@CODIGO," & cod_compra & ", " & codigo_sucursal & ", @CODPRODUCTO, @NUMTPY, @CANTIDAD,GETDATE()," & codigo_usuario & ", " & "" & codigo_empresa & ",0,'" & fecha_compra & "')"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detTarjeta.Rows.Item(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@NUMTPY", CStr(detTarjeta.Rows.Item(i)("NumTpy")))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()

            Next

            ' This is a second pass over detalles, separate from the detail inserts, and it
            ' updates only the PRODUCTOS table.
            For i = 0 To detalles.Rows.Count - 1
                ultimocosto = detalles.Rows.Item(i)("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                sql = ""
                ' SQL evaluates the right-hand sides with the row's values from before the update,
                ' so COSTOANTERIOR receives the old ULTIMOCOSTO. Each call shifts the costs again.
                sql = "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @ULTIMOCOSTO WHERE CODPRODUCTO = @CODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ultimocosto)
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows.Item(i)("Codproducto"))
                cmd.ExecuteNonQuery()

            Next

            sql = ""
            ' Installments are replaced wholesale. Each new installment starts with SALDOCUOTA
            ' equal to IMPORTECUOTA, because the same parameter fills both columns.
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detpaganza.Rows.Count - 1
                Dim importePagare As String
                importePagare = detpaganza.Rows.Item(i)("importe")
                importePagare = importePagare.Replace(".", "")
                importePagare = importePagare.Replace(",", ".")

                sql = ""
                'Insertar un registro por cada cuota
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA)" &
                    " VALUES (" & cod_compra & ", @NUMEROCUOTA, " & codigo_usuario & ", " & "" & codigo_empresa & ", @FECHAVCTO, @IMPORTECUOTA, @IMPORTECUOTA,GETDATE())"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NUMEROCUOTA", detpaganza.Rows.Item(i)("cuota"))
                cmd.Parameters.AddWithValue("@FECHAVCTO", detpaganza.Rows.Item(i)("vencimiento"))
                cmd.Parameters.AddWithValue("@IMPORTECUOTA", importePagare)
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            ' Links to purchase orders are deleted and reinserted with fresh CODDETORDEN values
            ' taken from j.
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detOrdenCompra.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " &
                          "VALUES(" & j & ", @CODORDENCOMPRA, " & "" & cod_compra & ")"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODORDENCOMPRA", detOrdenCompra.Rows.Item(i)("CODORDENCOMPRA"))
                cmd.ExecuteNonQuery()
                ' j advances once per inserted link, so the rows get consecutive numbers starting
                ' from the value computed before the Try.
                j = j + 1
            Next

            sql = ""
            ' Expense rows are replaced. Their exchange rates and amounts are normalized like the
            ' header amounts, while CODGASTO and CODMONEDA pass through as they are.
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim cotiz1, cotiz2, importe As String

            For i = 0 To detGastoCompra.Rows.Count - 1
                cotiz1 = detGastoCompra.Rows.Item(i)("COTIZACION1")
                cotiz1 = cotiz1.Replace(".", "")
                cotiz1 = cotiz1.Replace(",", ".")

                cotiz2 = detGastoCompra.Rows.Item(i)("COTIZACION2")
                cotiz2 = cotiz2.Replace(".", "")
                cotiz2 = cotiz2.Replace(",", ".")

                importe = detGastoCompra.Rows.Item(i)("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " &
                            "VALUES(" & cod_compra & ", @CODGASTO, @CODMONEDA, @COTIZACION1, @COTIZACION2, @IMPORTE)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODGASTO", detGastoCompra.Rows.Item(i)("CODGASTO"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detGastoCompra.Rows.Item(i)("CODMONEDA"))
                cmd.Parameters.AddWithValue("@COTIZACION1", cotiz1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotiz2)
                cmd.Parameters.AddWithValue("@IMPORTE", importe)
                cmd.ExecuteNonQuery()


            Next

            sql = ""
            ' The markup percentages per customer type are replaced here and then used again in
            ' the nested price loop below.
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To detPorcentajePrecio.Rows.Count - 1

                porcentaje = detPorcentajePrecio.Rows.Item(i)("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, CODUSUARIO, CODEMPRESA, FECGRA) " &
                    "VALUES(" & cod_compra & ", @CODTIPOCLIENTE, @PORCENTAJERECARGO, " & "" & codigo_usuario & ", " & "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", detPorcentajePrecio.Rows.Item(i)("CODTIPOCLIENTE"))
                cmd.Parameters.AddWithValue("@PORCENTAJERECARGO", porcentaje)
                cmd.ExecuteNonQuery()

            Next


            ' For every detail line, a price is written for each customer type in
            ' detPorcentajePrecio. With n lines and m types, that makes n×m statements.
            For i = 0 To detalles.Rows.Count - 1

                ' j is reused as the inner counter here, which overwrites the order numbering
                ' value. That value is no longer needed at this point.
                For j = 0 To detPorcentajePrecio.Rows.Count - 1

                    Dim precioproducto, porcentajeTipo As Decimal
                    Dim mte As String
                    precioproducto = detalles.Rows.Item(i)("COSTO")
                    porcentajeTipo = detPorcentajePrecio.Rows.Item(j)("PORCENTAJE")
                    ' The sale price is cost plus cost×percentage/100, with the markup rounded to
                    ' 5 decimals. For example, a cost of 1000 with 15 gives 1000 + 150 = 1150.
                    ' COSTO and PORCENTAJE are converted to Decimal from the raw cell values, and
                    ' the result is turned into text using the current culture.
                    mte = precioproducto + Math.Round((precioproducto * porcentajeTipo) / 100, 5)

                    ' If the culture writes a comma decimal, as in "12,6", these replacements turn
                    ' it into "12.6" for the NUMERIC(18,5) variable.
                    mte = mte.Replace(".", "")
                    mte = mte.Replace(",", ".")

                    sql = ""
                    ' The batch upserts PRECIO keyed by customer type, branch, product, currency
                    ' and company. Incoming values use a p prefix so they do not clash with the
                    ' local variables the batch declares under the unprefixed names. On insert,
                    ' CODPRIORIDAD comes from the PRECIOPRIORIDAD row with ORDEN '1' for the
                    ' company, and it is NULL when no such row exists.
                    sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), 	@CODSUCURSAL AS NUMERIC(9), 	@CODPRODUCTO AS NUMERIC(9), 	@CODMONEDA AS NUMERIC(9), 	@CODUSUARIO AS NUMERIC(9), 	@CODEMPRESA AS NUMERIC(9), 	@PRECIOVENTA AS NUMERIC(18,5) " &
                        "SET	@CODTIPOCLIENTE = @pCODTIPOCLIENTE " &
                        "SET	@CODSUCURSAL	= " & codigo_sucursal & " " &
                        "SET	@CODPRODUCTO	= @pCODPRODUCTO " &
                        "SET	@CODMONEDA	= " & codigo_moneda & "  " &
                        "SET	@CODUSUARIO	= " & codigo_usuario & " " &
                        "SET	@CODEMPRESA	= " & codigo_empresa & " " &
                        "SET	@PRECIOVENTA	= @pPRECIOVENTA " &
                        "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " &
                        "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " &
                        "		AND CODSUCURSAL = @CODSUCURSAL " &
                        "		AND CODPRODUCTO = @CODPRODUCTO " &
                        "		AND CODMONEDA = @CODMONEDA " &
                        "		AND CODEMPRESA = @CODEMPRESA) " &
                        "	BEGIN " &
                        "		UPDATE PRECIO SET PRECIOVENTA = @PRECIOVENTA " &
                        "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " &
                        "		AND CODSUCURSAL = @CODSUCURSAL " &
                        "		AND CODPRODUCTO = @CODPRODUCTO " &
                        "		AND CODMONEDA = @CODMONEDA " &
                        "		AND CODEMPRESA = @CODEMPRESA " &
                        "	END " &
                        "ELSE " &
                        "	BEGIN " &
                        "		DECLARE @CODPRIORIDAD AS NUMERIC(9) " &
                        "		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " &
                        "		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " &
                        " " &
                        "		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " &
                        "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " &
                        "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " &
                        "		@CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIOVENTA, GETDATE()) " &
                        "	END"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pCODTIPOCLIENTE", detPorcentajePrecio.Rows.Item(j)("CODTIPOCLIENTE"))
                    cmd.Parameters.AddWithValue("@pCODPRODUCTO", detalles.Rows.Item(i)("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@pPRECIOVENTA", mte)
                    cmd.ExecuteNonQuery()


                Next
            Next

            ' Nothing is committed until every delete, insert and price upsert above has
            ' succeeded.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' This rolls back using the transaction name given to BeginTransaction. An
                ' InvalidOperationException from the rollback is ignored, and execution falls
                ' through to the message.
                myTrans.Rollback("ModificarCompras")
            Catch ssqlEx As SqlException
                ' If the rollback raises a SqlException while the transaction still has a
                ' connection, the method returns False without showing the message. The Finally
                ' block still closes the connection.
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            Catch invEx As InvalidOperationException
            End Try

            ' This is reached after a rollback, or after a rollback failure that was not returned
            ' above. It shows only the original exception's message.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ' This runs on every exit path, including both Return statements, so the shared
            ' connection is always handed back to ser.
            ser.Cerrar(sqlc)
        End Try
    End Function
#End Region

End Class
