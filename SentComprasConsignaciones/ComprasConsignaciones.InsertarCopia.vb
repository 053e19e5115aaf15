' Saves one purchase and everything that hangs off it inside a single SQL Server transaction, then
' returns the new purchase code, or 0 after a rollback. First comes the header row, whose
' generated CODCOMPRA is carried into every later insert. Then come the product lines with cost
' and branch-stock updates, the installments, and the payment order, whose number the cheque rows
' reuse. After that it writes the payment forms and their cheques, cards, credit notes and
' retentions, the linked purchase orders, the expenses, the markup percentages and the sale
' prices, and finally an audit entry. Cheque, card, credit-note and retention rows take their
' amount, currency and rates from the matching payment-form row in detFormaPago. The class-level
' fields sqlc, cmd, dr, myTrans and sql are shared by every step, and two private helpers turn
' values into text that can sit inside the SQL strings.
Imports System.Data.SqlClient
Imports BaseDato
Partial Public Class ComprasConsignaciones

    ''' <summary>
    ''' Turns any value into text for a quoted SQL literal by doubling each single quote, so it's
    ''' becomes it''s. Convert.ToString gives an empty string for Nothing and DBNull, so those
    ''' become ''.
    ''' </summary>
    Private Function TextoSql(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Checks that a value reads as a Decimal under the invariant culture: optional sign,
    ''' surrounding spaces, a dot decimal point and an exponent, but no thousands separators or
    ''' currency. It throws FormatException otherwise. The text is returned exactly as received, not
    ''' reformatted, so "12.50" comes back as "12.50" and " 7" keeps its space, while "1,234.50" and
    ''' "" are rejected.
    ''' </summary>
    Private Function NumeroSql(ByVal valor As Object) As String
        ' The invariant culture makes a numeric argument render with a dot, so 1.5D becomes "1.5"
        ' whatever the machine's regional settings are.
        Dim texto As String = Convert.ToString(valor, System.Globalization.CultureInfo.InvariantCulture)
        Dim numero As Decimal
        Dim estilo As System.Globalization.NumberStyles = System.Globalization.NumberStyles.AllowLeadingWhite Or
                                                          System.Globalization.NumberStyles.AllowTrailingWhite Or
                                                          System.Globalization.NumberStyles.AllowLeadingSign Or
                                                          System.Globalization.NumberStyles.AllowDecimalPoint Or
                                                          System.Globalization.NumberStyles.AllowExponent
        If Not Decimal.TryParse(texto, estilo, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Throw New FormatException("Valor numérico no válido: " & texto)
        End If
        Return texto
    End Function

    ''' <summary>
    ''' The header amounts and rates (cotizacion1 through importeRetencion) must already use a dot
    ''' decimal point, because they are only validated. The detail DataTables hold comma-decimal
    ''' text that is converted row by row. Every DataTable argument must be non-null, since each
    ''' one's Rows is read. The result is the new CODCOMPRA, or 0 when anything inside the Try
    ''' failed and the transaction was rolled back.
    ''' </summary>
    Public Function InsertarCopia(ByVal codigo_moneda As Long,
                                         ByVal codigo_usuario As Long,
                                         ByVal codigo_empresa As Long,
                                         ByVal codigo_sucursal As Integer,
                                         ByVal codigo_proveedor As Long,
                                         ByVal codigo_comprobante As Long,
                                         ByVal numero_compra As String,
                                         ByVal fecha_compra As String,
                                         ByVal cotizacion1 As String,
                                         ByVal cotizacion2 As String,
                                         ByVal total_exenta As String,
                                         ByVal total_gravada As String,
                                         ByVal total_iva As String,
                                         ByVal total_compra As String,
                                         ByVal total_descuento As String,
                                         ByVal baseImponible As String,
                                         ByVal numresponsable As String,
                                         ByVal detalles As DataTable,
                                         ByVal detpaganza As DataTable,
                                         ByVal codigo_ip As String,
                                         ByVal codigo_tipogastodet As Long,
                                         ByVal codigo_centrocosto As Long,
                                         ByVal modalidadPago As Integer,
                                         ByVal detOrdenCompra As DataTable,
                                         ByVal detGastoCompra As DataTable,
                                         ByVal detPorcentajePrecio As DataTable,
                                         ByVal detFormaPago As DataTable,
                                         ByVal detCheque As DataTable,
                                         ByVal detTarjeta As DataTable,
                                         ByVal detNotaCredito As DataTable,
                                         ByVal canDecimales As Integer,
                                         ByVal nrotimbrado As String,
                                         ByVal detRetencion As DataTable,
                                         ByVal desResponsable As String,
                                         ByVal desUsuario As String,
                                         ByVal IPmaquina As String,
                                         ByVal porcentajeRet As String,
                                         ByVal importeRetencion As String,
                                         ByVal CodSucursalLogin As Long,
                                         Optional ByVal nroordenpago As String = "") As Long

        ' Opening the connection and starting the transaction sit outside the Try, so a failure
        ' here goes straight to the caller, with no message box, rollback or Finally close.
        ser.Abrir(sqlc)
        ' The transaction name must match the one passed to Rollback in the Catch block.
        ' ReadCommitted is used for every statement of the save.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCompra")
        cmd.Connection = sqlc
        ' Binding cmd to the transaction is required: SqlCommand refuses to run on a connection
        ' with a pending local transaction unless its Transaction is set. From here on every
        ' CommandText assigned to cmd runs inside this transaction.
        cmd.Transaction = myTrans

        Dim codigo_compra As Long
        Dim codigo_chequeemitido As Long
        Dim codigo_notacredito As Long
        Dim codigo_debito As Long
        Dim contador As Integer
        Dim linea As Integer
        Dim dr_detFormaPago As DataRow

        Dim existe_cheque As Byte

        Dim importe As String
        Dim cotizacion_orden1 As String
        Dim cotizacion_orden2 As String
        Dim importe_orden As String
        Dim cod_detorden As Long
        Dim contadoritem As Integer


        Try
            ' Validation happens inside the Try, so a header value such as "7.350,5" raises
            ' FormatException, reaches the Catch and rolls back, returning 0, while "7350.5"
            ' passes unchanged. nrotimbrado must be numeric as well; an empty value fails.
            cotizacion1 = NumeroSql(cotizacion1)
            cotizacion2 = NumeroSql(cotizacion2)
            total_exenta = NumeroSql(total_exenta)
            total_gravada = NumeroSql(total_gravada)
            total_iva = NumeroSql(total_iva)
            total_compra = NumeroSql(total_compra)
            total_descuento = NumeroSql(total_descuento)
            baseImponible = NumeroSql(baseImponible)
            nrotimbrado = NumeroSql(nrotimbrado)
            importeRetencion = NumeroSql(importeRetencion)
            ' An empty nroordenpago means a new payment order is created further down. A supplied
            ' one must be numeric because it is placed unquoted into the UPDATE.
            If nroordenpago.Trim <> "" Then
                nroordenpago = NumeroSql(nroordenpago)
            End If

            sql = ""
            ' The batch computes the next CODCOMPRA as the table maximum plus one (41 becomes 42;
            ' an empty table gives 1), inserts the header and selects the code back. The company
            ' code also goes into RES_CODEMPRESA, IMPORTACION is 0 and FECGRA takes the server
            ' clock. fecha_compra travels as quoted text, so SQL Server must be able to parse its
            ' format.
            sql = "DECLARE @CODCOMPRA NUMERIC(18,5) " + _
                  "SET @CODCOMPRA = (SELECT ISNULL(MAX(CODCOMPRA),0) + 1 FROM COMPRAS )" + _
                  "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, " + _
                  "CODCOMPROBANTE, NUMCOMPRA, FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, " + _
                  "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA,TOTALDESCUENTO, BASEIMPONIBLE, FECGRA, " + _
                  "CODTIPOGASTODET, CODCENTRO, MODALIDADPAGO, IMPORTACION,NROTIMBRADO,IMPORTERETENCION) " + _
                   " VALUES (@CODCOMPRA," & codigo_moneda & ", " & codigo_usuario & ", " & _
                  codigo_empresa & ", " & codigo_sucursal & ", " & codigo_proveedor & ", " & codigo_comprobante & _
                  ", '" & TextoSql(numero_compra) & "', '" & TextoSql(fecha_compra) & "', '" & TextoSql(numresponsable) & "', " & codigo_empresa & ", " & _
                  cotizacion1 & ", " & cotizacion2 & ", " & _
                  total_exenta & ", " & total_gravada & ", " & total_iva & ", " & total_compra & ", " & total_descuento & ", " & _
                  baseImponible & ", GETDATE(), " & codigo_tipogastodet & ", " & codigo_centrocosto & ", " & _
                  modalidadPago & ", 0, " & nrotimbrado & ", " & importeRetencion & ") " & _
                  "SELECT @CODCOMPRA AS CODCOMPRA "


            cmd.CommandText = sql
            ' The loop keeps the last value read, and the batch returns a single row. The reader
            ' has to be closed before cmd runs again, because a connection without MARS allows
            ' only one open reader.
            dr = cmd.ExecuteReader
            Do While dr.Read()
                codigo_compra = dr.Item("CODCOMPRA")
            Loop
            dr.Close()

            ' guarda detalle de los productos pertenecientes a la compra
            sql = ""
            ' These variables are declared once at the top because T-SQL rejects declaring the
            ' same name twice in one batch. Each product's stock block below only SETs them.
            sql = " DECLARE @CODPRODUCTO NUMERIC(18) " + _
                  "DECLARE @CODSUCURSAL NUMERIC(18) " + _
                  "DECLARE @FECHA VARCHAR(10) " + _
                  "DECLARE @CANTIDAD NUMERIC(18,5) " & vbNewLine

            ' Each numeric cell is turned from comma-decimal text into dot-decimal text by
            ' dropping every dot and then turning the comma into a dot, e.g. "1.234,50" →
            ' "1234,50" → "1234.50". The cells must therefore use a comma as the decimal mark,
            ' since any dot is removed as a thousands separator. A DBNull cell fails on assignment
            ' to the String fields and rolls back the save.
            For contador = 0 To detalles.Rows.Count - 1
                Me.cantidad = detalles.Rows(contador).Item("cantidad")
                Me.cantidad = Me.cantidad.Replace(".", "")
                Me.cantidad = Me.cantidad.Replace(",", ".")

                Me.costo = detalles.Rows(contador).Item("costo")
                Me.costo = Me.costo.Replace(".", "")
                Me.costo = Me.costo.Replace(",", ".")

                Me.costoBruto = detalles.Rows(contador).Item("costoBruto")
                Me.costoBruto = Me.costoBruto.Replace(".", "")
                Me.costoBruto = Me.costoBruto.Replace(",", ".")

                Me.ultimocosto = detalles.Rows(contador).Item("UltimoCosto")
                Me.ultimocosto = Me.ultimocosto.Replace(".", "")
                Me.ultimocosto = Me.ultimocosto.Replace(",", ".")


                Me.poriva = detalles.Rows(contador).Item("poriva")
                Me.poriva = Me.poriva.Replace(".", "")
                Me.poriva = Me.poriva.Replace(",", ".")


                Me.costo_promedio = detalles.Rows(contador).Item("FactorPromedio")
                Me.costo_promedio = Me.costo_promedio.Replace(".", "")
                Me.costo_promedio = Me.costo_promedio.Replace(",", ".")


                Me.costoppmaestro = detalles.Rows(contador).Item("CostoPPMaestro")
                Me.costoppmaestro = Me.costoppmaestro.Replace(".", "")
                Me.costoppmaestro = Me.costoppmaestro.Replace(",", ".")


                Me.costopp1 = detalles.Rows(contador).Item("Costopp")
                Me.costopp1 = Me.costopp1.Replace(".", "")
                Me.costopp1 = Me.costopp1.Replace(",", ".")

                ' Only the two suggested prices fall back to "0" when empty. An empty cost,
                ' quantity or VAT cell fails NumeroSql and rolls back the whole save.
                mayorista = detalles.Rows(contador).Item("sugemayo")
                mayorista = mayorista.Replace(".", "")
                mayorista = mayorista.Replace(",", ".")
                If mayorista = "" Then
                    mayorista = "0"
                End If
                detalle = detalles.Rows(contador).Item("sugedeta")
                detalle = detalle.Replace(".", "")
                detalle = detalle.Replace(",", ".")
                If detalle = "" Then
                    detalle = "0"
                End If

                sql = sql + " INSERT INTO COMPRASDETALLE(CODPRODUCTO, " & _
                            "CODCOMPRA, COSTOBRUTO, COSTOPROMEDIO, COSTOPROMEDIOMAESTRO, CANTIDADCOMPRA, " & _
                            "IVA, COSTOUNITARIO, FECGRA, PRECIOMAY, PRECIOMIN, LINEANUMERO, ACTUALIZARSTOCK) " & _
                            "VALUES (" & NumeroSql(detalles.Rows(contador).Item("Codproducto")) & ", " & codigo_compra & ", " & _
                            "" & NumeroSql(costoBruto) & ", " & NumeroSql(costo_promedio) & ", " & NumeroSql(costoppmaestro) & "," & _
                            "" & NumeroSql(cantidad) & ", " & "" & NumeroSql(poriva) & ", " & "" & NumeroSql(costo) & ",GETDATE(), " & _
                            "" & NumeroSql(mayorista) & ", " & NumeroSql(detalle) & ", " & contador & ", " & _
                            NumeroSql(detalles.Rows(contador).Item("ActualizarStock")) & ") " & vbNewLine

                ' In a SQL UPDATE the right-hand side reads the values from before the update, so
                ' COSTOANTERIOR receives the old ULTIMOCOSTO before it is overwritten. For
                ' example, an old cost of 900 moves to COSTOANTERIOR and the new last cost
                ' replaces it.
                sql = sql + " UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = " & NumeroSql(ultimocosto) & ", COSTOPP = " & NumeroSql(costopp1) & " " & _
                            "WHERE CODPRODUCTO = " & NumeroSql(detalles.Rows(contador).Item("Codproducto")) & " " & vbNewLine


                ' Only rows whose ActualizarStock equals "1" touch branch stock. An existing
                ' PRODUCTOSUCURSAL row gets the quantity added (10 in stock + 5 bought = 15).
                ' Otherwise a row is created with this quantity, STOCKINICIAL 0 and
                ' ULTIMOINVENTARIO set to the purchase date. @FECHA is VARCHAR(10), so a longer
                ' date text is silently cut to 10 characters.
                If detalles.Rows(contador).Item("ActualizarStock") = "1" Then ' ver en el caso de que sea servicio porque no debe actualizar el stock
                    sql = sql + " SET @CODPRODUCTO = " & NumeroSql(detalles.Rows(contador).Item("Codproducto")) & " " & _
                          "SET @CODSUCURSAL = " & codigo_sucursal & " " & _
                          "SET @FECHA = '" & TextoSql(fecha_compra) & "'" & _
                          "SET @CANTIDAD  = " & NumeroSql(cantidad) & " " & _
                          "IF EXISTS(SELECT CODPRODUCTO " & _
                          "         FROM PRODUCTOSUCURSAL " & _
                          "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                          "BEGIN " & _
                          "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                          "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                          "END " & _
                          "ELSE " & _
                          "BEGIN " & _
                          "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                          "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                          "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " & _
                          "END " & vbNewLine
                End If
            Next
            ' The whole product batch goes to the server in one call. With no detail rows only the
            ' DECLAREs run. A failing statement raises an error that reaches the Catch and undoes
            ' the header as well.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' guarda e detalle de paganza para el caso de que la compra sea a credito
            For contador = 0 To detpaganza.Rows.Count - 1
                ' One FACTURAPAGAR row is written per installment, e.g. "1.500.000" is stored as
                ' 1500000. SALDOCUOTA starts equal to IMPORTECUOTA, so each installment begins
                ' fully unpaid. The cuota cell must be numeric, and vencimiento goes in as quoted
                ' text.
                importe = detpaganza.Rows(contador).Item("importe")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, " & _
                      "IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                      "VALUES (" & codigo_compra & ", " & NumeroSql(detpaganza.Rows(contador).Item("cuota")) & ", " & _
                      codigo_usuario & ", " & "" & codigo_empresa & ", '" & TextoSql(detpaganza.Rows(contador).Item("vencimiento")) & "', " & _
                      "" & NumeroSql(importe) & ", " & NumeroSql(importe) & ",GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            'proceso de ORDEN DE PAGO
            sql = ""
            ' A supplied order number links that existing ORDENPAGO row of this company to the
            ' purchase, overwriting its CODCOMPRA. When no row matches, the UPDATE changes nothing
            ' and the save continues.
            If nroordenpago.Trim <> "" Then
                sql = "UPDATE ORDENPAGO SET CODCOMPRA = " & codigo_compra & " WHERE NROORDEN = " & nroordenpago & " AND CODEMPRESA = " & codigo_empresa & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Else
                ' A new order is numbered per company (maximum NROORDEN within CODEMPRESA plus
                ' one), with total_compra as IMPORTE, an empty concept and ESTADO 0. The selected
                ' number is stored back in nroordenpago so that the cheque rows below can attach
                ' to it.
                sql = "DECLARE @NUMERO AS NUMERIC(18) " & _
                        " SET @NUMERO = (SELECT ISNULL(MAX(NROORDEN), 0) + 1 FROM ORDENPAGO WHERE CODEMPRESA = " & codigo_empresa & " ) " & _
                        "INSERT INTO ORDENPAGO (NROORDEN, CODMONEDA, CODPROVEEDOR, CODSUCURSAL, FECORDEN, CONCEPTO, " & _
                        " IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA, COTIZACION1, COTIZACION2, ESTADO, CODCOMPRA) " & _
                        " VALUES (@NUMERO, " & codigo_moneda & ", " & codigo_proveedor & ", " & codigo_sucursal & ", " & _
                        " '" & TextoSql(fecha_compra) & "', '', " & total_compra & ", " & codigo_usuario & "," & codigo_empresa & ", GETDATE(), " & cotizacion1 & ", " & cotizacion2 & ", 0, " & codigo_compra & ") " & _
                        "SELECT @NUMERO AS NUMERO "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Do While dr.Read()
                    nroordenpago = dr.Item("NUMERO")
                Loop
                dr.Close()
            End If

            'guarda el detalle de la forma de pago
            'y segun la forma de pago tambien llama a los detalles

            sql = ""
            ' Every payment-form row becomes a COMPRASFORMAPAGO row whose CODPAGO comes from its
            ' LIN cell, with its own currency, rates and amount converted from comma-decimal text.
            For contador = 0 To detFormaPago.Rows.Count - 1
                cotizacion_orden1 = detFormaPago.Rows(contador).Item("cotizacion1")
                cotizacion_orden2 = detFormaPago.Rows(contador).Item("cotizacion2")
                importe_orden = detFormaPago.Rows(contador).Item("importe")

                cotizacion_orden1 = cotizacion_orden1.Replace(".", "")
                cotizacion_orden1 = cotizacion_orden1.Replace(",", ".")

                cotizacion_orden2 = cotizacion_orden2.Replace(".", "")
                cotizacion_orden2 = cotizacion_orden2.Replace(",", ".")

                importe_orden = importe_orden.Replace(".", "")
                importe_orden = importe_orden.Replace(",", ".")


                sql = ""
                sql = "INSERT INTO COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, " & _
                      "CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                      "VALUES(" & NumeroSql(detFormaPago.Rows(contador).Item("LIN")) & ", " & codigo_compra & ", " & _
                      NumeroSql(detFormaPago.Rows(contador).Item("CODTIPOPAGO")) & ", " & "" & NumeroSql(detFormaPago.Rows(contador).Item("CODMONEDA")) & ", " & _
                      NumeroSql(cotizacion_orden1) & ", " & NumeroSql(cotizacion_orden2) & ", " & "" & NumeroSql(importe_orden) & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            For contador = 0 To detCheque.Rows.Count - 1

                ' Rows.Find needs a primary key on detFormaPago and throws
                ' MissingPrimaryKeyException without one. A linea with no matching row returns
                ' Nothing, so the next line fails and the save rolls back. The amount and rates
                ' used for the cheque come from that payment-form row, not from the cheque row.
                linea = detCheque.Rows(contador).Item("linea")
                dr_detFormaPago = detFormaPago.Rows.Find(linea)

                cotizacion_orden1 = dr_detFormaPago.Item("cotizacion1")
                cotizacion_orden2 = dr_detFormaPago.Item("cotizacion2")
                importe_orden = dr_detFormaPago.Item("importe")

                cotizacion_orden1 = cotizacion_orden1.Replace(".", "")
                cotizacion_orden1 = cotizacion_orden1.Replace(",", ".")

                cotizacion_orden2 = cotizacion_orden2.Replace(".", "")
                cotizacion_orden2 = cotizacion_orden2.Replace(",", ".")

                importe_orden = importe_orden.Replace(".", "")
                importe_orden = importe_orden.Replace(",", ".")


                ' A CodDebito of 0 asks for a new DEBITOS row. Any other value adds this amount to
                ' that existing debit.
                codigo_debito = detCheque.Rows(contador).Item("CodDebito")

                ' The value stored in DEBITADO is 1 only when the cheque falls due strictly after
                ' the purchase date, e.g. due on the 15th for a purchase on the 10th. The same day
                ' or an earlier day gives 0. CDate parses both texts with the current culture.
                If CDate(detCheque.Rows(contador).Item("VENCIMIENTO")) > CDate(fecha_compra) Then
                    existe_cheque = 1
                Else
                    existe_cheque = 0
                End If

                ' The IMPRIMECHEQUE value of the TIPODEBITO row for this cheque's CODTIPODEBITO is
                ' converted to Byte. Only the value 1 adds the CHEQUERA update below.
                Dim tipodebito As Byte = funcion.Descripcion_Tabla("IMPRIMECHEQUE", "TIPODEBITO", "CODTIPODEBITO", detCheque.Rows(contador).Item("CODTIPODEBITO"), codigo_empresa)

                If codigo_debito = 0 Then ' si es cero es porque debe generar un codigo_debito nuevo
                    ' CODDEBITO is the overall DEBITOS maximum plus one. The T-SQL loop starts at
                    ' the cheque's NUMERO and steps up until no debit has that number for the same
                    ' cheque type, account, bank and company. For example, if 100 and 101 are
                    ' taken, NUMBOLETA becomes 102. The identity and name columns get empty
                    ' strings, and ANULADO is 0.
                    sql = " DECLARE @CODIGODEBITO AS NUMERIC(25), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @EXISTE NUMERIC(18) " & _
                                                "SET @CODIGODEBITO = (SELECT ISNULL(MAX(CODDEBITO), 0) + 1 FROM DEBITOS) " & _
                                                "SET @CONDICION = 10 " & _
                                                "SET @NUMORDEN = " & NumeroSql(detCheque.Rows(contador).Item("NUMERO")) & " " & _
                                                "WHILE @CONDICION = 10 " & _
                                                "	BEGIN " & _
                                                "		SELECT @EXISTE=ISNULL(MAX(CODDEBITO),0) FROM DEBITOS " & _
                                                "       WHERE NUMBOLETA = @NUMORDEN " & _
                                                "       AND CODTIPOCHEQUE = " & NumeroSql(detCheque.Rows(contador).Item("CODTIPOCHEQUE")) & _
                                                "  AND NUMCUENTA = '" & TextoSql(detCheque.Rows(contador).Item("CUENTA")) & "' " & _
                                                "       AND CODBANCO = " & NumeroSql(detCheque.Rows(contador).Item("CODBANCO")) & _
                                                "  AND CODEMPRESA = " & codigo_empresa & " " & _
                                                "		IF @EXISTE = 0 " & _
                                                "			BEGIN " & _
                                                "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                                                "				SET @CONDICION=20 " & _
                                                "			END " & _
                                                "		ELSE " & _
                                                "			BEGIN " & _
                                                "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                                                "			END " & _
                                                "		END " & _
                                                "INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, NOMBRE, " & _
                                                "APELLIDO, AUTORIZADO, CIAUTORIZADO, " & _
                                                " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & _
                                                " VALUES ( @CODIGODEBITO, '" & TextoSql(detCheque.Rows(contador).Item("CUENTA")) & "', " & NumeroSql(detCheque.Rows(contador).Item("CODBANCO")) & _
                                                " , " & NumeroSql(detCheque.Rows(contador).Item("CODTIPODEBITO")) & " , " & _
                                                "@NUMEROCOMPROBANTE, " & "'" & TextoSql(fecha_compra) & "', " & NumeroSql(importe_orden) & ", '', '', '', '', '', '" & TextoSql(detCheque.Rows(contador).Item("BENEFICIARIO")) & "', " & _
                                                " " & NumeroSql(cotizacion_orden1) & ", " & NumeroSql(cotizacion_orden2) & ", " & codigo_usuario & ", " &
                                                "" & codigo_empresa & ", GETDATE (), " & NumeroSql(detCheque.Rows(contador).Item("CODTIPOCHEQUE")) & ",  " & " '" & TextoSql(detCheque.Rows(contador).Item("VENCIMIENTO")) &
                                                "', " & existe_cheque & ", 0)"
                    ' The chequebook's ULTIMONUMERO takes the number actually assigned, which can
                    ' be higher than the one requested when the loop had to skip used numbers.
                    If tipodebito = 1 Then
                        sql = sql + "UPDATE CHEQUERA SET ULTIMONUMERO =  @NUMEROCOMPROBANTE WHERE CODTIPOCHEQUE = " & NumeroSql(detCheque.Rows(contador).Item("CODTIPOCHEQUE")) & " AND CODEMPRESA = " & codigo_empresa & " " & _
                                                "AND NUMCUENTA = '" & TextoSql(detCheque.Rows(contador).Item("CUENTA")) & "' AND CODBANCO = " & NumeroSql(detCheque.Rows(contador).Item("CODBANCO")) & ""
                    End If
                    ' The final SELECT is what the reader returns, so it must stay after the
                    ' optional CHEQUERA update.
                    sql = sql + " SELECT @CODIGODEBITO AS CODIGODEBITO "
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Do While dr.Read()
                        codigo_chequeemitido = dr.Item("CODIGODEBITO")
                    Loop
                    dr.Close()
                Else
                    ' si ya existe codigo_debito entonces incrementa el importe al ya existente con el mismo codigo

                    sql = " UPDATE DEBITOS SET IMPORTE = IMPORTE + " & NumeroSql(importe_orden) & " WHERE CODDEBITO = " & codigo_debito & "  "
                    ' Later link rows then point at the same debit. Two cheque rows with CodDebito
                    ' 57 for 500 and 300 raise debit 57 by 800 in total and produce two link rows
                    ' each.
                    codigo_chequeemitido = codigo_debito
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If


                sql = ""
                ' Each cheque is attached to the payment order number held in nroordenpago,
                ' whether it was supplied or just generated. CODAFECTADA is the table maximum plus
                ' one, and IMPORTE and IMPORTEPAGO both carry the full amount of the payment form.
                sql = "DECLARE @CODAFECTADA NUMERIC(18) " & _
                                        "SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) + 1 FROM ORDENPAGOCHEQUE) " & _
                                        "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, CODMONEDA, COTIZACION1, " & _
                                        "COTIZACION2, IMPORTE, IMPORTEPAGO) " & _
                                        "VALUES (@CODAFECTADA, " & codigo_chequeemitido & ", " & NumeroSql(nroordenpago) & ", " & codigo_empresa & ", " & NumeroSql(dr_detFormaPago.Item("CODMONEDA")) & ", " & _
                                        "" & NumeroSql(cotizacion_orden1) & ", " & NumeroSql(cotizacion_orden2) & ", " & "" & NumeroSql(importe_orden) & ", " & _
                                        "" & NumeroSql(importe_orden) & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                ' The cheque is recorded against the purchase under the same CODPAGO as its
                ' payment-form row, so the two can be joined by line.
                sql = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, " & _
                      "IMPORTE, COTIZACION1, COTIZACION2) " & _
                      "VALUES(" & linea & ", " & codigo_compra & ", " & codigo_chequeemitido & ", " & NumeroSql(dr_detFormaPago.Item("CODMONEDA")) & ", " & _
                      "" & NumeroSql(importe_orden) & ", " & NumeroSql(cotizacion_orden1) & ", " & NumeroSql(cotizacion_orden2) & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            sql = ""
            For contador = 0 To detTarjeta.Rows.Count - 1

                ' Card rows use the same payment-form lookup as cheques, including the primary-key
                ' requirement and the failure on an unmatched line. The card NUMERO must be
                ' numeric because NumeroSql validates it.
                linea = detTarjeta.Rows(contador).Item("linea")
                dr_detFormaPago = detFormaPago.Rows.Find(linea)

                cotizacion_orden1 = dr_detFormaPago.Item("cotizacion1")
                cotizacion_orden2 = dr_detFormaPago.Item("cotizacion2")
                importe_orden = dr_detFormaPago.Item("importe")

                cotizacion_orden1 = cotizacion_orden1.Replace(".", "")
                cotizacion_orden1 = cotizacion_orden1.Replace(",", ".")

                cotizacion_orden2 = cotizacion_orden2.Replace(".", "")
                cotizacion_orden2 = cotizacion_orden2.Replace(",", ".")

                importe_orden = importe_orden.Replace(".", "")
                importe_orden = importe_orden.Replace(",", ".")

                sql = " "
                sql = "INSERT COMPRASTARJETAS(CODPAGO, CODCOMPRA, CODTARJETA, NUMTARJETA, IMPORTE, " & _
                      "CODMONEDA, COTIZACION1, COTIZACION2) " & _
                      "VALUES(" & linea & ", " & codigo_compra & ", " & NumeroSql(detTarjeta.Rows(contador).Item("CODTARJETA")) & ", " & _
                      "" & NumeroSql(detTarjeta.Rows(contador).Item("NUMERO")) & ", " & NumeroSql(importe_orden) & ", " & _
                      "" & NumeroSql(dr_detFormaPago.Item("CODMONEDA")) & ", " & "" & NumeroSql(cotizacion_orden1) & ", " & _
                      "" & NumeroSql(cotizacion_orden2) & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            'Proceso de notas de credito de compras **************************************************************
            codigo_notacredito = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codigo_empresa)

            sql = ""
            For contador = 0 To detNotaCredito.Rows.Count - 1
                ' As with cheques, the amount, currency and rates come from the payment-form row
                ' found by linea. NUMERO must be numeric because it is inserted unquoted.
                linea = detNotaCredito.Rows(contador).Item("linea")
                dr_detFormaPago = detFormaPago.Rows.Find(linea)

                cotizacion_orden1 = dr_detFormaPago.Item("cotizacion1")
                cotizacion_orden2 = dr_detFormaPago.Item("cotizacion2")
                importe_orden = dr_detFormaPago.Item("importe")

                cotizacion_orden1 = cotizacion_orden1.Replace(".", "")
                cotizacion_orden1 = cotizacion_orden1.Replace(",", ".")

                cotizacion_orden2 = cotizacion_orden2.Replace(".", "")
                cotizacion_orden2 = cotizacion_orden2.Replace(",", ".")

                importe_orden = importe_orden.Replace(".", "")
                importe_orden = importe_orden.Replace(",", ".")


                sql = ""
                sql = "INSERT COMPRASNOTACREDITO(CODPAGO, CODCOMPRA, CODCOMPROBANTE, NUMNOTACREDITO, " & _
                      "IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                      "VALUES(" & linea & ", " & codigo_compra & ", " & codigo_notacredito & ", " & "" & NumeroSql(detNotaCredito.Rows(contador).Item("NUMERO")) & _
                      ", " & NumeroSql(importe_orden) & ", " & NumeroSql(dr_detFormaPago.Item("CODMONEDA")) & ", " & "" & NumeroSql(cotizacion_orden1) & ", " & NumeroSql(cotizacion_orden2) & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            '********************************************************************************************

            cod_detorden = funcion.Maximo("CODDETORDEN", "COMPRASORDENCOMPRA")
            ' The code starts one above the current maximum, or at 1 when Maximo gives 0, and is
            ' then counted up in memory. With a maximum of 57, two orders get 58 and 59.
            If cod_detorden = 0 Then
                cod_detorden = 1
            Else
                cod_detorden = cod_detorden + 1
            End If

            For contador = 0 To detOrdenCompra.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " & _
                      "VALUES(" & cod_detorden & ", " & NumeroSql(detOrdenCompra.Rows(contador).Item("CODORDENCOMPRA")) & ", " & _
                      "" & codigo_compra & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cod_detorden = cod_detorden + 1
            Next

            ' guarda el o los gastos asociados a la compra
            For contador = 0 To detGastoCompra.Rows.Count - 1
                ' Expense rows carry their own currency and rates in detGastoCompra and do not use
                ' the payment forms.
                cotizacion_orden1 = detGastoCompra.Rows(contador).Item("COTIZACION1")
                cotizacion_orden1 = cotizacion_orden1.Replace(".", "")
                cotizacion_orden1 = cotizacion_orden1.Replace(",", ".")

                cotizacion_orden2 = detGastoCompra.Rows(contador).Item("COTIZACION2")
                cotizacion_orden2 = cotizacion_orden2.Replace(".", "")
                cotizacion_orden2 = cotizacion_orden2.Replace(",", ".")

                importe_orden = detGastoCompra.Rows(contador).Item("IMPORTE")
                importe_orden = importe_orden.Replace(".", "")
                importe_orden = importe_orden.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                      "VALUES(" & codigo_compra & ", " & NumeroSql(detGastoCompra.Rows(contador).Item("CODGASTO")) & ", " & _
                      "" & NumeroSql(detGastoCompra.Rows(contador).Item("CODMONEDA")) & ", " & "" & NumeroSql(cotizacion_orden1) & ", " & _
                      "" & NumeroSql(cotizacion_orden2) & ", " & "" & NumeroSql(importe_orden) & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            ' ************************** actualizacion de porcentaje de precio **********************************
            For contador = 0 To detPorcentajePrecio.Rows.Count - 1

                ' The markup percentage for each client type is stored against the purchase. The
                ' same client types then drive the price loop below.
                porcentaje = detPorcentajePrecio.Rows(contador).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, CODUSUARIO, " & _
                        "CODEMPRESA, FECGRA) " & _
                        "VALUES(" & codigo_compra & ", " & _
                        "" & NumeroSql(detPorcentajePrecio.Rows(contador).Item("CODTIPOCLIENTE")) & ", " & "" & NumeroSql(porcentaje) & ", " & _
                        codigo_usuario & ", " & "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            'inserta o modifica precios de venta
            For contadoritem = 0 To detalles.Rows.Count - 1
                For contador = 0 To detPorcentajePrecio.Rows.Count - 1
                    Dim precioVenta As String = "0"

                    If detPorcentajePrecio.Rows(contador).Item("CODTIPOCLIENTE") = 1 Then
                        precioVenta = detalles.Rows(contadoritem).Item("sugemayo")
                        precioVenta = precioVenta.Replace(".", "")
                        precioVenta = precioVenta.Replace(",", ".")
                    End If

                    If detPorcentajePrecio.Rows(contador).Item("CODTIPOCLIENTE") = 2 Then
                        precioVenta = detalles.Rows(contadoritem).Item("sugedeta")
                        precioVenta = precioVenta.Replace(".", "")
                        precioVenta = precioVenta.Replace(",", ".")
                    End If
                    ' COTIZACION and COHEFICIENTE are converted for every pair but validated by
                    ' NumeroSql only when a price is actually written.
                    Dim cotizacionItem As String = detalles.Rows(contadoritem).Item("COTIZACION")
                    cotizacionItem = cotizacionItem.Replace(".", "")
                    cotizacionItem = cotizacionItem.Replace(",", ".")

                    Dim cohfieciente As String = detalles.Rows(contadoritem).Item("COHEFICIENTE")
                    cohfieciente = cohfieciente.Replace(".", "")
                    cohfieciente = cohfieciente.Replace(",", ".")
                    ' The exact text "0" or an empty text skips the price write.
                    If precioVenta <> "0" AndAlso precioVenta <> "" Then
                        sql = ""
                        ' Price = suggested price / COHEFICIENTE * cotizacion1 / item COTIZACION.
                        ' For example, 110 / 1.1 = 100, then 100 * 7000 / 1 = 700000. A zero
                        ' coefficient or zero item rate makes SQL Server raise a divide-by-zero
                        ' error, which aborts the whole save. Prices are rounded to canDecimales.
                        ' A new price takes the product's currency and the priority whose ORDEN
                        ' is '1', or NULL when there is none.
                        sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), @CODSUCURSAL AS NUMERIC(9), @CODPRODUCTO AS NUMERIC(9), " & _
                        "@CODUSUARIO AS NUMERIC(9), @CODEMPRESA AS NUMERIC(9), @MONEDAPRODUCTO AS NUMERIC(9), @PRECIOVENTA AS NUMERIC(18,5), " & _
                        "@COTIZACION AS NUMERIC(18,5) " & _
                        "SET @CODTIPOCLIENTE = " & NumeroSql(detPorcentajePrecio.Rows(contador).Item("CODTIPOCLIENTE")) & " " & _
                        "SET @CODSUCURSAL	= " & codigo_sucursal & " " & _
                        "SET @CODPRODUCTO	= " & NumeroSql(detalles.Rows(contadoritem).Item("CODPRODUCTO")) & " " & _
                        "SET @CODUSUARIO	= " & codigo_usuario & " " & _
                        "SET @CODEMPRESA	= " & codigo_empresa & " " & _
                        "SET @MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS WHERE CODPRODUCTO = " & NumeroSql(detalles.Rows(contadoritem).Item("CODPRODUCTO")) & ") " & _
                        "SET @PRECIOVENTA	= (" & NumeroSql(precioVenta) & " / " & NumeroSql(cohfieciente) & ") " & _
                        "SET @COTIZACION	= " & NumeroSql(cotizacionItem) & " " & _
                        "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                        "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                        "		AND CODSUCURSAL = @CODSUCURSAL " & _
                        "		AND CODPRODUCTO = @CODPRODUCTO " & _
                        "		AND CODEMPRESA = @CODEMPRESA) " & _
                        "	BEGIN " & _
                        "		UPDATE PRECIO SET PRECIOVENTA = ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & ") " & _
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
                        "		@CODPRODUCTO, @MONEDAPRODUCTO, @CODUSUARIO, @CODEMPRESA, ROUND(@PRECIOVENTA * " & cotizacion1 & " / @COTIZACION, " & canDecimales & "), GETDATE()) " & _
                        "	END"
                        ' An existing PRECIO row matched by client type, branch, product and
                        ' company is overwritten; otherwise a new row is inserted. The header
                        ' cotizacion1 text goes into the formula as received.
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next
            Next

            'Proceso de retencion segun formato de compra
            Dim codigo_retencion As Long
            sql = ""
            For contador = 0 To detRetencion.Rows.Count - 1
                ' Retention rows find their payment form by LINEA in the same way, so the Find
                ' requirements above hold here too.
                linea = detRetencion.Rows(contador).Item("LINEA")
                dr_detFormaPago = detFormaPago.Rows.Find(linea)
                cotizacion_orden1 = dr_detFormaPago.Item("cotizacion1")
                cotizacion_orden2 = dr_detFormaPago.Item("cotizacion2")
                importe_orden = dr_detFormaPago.Item("importe")

                cotizacion_orden1 = cotizacion_orden1.Replace(".", "")
                cotizacion_orden1 = cotizacion_orden1.Replace(",", ".")

                cotizacion_orden2 = cotizacion_orden2.Replace(".", "")
                cotizacion_orden2 = cotizacion_orden2.Replace(",", ".")

                importe_orden = importe_orden.Replace(".", "")
                importe_orden = importe_orden.Replace(",", ".")


                sql = ""
                ' CODRETEN is the table maximum plus one. EXENTA, VALORIVA, MONTO and BASE take
                ' the header totals, while IMPORTE and MONTOIVA take the payment form's amount.
                ' NUMEROEMISION is 7 characters from position 7 of NUMERORET, e.g. "0010010000123"
                ' gives "0000123". The same text becomes ULTIMO in the DETPC row for this
                ' machine's IP, the company, the login branch CodSucursalLogin (which can differ
                ' from codigo_sucursal) and the retention comprobante.
                sql = " DECLARE @CODIGO AS NUMERIC(25) " & vbNewLine &
                "SET @CODIGO = (SELECT ISNULL(MAX(CODRETEN), 0) + 1 FROM PAGORETENCION) " & vbNewLine &
                "INSERT INTO PAGORETENCION (CODRETEN, CODUSUARIO, CODEMPRESA, CODSUCURSAL, NUMRETEN, FECHA, " & vbNewLine &
                " CONCEPTO, VALORRENTA, VALORRENTA2, EXENTA, VALORIVA, MONTO, BASE, IMPORTE, RESPONSABLE, RUCCI, FECGRA, " & vbNewLine &
                " CODPROVEEDOR, CODMONEDA, COTIZACION1, COTIZACION2, FECHAEMISION, NUMEROEMISION, ESTADO, MONTORENTA, MONTOIVA, CODCOMPROBANTE) " & vbNewLine &
                " VALUES (@CODIGO, " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", '" & TextoSql(detRetencion.Rows(contador).Item("NUMERORET")) & "', '" & TextoSql(detRetencion.Rows(contador).Item("FECHARET")) & "', " & vbNewLine &
                " 'RETENCION GENERADA POR COMPRA STOCK', 0, 0, " & total_exenta & ", " & total_iva & ", " & total_compra & ", " & total_gravada & ", " & NumeroSql(importe_orden) & ", " & " '" & TextoSql(desResponsable) & "', '" & TextoSql(desUsuario) & "', GETDATE(), " & codigo_proveedor & " ," & codigo_moneda & ", " & NumeroSql(cotizacion_orden1) & ", " & NumeroSql(cotizacion_orden2) & ", " & vbNewLine &
                " '" & TextoSql(detRetencion.Rows(contador).Item("FECHARET")) & "', SUBSTRING('" & TextoSql(detRetencion.Rows(contador).Item("NUMERORET")) & "', 7,7), 0, 0, " & NumeroSql(importe_orden) & ", " & NumeroSql(detRetencion.Rows(contador).Item("CODCOMPROBANTERET")) & " )" & vbNewLine &
                "UPDATE DETPC SET ULTIMO =  SUBSTRING('" & TextoSql(detRetencion.Rows(contador).Item("NUMERORET")) & "', 7,7) " & vbNewLine &
                "WHERE IP = '" & TextoSql(IPmaquina) & "' AND CODEMPRESA = " & codigo_empresa & "  " & vbNewLine &
                "AND CODSUCURSAL = " & CodSucursalLogin & " AND CODCOMPROBANTE = " & NumeroSql(detRetencion.Rows(contador).Item("CODCOMPROBANTERET")) & "  " & vbNewLine &
                "SELECT @CODIGO AS CODIGO "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                ' The batch ends with SELECT @CODIGO, so one row carries the new retention code
                ' used by the two inserts below.
                If dr.HasRows Then
                    dr.Read()
                    codigo_retencion = dr.Item("CODIGO")
                    dr.Close()
                End If


                sql = ""
                ' porcentajeRet is validated only here, so an empty value fails only when there
                ' are retention rows. The rent columns are written as 0, IMPORTEIVA takes the
                ' payment form's amount, and the header totals and rates are repeated.
                sql = " INSERT INTO PAGORETENFACTURA (CODRETEN, CODTIPORETEN, CODCOMPRA, IMPMONEDACOMPRA, " & vbNewLine &
                " CODMONEDA, COTIZACION1, COTIZACION2, PORCENTAJEIVA, IMPORTEIVA, PORCENTAJERENTA, IMPORTERENTA, " & vbNewLine &
                " GRAVADAMR, IVAMR, EXENTAMR, TOTALMR, CUOTA)  " & vbNewLine &
                " VALUES(" & codigo_retencion & ", NULL, " & codigo_compra & ", " & total_compra & ", " & vbNewLine &
                " " & codigo_moneda & ", " & cotizacion1 & ", " & cotizacion2 & ", " & vbNewLine &
                " " & NumeroSql(porcentajeRet) & ", " & NumeroSql(importe_orden) & ", 0, 0, " & vbNewLine &
                " " & total_gravada & "," & total_iva & ", " & total_exenta & ", " & total_compra & ", 0) "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                sql = ""
                ' The retention is recorded against the purchase under the payment form's CODPAGO,
                ' matching the cheque, card and credit-note rows.
                sql = "INSERT COMPRASRETENCION(CODPAGO, CODCOMPRA, CODRETEN, IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) " & _
                  "VALUES(" & linea & ", " & codigo_compra & ", " & codigo_retencion & ", " & NumeroSql(importe_orden) & ", " & NumeroSql(dr_detFormaPago.Item("CODMONEDA")) & ", " & _
                  "" & NumeroSql(cotizacion_orden1) & ", " & NumeroSql(cotizacion_orden2) & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            'FIN PROCESO DE RETENCION *******

            'AGREGO A LA AUDITORIA DEL SISTEMA
            auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa),
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) + " ",
                                         numero_compra + " ",
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa),
                                         cotizacion1, cotizacion2, fecha_compra, Now.ToShortDateString, "", total_compra, detalles.Rows.Count,
                                         1, 0, 0, codigo_usuario, codigo_empresa, cmd)
            'FINALIZA AUDITORIA

            myTrans.Commit()
            ' The Finally block still runs after this Return, closing the connection once the
            ' commit has succeeded.
            Return codigo_compra

        Catch ex As Exception
            ' Every failure inside the Try ends here: SQL errors, FormatException from NumeroSql,
            ' failed casts of cells and unmatched payment-form lines. The full exception text is
            ' shown in a modal box before the rollback starts.
            MsgBox(ex.ToString)

            Try
                ' Rolling back by the transaction's own name undoes every statement run since
                ' BeginTransaction, including the header insert.
                myTrans.Rollback("InsertarCompra")

            Catch ex2 As Exception
                MsgBox(ex2.ToString)

                ' SqlTransaction.Connection becomes Nothing once the transaction is no longer
                ' active. Both branches still end up returning 0, so the caller sees 0 for any
                ' failure.
                If myTrans.Connection Is Nothing Then
                Else
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ' The connection is closed on success and on failure alike, after the return value has
            ' been decided.
            ser.Cerrar(sqlc)
        End Try
    End Function


End Class
