' Rewrites an existing purchase inside one ReadCommitted SQL transaction: the header row in
' COMPRAS is updated in place, and each child set (detail lines, TPY rows, payable installments,
' order links, expenses, price percentages) is deleted by CODCOMPRA and reinserted from the
' DataTables the caller passes in. Product last costs and the PRECIO sale prices are then
' recalculated from the same input. Every statement runs through the class's shared command cmd on
' connection sqlc, bound to myTrans, so all of it commits together or is rolled back together.
' Numeric text arrives in the form "1.234,56" and is rewritten to "1234.56" before it is sent to
' the database.
Imports System.Data.SqlClient

Namespace SentCompras
Partial Public Class Compras


    ''' <summary>
    ''' Returns True only after the commit; any exception inside the Try rolls back and returns
    ''' False. Callers must supply detalles with cantidad, costo, costoBruto, poriva, UltimoCosto
    ''' and Codproducto columns. The other tables need the column names read below.
    ''' </summary>
    Public Function Modificar(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, _
                     ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, _
                     ByVal numero_compra As String, ByVal fecha_compra As Date, _
                     ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, _
                     ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, _
                     ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, _
                     ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal tipofactura As Boolean, ByVal codigo_tipogastodet As Long, _
                     ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, ByVal detOrdenCompra As DataTable, _
                     ByVal detGastoCompra As DataTable, ByVal detPorcentajePrecio As DataTable, _
                     ByVal canDecimales As Integer, ByVal detTarjeta As DataTable) As Boolean

        ' Opening the connection and beginning the transaction happen before the Try, so a failure
        ' here reaches the caller as an exception rather than as False.
        ser.Abrir(sqlc)
        ' The transaction is named so that the rollback below can refer to it by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCompras")
        cmd.Connection = sqlc
        ' A SqlCommand on a connection with a pending transaction must carry that transaction or
        ' it throws, so cmd is bound before any statement runs.
        cmd.Transaction = myTrans
        Dim i As Integer
        Dim j As Integer
        Dim a As Long

        Try
            ' Codes for linked orders continue one past the current maximum, or start at 1 when
            ' it is 0; e.g. 7 gives 8, 9, ... for the rows inserted below.
            cmd.CommandText = "SELECT ISNULL(MAX(CODDETORDEN),0) FROM COMPRASORDENCOMPRA WITH (UPDLOCK, HOLDLOCK)"
            ' Because of UPDLOCK and HOLDLOCK, the lock taken by this read lasts until commit, so
            ' another writer running the same read waits instead of computing the same next code.
            a = CLng(cmd.ExecuteScalar())
            Select Case a
                Case 0
                    a = 1
                Case Else
                    a = a + 1
            End Select
            sql = ""
            ' The current detail lines are read before they are deleted further down, while they
            ' still exist.
            sql = "SELECT * FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            ' The snapshot table numbers its rows from 1 in Lin and keeps each old line's product
            ' and quantity.
            Dim det As DataTable = New DataTable("detanterior")
            Dim lineas As DataColumn = New DataColumn("Lin", GetType(Long))
            Dim codproducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
            Dim cantidadcompra As DataColumn = New DataColumn("Cantidad", GetType(String))
            det.Columns.Add(lineas)
            det.Columns.Add(cantidadcompra)
            det.Columns.Add(codproducto)

            Dim drnew As DataRow
            Try
                Do While dr.Read = True
                    ' j is one past the current row count, so the row just added sits at index j -
                    ' 1; e.g. the third line read gets Lin 3 and is written through Rows(2).
                    j = det.Rows.Count + 1
                    drnew = det.NewRow
                    drnew.Item("Lin") = j
                    det.Rows.Add(drnew)
                    det.Rows(j - 1).Item("Codproducto") = dr.Item("Codproducto")
                    det.Rows(j - 1).Item("Cantidad") = dr.Item("Cantidadcompra")
                Loop
            Catch ex As Exception
                ' A read error only shows a message here. Execution then continues with whatever
                ' rows were captured, and the outer transaction goes on.
                MsgBox(ex.ToString)
            Finally
                ' The reader must be closed before cmd runs another statement on the same
                ' connection, which is why it closes in Finally whatever happens in the loop.
                dr.Close()
            End Try

            sql = ""
            ' TPY rows and detail lines for this purchase are wiped first. Both sets are rebuilt
            ' in full from detTarjeta and detalles below, so rows the caller dropped disappear.
            sql = "DELETE FROM TPY WHERE CODCOMPRA =" & cod_compra & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Numeric codes are concatenated into the text. The document number, date, exchange
            ' rates and totals go in as parameters.
            sql = "UPDATE COMPRAS SET " & _
              "CODMONEDA = " & codigo_moneda & ", " & _
              "CODUSUARIO = " & codigo_usuario & ", " & _
              "CODSUCURSAL = " & codigo_sucursal & ", " & _
              "CODPROVEEDOR = " & codigo_proveedor & ", " & _
              "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
              "NUMCOMPRA = @NUMCOMPRA, " & _
              "FECHACOMPRA = @FECHACOMPRA, " & _
              "COTIZACION1 = @COTIZACION1, " & _
              "COTIZACION2 = @COTIZACION2, " & _
              "TOTALEXENTA = @TOTALEXENTA, " & _
              "TOTALGRAVADA = @TOTALGRAVADA, " & _
              "TOTALIVA = @TOTALIVA, " & _
              "TOTALCOMPRA = @TOTALCOMPRA, " & _
              "TOTALDESCUENTO = @TOTALDESCUENTO, " & _
              "BASEIMPONIBLE = @BASEIMPONIBLE, " & _
              "FECGRA = GETDATE(), " & _
              "CODTIPOGASTODET = " & codigo_tipogastodet & ", " & _
              "CODCENTRO = " & codigo_centrocosto & ", " & _
              "MODALIDADPAGO = " & modalidadPago & " " & _
              "WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            ' cmd is reused for every statement, so leftover parameters from an earlier call are
            ' cleared before this statement's own parameters are added.
            cmd.Parameters.Clear()
            ' A Nothing document number is stored as an empty string.
            cmd.Parameters.AddWithValue("@NUMCOMPRA", If(numero_compra, ""))
            cmd.Parameters.AddWithValue("@FECHACOMPRA", fecha_compra)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmd.Parameters.AddWithValue("@TOTALCOMPRA", total_compra)
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmd.Parameters.AddWithValue("@BASEIMPONIBLE", baseImponible)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' Each quantity, cost and VAT value loses its thousands dots and gets a dot decimal,
            ' e.g. "1.250,75" becomes "1250.75".
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costoBruto = detalles.Rows(i).Item("costoBruto")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")

                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, " & _
                      "COSTOPROMEDIO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, FECGRA) " & _
                      " VALUES (@CODPRODUCTO, " & cod_compra & ", @COSTOBRUTO, " & _
                      "@COSTOPROMEDIO, @CANTIDADCOMPRA, @IVA, @COSTOUNITARIO, GETDATE())"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@COSTOBRUTO", costoBruto)
                ' COSTOPROMEDIO is not taken from the row; the same class-level costo_promedio
                ' value is sent for every line.
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", costo_promedio)
                cmd.Parameters.AddWithValue("@CANTIDADCOMPRA", cantidad)
                cmd.Parameters.AddWithValue("@IVA", poriva)
                cmd.Parameters.AddWithValue("@COSTOUNITARIO", costo)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            sql = ""
            ' One TPY row is inserted per detTarjeta row, with ESTADO 0 and the purchase date.
            For i = 0 To detTarjeta.Rows.Count - 1
                cantidad = detTarjeta.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = "DECLARE @CODIGO NUMERIC(25) " & vbCrLf
                sql = sql & _
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODTPY),0) + 1 FROM TPY WITH (UPDLOCK, HOLDLOCK) ) " & _
                  "INSERT INTO TPY(CODTPY, CODCOMPRA, CODSUCURSAL,CODPRODUCTO,NUMTPY, CANTIDAD,FECGRA,CODUSUARIO,CODEMPRESA,ESTADO,FECHACOMPRA) " & _
                  "VALUES(@CODIGO," & cod_compra & ", " & codigo_sucursal & ", " & _
                  "@CODPRODUCTO, @NUMTPY," & _
                  "@CANTIDAD,GETDATE()," & codigo_usuario & ", " & _
                  "" & codigo_empresa & ",0,@FECHACOMPRA)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detTarjeta.Rows(i).Item("CodProducto"))
                ' NumTpy is sent as text whatever type the DataTable column holds.
                cmd.Parameters.AddWithValue("@NUMTPY", CStr(detTarjeta.Rows(i).Item("NumTpy")))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@FECHACOMPRA", fecha_compra)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            ' Each product's cost history shifts one step. SQL Server evaluates every right-hand
            ' side of SET against the row as it was before the update, so COSTOANTERIOR receives
            ' the old ULTIMOCOSTO.
            For i = 0 To detalles.Rows.Count - 1
                ultimocosto = detalles.Rows(i).Item("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                sql = ""
                ' If the same product appears on two lines, the second update runs after the
                ' first, so COSTOANTERIOR ends up holding the first line's new cost and
                ' ULTIMOCOSTO holds the second's.
                sql = "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @ULTIMOCOSTO WHERE CODPRODUCTO = " & _
                      "@CODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ultimocosto)
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            sql = ""
            ' All installments are replaced. An empty detpaganza leaves the purchase with no
            ' payable rows.
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim importeCuota As String
            For i = 0 To detpaganza.Rows.Count - 1

                importeCuota = detpaganza.Rows(i).Item("importe")
                importeCuota = importeCuota.Replace(".", "")
                importeCuota = importeCuota.Replace(",", ".")

                sql = ""
                ' The same @IMPORTECUOTA parameter fills both IMPORTECUOTA and SALDOCUOTA, so each
                ' rebuilt installment starts fully unpaid.
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, " & _
                      "CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                      "VALUES (" & cod_compra & ", @NUMEROCUOTA, " & _
                      codigo_usuario & ", " & "" & codigo_empresa & ", " & _
                      "@FECHAVCTO, " & _
                      "@IMPORTECUOTA, " & _
                      "@IMPORTECUOTA," & _
                      "GETDATE())"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NUMEROCUOTA", detpaganza.Rows(i).Item("cuota"))
                cmd.Parameters.AddWithValue("@FECHAVCTO", detpaganza.Rows(i).Item("vencimiento"))
                cmd.Parameters.AddWithValue("@IMPORTECUOTA", importeCuota)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            sql = ""
            ' Order links are rebuilt with codes from a, which was read before this delete. New
            ' codes therefore also pass those of the rows just removed, e.g. a maximum of 7 and
            ' two orders give 8 and 9.
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            For i = 0 To detOrdenCompra.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " & _
                      "VALUES(" & a & ", @CODORDENCOMPRA, " & _
                      "" & cod_compra & ")"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODORDENCOMPRA", detOrdenCompra.Rows(i).Item("CODORDENCOMPRA"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
                ' a advances once per inserted link, keeping CODDETORDEN distinct within this
                ' call.
                a = a + 1
            Next

            sql = ""
            ' Expense rows are replaced. Their rates and amounts get the same separator rewrite as
            ' the detail lines.
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim cotizacionGasto1, cotizacionGasto2, importe As String
            For i = 0 To detGastoCompra.Rows.Count - 1
                cotizacionGasto1 = detGastoCompra.Rows(i).Item("COTIZACION1")
                cotizacionGasto1 = cotizacionGasto1.Replace(".", "")
                cotizacionGasto1 = cotizacionGasto1.Replace(",", ".")

                cotizacionGasto2 = detGastoCompra.Rows(i).Item("COTIZACION2")
                cotizacionGasto2 = cotizacionGasto2.Replace(".", "")
                cotizacionGasto2 = cotizacionGasto2.Replace(",", ".")

                importe = detGastoCompra.Rows(i).Item("IMPORTE")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, " & _
                      "COTIZACION1, COTIZACION2, IMPORTE) " & _
                      "VALUES(" & cod_compra & ", @CODGASTO, " & _
                      "@CODMONEDA, " & _
                      "@COTIZACION1, @COTIZACION2, @IMPORTE)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODGASTO", detGastoCompra.Rows(i).Item("CODGASTO"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detGastoCompra.Rows(i).Item("CODMONEDA"))
                cmd.Parameters.AddWithValue("@COTIZACION1", cotizacionGasto1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotizacionGasto2)
                cmd.Parameters.AddWithValue("@IMPORTE", importe)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            sql = ""
            ' Markup percentages per customer type are replaced. The same detPorcentajePrecio rows
            ' then drive the sale-price step below.
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            For i = 0 To detPorcentajePrecio.Rows.Count - 1
                porcentaje = detPorcentajePrecio.Rows(i).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, " & _
                      "CODUSUARIO, CODEMPRESA, FECGRA) " & _
                      "VALUES(" & cod_compra & ", @CODTIPOCLIENTE, " & _
                      "@PORCENTAJERECARGO, " & codigo_usuario & ", " & _
                      "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODTIPOCLIENTE", detPorcentajePrecio.Rows(i).Item("CODTIPOCLIENTE"))
                cmd.Parameters.AddWithValue("@PORCENTAJERECARGO", porcentaje)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            Dim precioventa As String
            ' One price batch runs per pair of product line and customer type, e.g. 3 lines and 2
            ' types run 6 batches.
            For i = 0 To detalles.Rows.Count - 1
                For j = 0 To detPorcentajePrecio.Rows.Count - 1
                    ' CDec parses the row's COSTO and PORCENTAJE text under the current culture,
                    ' not through the dot-strip rewrite used for the inserts above.
                    Dim costoProducto As Decimal = CDec(detalles.Rows(i).Item("COSTO"))
                    Dim porcentajeRecargo As Decimal = CDec(detPorcentajePrecio.Rows(j).Item("PORCENTAJE"))
                    ' The sale price is cost plus cost times percent over 100, with the markup
                    ' rounded to 5 decimals; e.g. a cost of 100 and 25 percent give 125.
                    precioventa = CStr(costoProducto + Math.Round(costoProducto * porcentajeRecargo / 100, 5))

                    ' CStr formats with the current culture, so the same rewrite turns the price
                    ' into the literal placed directly after SET @PRECIOVENTA in the batch.
                    precioventa = precioventa.Replace(".", "")
                    precioventa = precioventa.Replace(",", ".")

                    sql = ""
                    ' The batch is an upsert on PRECIO keyed by customer type, branch, product,
                    ' currency and company. An existing row only gets its PRECIOVENTA changed. A
                    ' new row also takes the company's CODPRIORIDAD whose ORDEN is '1', which is
                    ' NULL when no such row exists.
                    sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), " & _
                          "	@CODSUCURSAL AS NUMERIC(9), " & _
                          "	@CODPRODUCTO AS NUMERIC(9), " & _
                          "	@CODMONEDA AS NUMERIC(9), " & _
                          "	@CODUSUARIO AS NUMERIC(9), " & _
                          "	@CODEMPRESA AS NUMERIC(9), " & _
                          "	@PRECIOVENTA AS NUMERIC(18,5) " & _
                          "SET	@CODTIPOCLIENTE = @TIPOCLIENTE " & _
                          "SET	@CODSUCURSAL	= " & codigo_sucursal & " " & _
                          "SET	@CODPRODUCTO	= @PRODUCTO " & _
                          "SET	@CODMONEDA	= " & codigo_moneda & "  " & _
                          "SET	@CODUSUARIO	= " & codigo_usuario & " " & _
                          "SET	@CODEMPRESA	= " & codigo_empresa & " " & _
                          "SET	@PRECIOVENTA	= " & precioventa & " " & _
                          "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                          "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                          "		AND CODSUCURSAL = @CODSUCURSAL " & _
                          "		AND CODPRODUCTO = @CODPRODUCTO " & _
                          "		AND CODMONEDA = @CODMONEDA " & _
                          "		AND CODEMPRESA = @CODEMPRESA) " & _
                          "	BEGIN " & _
                          "		UPDATE PRECIO SET PRECIOVENTA = @PRECIOVENTA " & _
                          "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                          "		AND CODSUCURSAL = @CODSUCURSAL " & _
                          "		AND CODPRODUCTO = @CODPRODUCTO " & _
                          "		AND CODMONEDA = @CODMONEDA " & _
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
                          "		@CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIOVENTA, GETDATE()) " & _
                          "	END"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    ' Only the customer type and product travel as parameters. The batch copies
                    ' them into its own declared variables.
                    cmd.Parameters.AddWithValue("@TIPOCLIENTE", detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE"))
                    cmd.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
            Next

            ' Nothing is visible to other connections until this commit. Every delete and insert
            ' above becomes permanent at once.
            myTrans.Commit()
            Modificar = True

        Catch ex As Exception
            Try
                ' Rolling back by name undoes everything since BeginTransaction, including the
                ' deletes.
                myTrans.Rollback("ModificarCompras")
            Catch exe As Exception
                ' When the rollback itself fails while the transaction still has a connection, the
                ' method returns False at once without showing the error. The Finally block still
                ' closes the connection.
                If Not myTrans.Connection Is Nothing Then
                    Modificar = False
                    Exit Function
                End If
            End Try
            ' The message box shows only the original exception's message, not the rollback's.
            MsgBox("Error" & vbCrLf & ex.Message)
            Modificar = False
        Finally
            ' The connection is closed on every path, including the early Exit Function above.
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
End Namespace
