' Saves one stock replenishment order inside a single ReadCommitted transaction on sqlc. A first
' SQL batch allocates the order code and the branch voucher number, writes the header row and
' returns both values. Four loops then write the detail rows that hang from that code. Every
' insert and update in the method goes through the shared cmd, which is bound to myTrans, so they
' commit or roll back together. Numeric cells arrive as text with a dot for thousands and a comma
' for decimals, and are rewritten as dot-decimal text before being sent as parameters.
Imports BD.SERVER
Imports BD.DATOS
Imports BD

Partial Public Class Reposicion


    ''' <summary>
    ''' Detail inputs split by target: detalleReposicionPos and detalleReposicionNeg feed
    ''' ORDENREPOSICIONDETALLE, dt feeds ORDENREPOSICIONDETSUCURSAL and dt1 feeds
    ''' ORDENREPOSICIONDETSUCURSALVENC. Returns the new CODREPOSICION, or 0 after a caught failure
    ''' has been shown and rolled back.
    ''' </summary>
    Public Function InsertarReposicion(ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalleReposicionPos As DataTable, ByVal detalleReposicionNeg As DataTable, ByVal dt As DataTable, ByVal dt1 As DataTable, ByVal ip As String, ByVal importe As String, ByVal Observacion As String, ByVal desdeFechaVenta As String, ByVal hastaFechaVenta As String, ByVal diasVenta As String, ByVal diasStockMantener As String, ByVal diasStockTope As String, ByVal codProveedor As Long, ByVal tipoProveedor As Long, ByVal condVentas As String) As Long
        Dim Codigo As Long
        Dim Numero As String
        ' The connection has to be open before BeginTransaction. The transaction name given here
        ' is the one passed to Rollback in the error handler, and cmd is tied to this transaction
        ' so that every later ExecuteReader and ExecuteNonQuery call is enlisted in it.
        ser.Abrir(sqlc)
        Me.myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarOrdenReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim CodUsuarioVenta As String
        Dim localFechaActual As String = funcion.ExecuteScalar("select getdate()")

        Try

            ' One round trip does the whole header: a new code, a free voucher number, the header
            ' insert, the counter update, and a single result row holding both values.
            sql = ""
            ' @CODIGO is MAX(CODREPOSICION)+1 read under UPDLOCK, HOLDLOCK, so a second session
            ' running this batch waits for this transaction instead of computing the same code.
            ' @NUMORDEN starts at DETPC.ULTIMO+1 for this company, branch, IP and voucher type, or
            ' at 1 when no DETPC row matches. The WHILE loop then steps past numbers already
            ' stored for that voucher type and branch. For example, with ULTIMO = 41 and 42
            ' already used, the header gets 43 and ULTIMO becomes 43.
            sql += "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " _
            + "@CODIGO AS NUMERIC(18) " _
            + "SET @CODIGO = (SELECT ISNULL(MAX(CODREPOSICION), 0) + 1 FROM ORDENREPOSICION WITH (UPDLOCK, HOLDLOCK)) " _
            + "SET @CONDICION = 10 " _
            + "SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " AND D.CODSUCURSAL = " & SucursalDestino & " AND D.IP = @PIP AND D.CODCOMPROBANTE = " & TipoComprobante & "), 1) WHILE @CONDICION = 10 " _
                + vbTab + "BEGIN " _
                + vbTab + vbTab + "SELECT @EXISTE=ISNULL(MAX(CODREPOSICION),0) FROM ORDENREPOSICION" _
                + "        WHERE NUMREPOSICION = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & " AND CODSUCURSAL = " & SucursalDestino & " " _
                + "" _
                + vbTab + vbTab + "IF @EXISTE = 0 " _
                + vbTab + vbTab + vbTab + "BEGIN " _
                + vbTab + vbTab + vbTab + vbTab + "SET @NUMEROCOMPROBANTE = @NUMORDEN " _
                + vbTab + vbTab + vbTab + vbTab + "SET @CONDICION=20 " _
                + vbTab + vbTab + vbTab + "END " _
                + vbTab + vbTab + "ELSE " _
                + vbTab + vbTab + vbTab + "BEGIN " _
                + vbTab + vbTab + vbTab + vbTab + "SET @NUMORDEN=@NUMORDEN + 1 " _
               + vbTab + vbTab + vbTab + "END " _
                + "" _
                + vbTab + vbTab + "END INSERT INTO ORDENREPOSICION(CODREPOSICION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMREPOSICION, FECHAREPOSICION,FECHAREPOSICIONDESDE, FECHAREPOSICIONHASTA, STOCKMANTENER, STOCKTOPE, COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA, OBSERVACION, CODPROVEEDOR, TIPOPROVEEDOR) VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalDestino & ", @NUMEROCOMPROBANTE, @PFECHA,@PDESDE,@PHASTA, @PSTOCKMANTENER,@PSTOCKTOPE, @PCOTIZACION1, @PCOTIZACION2,GETDATE(), " & TipoComprobante & ", " & CodMoneda & ", @POBSERVACION, " & codProveedor & ", " & tipoProveedor & ")" _
                + " UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @PIP AND CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = " & SucursalDestino & " " _
                + "AND CODCOMPROBANTE = " & TipoComprobante & " SELECT @CODIGO AS CODREPOSICION, @NUMEROCOMPROBANTE AS NUMERO "

            ' Text inputs that are Nothing are sent as empty strings. AddWithValue with a null
            ' reference would leave the parameter without a value, and the batch would then fail.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@PIP", If(ip, ""))
            cmd.Parameters.AddWithValue("@PFECHA", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@PDESDE", If(desdeFechaVenta, ""))
            cmd.Parameters.AddWithValue("@PHASTA", If(hastaFechaVenta, ""))
            cmd.Parameters.AddWithValue("@PSTOCKMANTENER", If(diasStockMantener, ""))
            cmd.Parameters.AddWithValue("@PSTOCKTOPE", If(diasStockTope, ""))
            cmd.Parameters.AddWithValue("@POBSERVACION", If(Observacion, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION1", If(Cotizacion1, ""))
            cmd.Parameters.AddWithValue("@PCOTIZACION2", If(Cotizacion2, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()

            ' The batch yields one row. Codigo and Numero keep the values of the last row read,
            ' and Codigo is the key that every detail insert below uses.
            While dr.Read()
                Codigo = dr.Item("CODREPOSICION")
                Numero = dr.Item("NUMERO")
            End While
            ' The reader has to be closed before cmd can run another statement on this connection.
            dr.Close()
            cmd.Parameters.Clear()

            ' These are the positive-side rows. Each numeric cell is converted by first removing
            ' dots and then turning the comma into a dot, in that order. For example, "1.234,50"
            ' becomes "1234,50" and then "1234.50". Doing it the other way round would delete the
            ' decimal point as well.
            For i = 0 To detalleReposicionPos.Rows.Count - 1
                cantidad = CStr(detalleReposicionPos.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                StockCadena = CStr(detalleReposicionPos.Rows(i).Item("StockCadena"))
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")

                StockDias = CStr(detalleReposicionPos.Rows(i).Item("StockDias"))
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")

                VentaTotal = CStr(detalleReposicionPos.Rows(i).Item("VentaTotal"))
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")

                Dim prom_venta = CStr(detalleReposicionPos.Rows(i).Item("PromVenta"))
                prom_venta = prom_venta.Replace(".", "")
                prom_venta = prom_venta.Replace(",", ".")

                costo = CStr(detalleReposicionPos.Rows(i).Item("CostoUltimo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = CStr(detalleReposicionPos.Rows(i).Item("CostoPromedio"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                manejaVenc = CStr(detalleReposicionPos.Rows(i).Item("ManejaVenc"))
                manejaVenc = manejaVenc.Replace(".", "")
                manejaVenc = manejaVenc.Replace(",", ".")

                ' Only the average sales value gets a default. An empty cell is sent as "0", while
                ' other empty cells are passed on as empty strings.
                If prom_venta = "" Then
                    prom_venta = CStr(0)
                End If


                ' LINEANUMERO is the zero-based loop index i, concatenated into the statement
                ' text. These rows leave TRANSFERIBLE out of the column list.
                sql = ""
                sql = sql + "INSERT INTO ORDENREPOSICIONDETALLE(CODREPOSICION, CODPRODUCTO, CANTSTOCK,STOCKDIAS, CANTIDADVENTA, PROMCANTIDADVENTA, CANTPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, MANEJAVENC) " _
                    + "VALUES (" & Codigo & ", @PCODPRODUCTO, @PCANTSTOCK , @PSTOCKDIAS ,@PVENTATOTAL, @PPROMVENTA, @PCANTIDAD,@PCOSTOPROMEDIO, @PCOSTOULTIMO, " & i & ", @PMANEJAVENC) "

                ' Parameters are cleared on each pass because cmd is reused and the same names are
                ' added again.
                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalleReposicionPos.Rows(i).Item("CodProducto"))
                Me.cmd.Parameters.AddWithValue("@PCANTSTOCK", StockCadena)
                Me.cmd.Parameters.AddWithValue("@PSTOCKDIAS", StockDias)
                Me.cmd.Parameters.AddWithValue("@PVENTATOTAL", VentaTotal)
                Me.cmd.Parameters.AddWithValue("@PPROMVENTA", prom_venta)
                Me.cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                Me.cmd.Parameters.AddWithValue("@PCOSTOPROMEDIO", costo_promedio)
                Me.cmd.Parameters.AddWithValue("@PCOSTOULTIMO", costo)
                Me.cmd.Parameters.AddWithValue("@PMANEJAVENC", manejaVenc)
                Me.cmd.CommandText = sql
                Me.cmd.ExecuteNonQuery()

            Next

            ' The negative-side rows go to the same detail table with the same conversions.
            ' LINEANUMERO restarts at 0 here, so these rows and the positive ones share one range
            ' of line numbers under the same order code.
            For i = 0 To detalleReposicionNeg.Rows.Count - 1

                ' TRANSFERIBLE is "1" when the Eliminar cell is True and "0" otherwise.
                If detalleReposicionNeg.Rows(i).Item("Eliminar") = True Then
                    transferible = "1"
                Else
                    transferible = "0"
                End If

                cantidad = CStr(detalleReposicionNeg.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                StockCadena = CStr(detalleReposicionNeg.Rows(i).Item("StockCadena"))
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")

                StockDias = CStr(detalleReposicionNeg.Rows(i).Item("StockDias"))
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")

                VentaTotal = CStr(detalleReposicionNeg.Rows(i).Item("VentaTotal"))
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")

                Dim prom_venta = CStr(detalleReposicionNeg.Rows(i).Item("PromVenta"))
                prom_venta = prom_venta.Replace(".", "")
                prom_venta = prom_venta.Replace(",", ".")

                costo = CStr(detalleReposicionNeg.Rows(i).Item("CostoUltimo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")


                costo_promedio = CStr(detalleReposicionNeg.Rows(i).Item("CostoPromedio"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")


                manejaVenc = CStr(detalleReposicionNeg.Rows(i).Item("ManejaVenc"))
                manejaVenc = manejaVenc.Replace(".", "")
                manejaVenc = manejaVenc.Replace(",", ".")

                If prom_venta = "" Then
                    prom_venta = CStr(0)
                End If

                ' This is the same statement as in the positive loop, with the TRANSFERIBLE column
                ' added.
                sql = ""
                sql = sql + "INSERT INTO ORDENREPOSICIONDETALLE(CODREPOSICION, CODPRODUCTO, CANTSTOCK,STOCKDIAS, CANTIDADVENTA, PROMCANTIDADVENTA, CANTPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, TRANSFERIBLE, MANEJAVENC) " _
                    + "VALUES (" & Codigo & ", @PCODPRODUCTO, @PCANTSTOCK , @PSTOCKDIAS ,@PVENTATOTAL, @PPROMVENTA, @PCANTIDAD,@PCOSTOPROMEDIO, @PCOSTOULTIMO, " & i & ", @PTRANSFERIBLE, @PMANEJAVENC) "

                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@PCODPRODUCTO", detalleReposicionNeg.Rows(i).Item("CodProducto"))
                Me.cmd.Parameters.AddWithValue("@PCANTSTOCK", StockCadena)
                Me.cmd.Parameters.AddWithValue("@PSTOCKDIAS", StockDias)
                Me.cmd.Parameters.AddWithValue("@PVENTATOTAL", VentaTotal)
                Me.cmd.Parameters.AddWithValue("@PPROMVENTA", prom_venta)
                Me.cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                Me.cmd.Parameters.AddWithValue("@PCOSTOPROMEDIO", costo_promedio)
                Me.cmd.Parameters.AddWithValue("@PCOSTOULTIMO", costo)
                Me.cmd.Parameters.AddWithValue("@PTRANSFERIBLE", transferible)
                Me.cmd.Parameters.AddWithValue("@PMANEJAVENC", manejaVenc)
                Me.cmd.CommandText = sql

                Me.cmd.ExecuteNonQuery()
            Next

            ' These are the per-branch rows. Each row carries its own CODSUCURSAL, and its
            ' TRANSFERIBLE value is copied as text rather than derived from an Eliminar flag.
            For i = 0 To dt.Rows.Count - 1
                transferible = CStr(dt.Rows.Item(i).Item("TRANSFERIBLE"))
                cantidad = CStr(dt.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                StockCadena = CStr(dt.Rows(i).Item("StockCadena"))
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")

                StockDias = CStr(dt.Rows(i).Item("STOCKDIAS"))
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")

                VentaTotal = CStr(dt.Rows(i).Item("VentaTotal"))
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")

                Dim prom_venta = CStr(dt.Rows(i).Item("PromVenta"))
                prom_venta = prom_venta.Replace(".", "")
                prom_venta = prom_venta.Replace(",", ".")

                costo = CStr(dt.Rows(i).Item("COSTOULTIMO"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = CStr(dt.Rows(i).Item("COSTOPROMEDIO"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                If prom_venta = "" Then
                    prom_venta = CStr(0)
                End If

                ' CANTPEDIDO and SALDO both receive @PCANTIDAD, so a new branch line starts with
                ' SALDO equal to the ordered quantity, and ESTADOPEDIDO starts at 0. The line
                ' number comes from the LIN column, not from the loop index.
                sql = ""
                sql = sql + "INSERT INTO ORDENREPOSICIONDETSUCURSAL(CODREPOSICION, CODPRODUCTO,CODSUCURSAL, CANTSTOCK,STOCKDIAS, CANTVENTAS, PROMCANTIDADVENTA, CANTPEDIDO,SALDO,ESTADOPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, TRANSFERIBLE) " _
 + "VALUES (" & Codigo & ", @PCODPRODUCTO,@PCODSUCURSAL, @PCANTSTOCK , @PSTOCKDIAS ,@PVENTATOTAL, @PPROMVENTA, @PCANTIDAD,@PCANTIDAD,0,@PCOSTOPROMEDIO, " _
 & "@PCOSTOULTIMO, @PLINEA, @PTRANSFERIBLE) "

                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@PCODPRODUCTO", dt.Rows(i).Item("CodProducto"))
                Me.cmd.Parameters.AddWithValue("@PCODSUCURSAL", dt.Rows(i).Item("CODSUCURSAL"))
                Me.cmd.Parameters.AddWithValue("@PCANTSTOCK", StockCadena)
                Me.cmd.Parameters.AddWithValue("@PSTOCKDIAS", StockDias)
                Me.cmd.Parameters.AddWithValue("@PVENTATOTAL", VentaTotal)
                Me.cmd.Parameters.AddWithValue("@PPROMVENTA", prom_venta)
                Me.cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                Me.cmd.Parameters.AddWithValue("@PCOSTOPROMEDIO", costo_promedio)
                Me.cmd.Parameters.AddWithValue("@PCOSTOULTIMO", costo)
                Me.cmd.Parameters.AddWithValue("@PLINEA", dt.Rows(i).Item("LIN"))
                Me.cmd.Parameters.AddWithValue("@PTRANSFERIBLE", transferible)

                Me.cmd.CommandText = sql

                Me.cmd.ExecuteNonQuery()
            Next

            ' These are the per-branch rows with expiry data. They use the same columns as the
            ' previous loop plus FECHAVCTO and LOTE, and take the line number from the LINEA
            ' column.
            For i = 0 To dt1.Rows.Count - 1
                transferible = CStr(dt1.Rows.Item(i).Item("TRANSFERIBLE"))
                cantidad = CStr(dt1.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                StockCadena = CStr(dt1.Rows(i).Item("StockCadena"))
                StockCadena = StockCadena.Replace(".", "")
                StockCadena = StockCadena.Replace(",", ".")

                StockDias = CStr(dt1.Rows(i).Item("STOCKDIAS"))
                StockDias = StockDias.Replace(".", "")
                StockDias = StockDias.Replace(",", ".")

                VentaTotal = CStr(dt1.Rows(i).Item("VentaTotal"))
                VentaTotal = VentaTotal.Replace(".", "")
                VentaTotal = VentaTotal.Replace(",", ".")

                Dim prom_venta = CStr(dt1.Rows(i).Item("PromVenta"))
                prom_venta = prom_venta.Replace(".", "")
                prom_venta = prom_venta.Replace(",", ".")

                costo = CStr(dt1.Rows(i).Item("COSTOULTIMO"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = CStr(dt1.Rows(i).Item("COSTOPROMEDIO"))
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                If prom_venta = "" Then
                    prom_venta = CStr(0)
                End If

                sql = ""
                sql = sql + "INSERT INTO ORDENREPOSICIONDETSUCURSALVENC(CODREPOSICION, CODPRODUCTO,CODSUCURSAL, CANTSTOCK,STOCKDIAS, CANTVENTAS, PROMCANTIDADVENTA, CANTPEDIDO,SALDO,ESTADOPEDIDO, COSTOPROMEDIO, COSTOULTIMO, LINEANUMERO, TRANSFERIBLE, FECHAVCTO, LOTE) " _
 + "VALUES (" & Codigo & ", @PCODPRODUCTO,@PCODSUCURSAL, @PCANTSTOCK , @PSTOCKDIAS ,@PVENTATOTAL, @PPROMVENTA, @PCANTIDAD,@PCANTIDAD,0,@PCOSTOPROMEDIO, " _
 & "@PCOSTOULTIMO, @PLINEA, @PTRANSFERIBLE,  @PFECHAVCTO, @PLOTE ) "

                Me.cmd.Parameters.Clear()
                Me.cmd.Parameters.AddWithValue("@PCODPRODUCTO", dt1.Rows(i).Item("CodProducto"))
                Me.cmd.Parameters.AddWithValue("@PCODSUCURSAL", dt1.Rows(i).Item("CODSUCURSAL"))
                Me.cmd.Parameters.AddWithValue("@PCANTSTOCK", StockCadena)
                Me.cmd.Parameters.AddWithValue("@PSTOCKDIAS", StockDias)
                Me.cmd.Parameters.AddWithValue("@PVENTATOTAL", VentaTotal)
                Me.cmd.Parameters.AddWithValue("@PPROMVENTA", prom_venta)
                Me.cmd.Parameters.AddWithValue("@PCANTIDAD", cantidad)
                Me.cmd.Parameters.AddWithValue("@PCOSTOPROMEDIO", costo_promedio)
                Me.cmd.Parameters.AddWithValue("@PCOSTOULTIMO", costo)
                Me.cmd.Parameters.AddWithValue("@PLINEA", dt1.Rows(i).Item("LINEA"))
                Me.cmd.Parameters.AddWithValue("@PTRANSFERIBLE", transferible)
                ' Concatenating with an empty string turns the expiry date and lot cells into text
                ' before they are sent.
                Me.cmd.Parameters.AddWithValue("@PFECHAVCTO", "" & dt1.Rows(i).Item("FechaVcto"))
                Me.cmd.Parameters.AddWithValue("@PLOTE", "" & dt1.Rows(i).Item("Lote"))
                Me.cmd.CommandText = sql

                Me.cmd.ExecuteNonQuery()
            Next
            ' Cleared so that the audit call that follows starts from a command with no leftover
            ' parameters. That call is handed Me.cmd, still bound to myTrans, and runs before
            ' Commit. It looks up the descriptions of the branch, voucher type and currency by
            ' code, and receives the row count of detalleReposicionPos only.
            Me.cmd.Parameters.Clear()

            'AUDITORIA
            auditoria.InsertarMovimiento("ORDEN REPOSICION", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucursalDestino), CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TipoComprobante), CodEmpresa) + "  ", Numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(CodMoneda), CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "DESDE FECHA : " & desdeFechaVenta & " HASTA FECHA : " & hastaFechaVenta & " ", importe, detalleReposicionPos.Rows.Count, OPERACIONES.INSERCION, NOAUTORIZADO, NUMEROVACIO, CodUsuario, CodEmpresa, Me.cmd)

            ' Commit is reached only after all inserts and the audit call have returned without an
            ' exception.
            Me.myTrans.Commit()
            InsertarReposicion = Codigo
        Catch ex As Exception
            ' Any failure from the header batch onward lands here. The exception text is shown to
            ' the user and is not rethrown.
            MsgBox(ex.ToString)
            Try
                ' dr is checked because the failure may come before ExecuteReader ran or after the
                ' reader was already closed. An open reader is closed first so that the connection
                ' can carry the rollback.
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                    dr.Close()
                End If
                ' Rolls back by the same name given to BeginTransaction. This undoes the header,
                ' the DETPC update and any detail rows already inserted.
                Me.myTrans.Rollback("InsertarOrdenReposicion")

            Catch ex2 As Exception
                ' An exception raised by the rollback itself is shown and not rethrown. The method
                ' returns 0 either way.
                MsgBox(ex2.ToString)
                If Me.myTrans.Connection IsNot Nothing Then
                    InsertarReposicion = 0
                End If

            End Try
            ' The caller gets 0 on every caught failure, whether or not the rollback itself
            ' succeeded.
            InsertarReposicion = 0
        Finally
            ' Finally runs on success and failure alike, so the connection is handed to ser.Cerrar
            ' in both cases.
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
