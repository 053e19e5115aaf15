' Writes a transfer's stock and cost effects into the poultry production tables, and reads
' supplier data for a vehicle or a supplier. The two update functions follow one pattern: open the
' shared connection, start a named ReadCommitted transaction on the shared command, read the
' production's current figures through funcion helpers, run batched INSERT and UPDATE text, then
' commit. Any exception shows a message box, rolls back by the transaction name and returns False.
' Numbers enter the SQL as literals built from current-culture text, while the date and exchange
' rates go in as parameters that stay on the shared command until Finally clears them.
Imports System.Data.SqlClient

Partial Public Class TransferenciasBalanceado



    ''' <summary>
    ''' Records each CODPOLLO row of a transfer as a detail line of the origin lot's production,
    ''' adds its quantity to CANTIDADTRANSFERIDA and sets its average cost on the destination
    ''' branch's product row. It returns True only after commit. When actualizarProduccionProducto
    ''' is False, it commits an empty transaction.
    ''' </summary>
    Public Function ActualizarProduccionFinalizada(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal SucursalOrigen As Integer, ByVal SucursalDestino As Integer, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal actualizarProduccionProducto As Boolean, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLoteOrigen As String, ByVal CodLoteDestino As String) As Boolean
        ser.Abrir(sqlc)


        ' Rollback in the catch uses this same name, so the two must stay equal for the rollback
        ' to undo the whole transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProduccionFinalizada")

        ' Every statement below runs on the shared cmd, so cmd must carry this connection and
        ' transaction. A command without the transaction fails while the transaction is pending.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim i As Integer

            If actualizarProduccionProducto = True Then


                Dim CodProduccion As Long
                Dim LineaNumero As Integer
                ' The text "NULL" stands for no lot. A numeric lot is parsed with invariant
                ' culture and rewritten before it goes into the condition, so non-numeric text
                ' throws FormatException here and ends in rollback.
                If CodLoteOrigen <> "NULL" Then
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & Long.Parse(CodLoteOrigen, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture) & " AND CODSUCURSAL", SucursalOrigen, codEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, codEmpresa)
                End If


                ' The first detail line number is read as LINEANUMERO + 1 from this production's
                ' details. After that it grows by one per detail row.
                LineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, codEmpresa)
                Dim CantidadActualPollo As Decimal
                Dim Cantidad As Decimal
                Dim CostoPromedio As Decimal

                ' This is read once before the loop, so every inserted line gets the same
                ' CANTIDADFECHA even when several rows match CODPOLLO.
                CantidadActualPollo = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, codEmpresa)


                Dim CantidadAfecha As String
                Dim CostoPromedioStr, CantidadStr As String

                cmd.Parameters.Clear()
                ' Parameters are added once and reused by every batch in the loop. A Nothing fecha
                ' is sent as an empty string.
                cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
                cmd.Parameters.AddWithValue("@cotizacion1", cotizacion1)
                cmd.Parameters.AddWithValue("@cotizacion2", cotizacion2)
                cmd.Parameters.AddWithValue("@CodLoteDestino", CodLoteDestino)

                For i = 0 To detalles.Rows.Count - 1

                    ' Only CODPOLLO rows are written. Other rows take part only in the line-number
                    ' step below.
                    If detalles.Rows(i).Item("CodProducto") = CODPOLLO Then


                        Cantidad = detalles.Rows(i).Item("Cantidad")
                        ' Decimals become SQL literals through current-culture text. With a comma
                        ' decimal separator, 1234,56789 turns into 1234.56789. With a dot
                        ' separator the dot is removed (12.5 becomes 125), so a comma-separator
                        ' culture is a precondition.
                        CantidadStr = Math.Round(Cantidad, 5).ToString
                        CantidadStr = CantidadStr.Replace(".", "")
                        CantidadStr = CantidadStr.Replace(",", ".")
                        CostoPromedio = CType(detalles.Rows(i).Item("CostoPromedio"), Decimal)
                        CostoPromedioStr = Math.Round(CostoPromedio, 5).ToString
                        CostoPromedioStr = CostoPromedioStr.Replace(".", "")
                        CostoPromedioStr = CostoPromedioStr.Replace(",", ".")


                        CantidadAfecha = Math.Round(CantidadActualPollo, 5).ToString
                        CantidadAfecha = CantidadAfecha.Replace(".", "")
                        CantidadAfecha = CantidadAfecha.Replace(",", ".")

                        sql = ""
                        sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
        "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
        "       VALUES(" & CodProduccion & ", " & LineaNumero & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
        "       @fecha, " & CantidadStr & ", " & CostoPromedioStr & ", " & vbCrLf & _
        "       " & codMoneda & ", @cotizacion1, @cotizacion2,        " & detalles.Rows(i).Item("CodProducto") & ", " & CantidadAfecha & ") " & vbCrLf
                        ' The destination lot is matched through @CodLoteDestino, or by CODSUCLOTE
                        ' IS NULL when the caller passes "NULL". Both branches add the quantity to
                        ' the origin production's CANTIDADTRANSFERIDA. They set COSTOPPALCIERRE
                        ' for CODPOLLO at SucursalDestino rather than adding to it.
                        If CodLoteDestino <> "NULL" Then
                            sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & CantidadStr & "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
        "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & CostoPromedioStr & vbCrLf & _
        "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
        "       AND CODSUCLOTE = @CodLoteDestino  AND CODSUCURSAL = " & SucursalDestino
                        Else
                            sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & CantidadStr & "       WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
        "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & CostoPromedioStr & vbCrLf & _
        "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
        "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                        End If

                        cmd.CommandText = sql
                        ' The INSERT and UPDATEs run as one batch per matching row inside the
                        ' transaction, so a failure in any later row also undoes the earlier rows.
                        cmd.ExecuteNonQuery()
                    End If

                    ' Inside the loop i is always below the row count, so LineaNumero advances on
                    ' every row, skipped rows included, and line numbers may have gaps.
                    If i < detalles.Rows.Count Then
                        LineaNumero = LineaNumero + 1
                    End If
                Next

            End If

            ' Commit is reached only after every batch has succeeded, and it is the only path that
            ' returns True.
            myTrans.Commit()
            Return True
        Catch e As Exception
            MsgBox(e.ToString)
            Try
                ' Rolling back by the BeginTransaction name undoes all batches. A SqlException
                ' from the rollback is shown and also ends in False. Other exception types from
                ' the rollback leave the function after Finally runs.
                myTrans.Rollback("ProduccionFinalizada")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)

                If myTrans.Connection IsNot Nothing Then


                    Return False
                End If

            End Try
            Return False
        Finally
            ' The shared parameters are cleared so they don't carry over to the next use of cmd.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Adds incoming stock to the destination branch's open production. Each detail row is inserted
    ''' as a CODPOLLITO line, then COSTOACTUAL is recomputed, quantities are updated and the new
    ''' cost is added to COSTOPPALCIERRE. Transaction and error handling match
    ''' ActualizarProduccionFinalizada.
    ''' </summary>
    Public Function ActualizarEntradaIncialPollito(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal SucursalOrigen As Integer, ByVal SucursalDestino As Integer, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal actualizarProduccionEntradaInicialPollito As Boolean, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLote As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaEntradaInicial")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim i As Integer

            If actualizarProduccionEntradaInicialPollito = True Then


                Dim LineaNumero As Long
                Dim CodProduccion, CodMonedaDestino As Long
                Dim CostoactualDestino, TotalCantidadInicialDestino As Decimal
                Dim CantidadActualPolligono As Decimal
                Dim CostoIniciallinea As Decimal
                Dim CostoTotalPolligono As Decimal
                Dim CantidadAcumulada As Decimal
                Dim CantidadAcumuladaActs1 As String
                Dim CostoPromConcostoInicial, NuevoCosto As Decimal


                Dim cotizDestino, CantidadNueva As Decimal



                Dim CantidadNuevaStr As String
                Dim NuevoCostoStr As String
                Dim CostoIniciallineaStr As String

                Dim CantidadActualPolliStr As String = "0"

                If CodLote <> "NULL" Then
                    ' Only a production with FECHAFIN IS NULL at SucursalDestino is matched. The
                    ' lot text is parsed as in the origin lookup, so non-numeric text rolls back.
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL  AND CODSUCLOTE = " & Long.Parse(CodLote, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture) & " AND CODSUCURSAL", SucursalDestino, codEmpresa)
                Else
                    CodProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, codEmpresa)
                End If

                LineaNumero = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CodProduccion & " ---", CodProduccion, codEmpresa)

                CodMonedaDestino = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, codEmpresa)

                CostoactualDestino = funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, codEmpresa)


                ' This is the quantity-times-cost total of the production's detail lines for
                ' products other than CODPOLLITO and CODPOLLO. It is used only in the cost formula
                ' for a production that already holds stock.
                CostoTotalPolligono = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONPOLLODETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", CodProduccion)

                TotalCantidadInicialDestino = funcion.Descripcion_Tabla("''), (CANTIDADCOMPRADA", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, codEmpresa)

                CantidadActualPolligono = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, codEmpresa)

                ' The new quantity comes from the first row only, so an empty detalles throws here
                ' and the catch rolls back.
                CantidadNueva = CType(detalles.Rows(0).Item("Cantidad"), Decimal)

                CantidadNuevaStr = Math.Round(CantidadNueva, 5).ToString
                CantidadNuevaStr = CantidadNuevaStr.Replace(".", "")
                CantidadNuevaStr = CantidadNuevaStr.Replace(",", ".")

                ' A negative CANTIDADACTUAL matches neither branch and leaves CantidadAcumulada at
                ' 0. Example: 500 held plus 1000 arriving gives 1500, which becomes CANTIDADFECHA
                ' on every inserted line.
                If CantidadActualPolligono = 0 Then
                    CantidadAcumulada = CantidadNueva
                ElseIf CantidadActualPolligono > 0 Then
                    CantidadAcumulada = CantidadActualPolligono + CantidadNueva
                End If
                CantidadAcumuladaActs1 = Math.Round(CantidadAcumulada, 5).ToString
                CantidadAcumuladaActs1 = CantidadAcumuladaActs1.Replace(".", "")
                CantidadAcumuladaActs1 = CantidadAcumuladaActs1.Replace(",", ".")

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
                cmd.Parameters.AddWithValue("@cotizacion1", cotizacion1)
                cmd.Parameters.AddWithValue("@cotizacion2", cotizacion2)
                cmd.Parameters.AddWithValue("@CodLote", CodLote)

                For i = 0 To detalles.Rows.Count - 1


                    ' Each row's Cantidad goes to CANTIDAD and its CostoPromedio to COSTO, while
                    ' CODPRODUCTO is always CODPOLLITO whatever the row holds. After the loop,
                    ' CostoPromConcostoInicial and CantidadActualPolliStr keep the last row's
                    ' cost.
                    CostoIniciallinea = CType(detalles.Rows(i).Item("Cantidad"), Decimal)
                    CostoIniciallineaStr = Math.Round(CostoIniciallinea, 5).ToString
                    CostoIniciallineaStr = CostoIniciallineaStr.Replace(".", "")
                    CostoIniciallineaStr = CostoIniciallineaStr.Replace(",", ".")


                    CostoPromConcostoInicial = CType(detalles.Rows(i).Item("CostoPromedio"), Decimal)
                    CantidadActualPolliStr = Math.Round(CostoPromConcostoInicial, 5).ToString
                    CantidadActualPolliStr = CantidadActualPolliStr.Replace(".", "")
                    CantidadActualPolliStr = CantidadActualPolliStr.Replace(",", ".")

                    sql = ""
                    sql = "  INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,      CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
    "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
    "  VALUES(" & CodProduccion & ", " & LineaNumero & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
    "     @fecha, " & CostoIniciallineaStr & ", " & CantidadActualPolliStr & ", " & vbCrLf & _
    "     " & codMoneda & ", @cotizacion1, @cotizacion2,      " & CODPOLLITO & ", " & CantidadAcumuladaActs1 & ") "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    If i < detalles.Rows.Count Then
                        LineaNumero = LineaNumero + 1
                    End If

                Next

                ' When the transfer currency differs from the production's, the last cost is
                ' converted. Example: 2.5 at a cotizacion1 of 7000 over a production COTIZACION1
                ' of 1 gives 17500. A zero production rate throws and rolls back. COSTOINICIAL
                ' still gets the unconverted text.
                If codMoneda <> CodMonedaDestino Then

                    cotizDestino = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CodProduccion, codEmpresa)

                    CostoPromConcostoInicial = CostoPromConcostoInicial * Decimal.Parse(cotizacion1, Globalization.CultureInfo.InvariantCulture) / cotizDestino

                End If


                ' For an empty production, the new cost is the incoming unit cost plus COSTOACTUAL
                ' spread over the new quantity: 3 + 2000 / 1000 = 5. A zero CantidadNueva divides
                ' by zero and rolls back.
                If CantidadActualPolligono = 0 Then

                    NuevoCosto = CostoPromConcostoInicial + (CostoactualDestino / CantidadNueva)

                ElseIf CantidadActualPolligono > 0 Then

                    '-- --NUEVO COSTO PROMEDIO

                    Dim CantidadTotalFinal As Decimal
                    CantidadTotalFinal = TotalCantidadInicialDestino + CantidadNueva

                    ' (T - F) / (T * F) equals 1/F - 1/T, so this moves the other-product cost per
                    ' unit from CostoTotalPolligono/T to CostoTotalPolligono/F. Example:
                    ' COSTOACTUAL 10, total 6000, T 1000 and 500 arriving give F 1500 and 10 + 4 -
                    ' 6 = 8. The incoming unit cost is not used here, and a T of 0 divides by
                    ' zero.
                    NuevoCosto = CostoactualDestino + ((CostoTotalPolligono * ((TotalCantidadInicialDestino - CantidadTotalFinal) / (TotalCantidadInicialDestino * CantidadTotalFinal))))

                End If

                NuevoCostoStr = Math.Round(NuevoCosto, 5).ToString
                NuevoCostoStr = NuevoCostoStr.Replace(".", "")
                NuevoCostoStr = NuevoCostoStr.Replace(",", ".")

                sql = ""
                ' With a lot, an empty production takes the new quantity as both CANTIDADCOMPRADA
                ' and CANTIDADACTUAL and stamps it as CANTIDADFECHA on its transfer lines for
                ' other products. A stocked production adds the quantity instead. A negative
                ' CANTIDADACTUAL builds no SQL, so the empty command fails and everything rolls
                ' back.
                If CodLote <> "NULL" Then

                    If CantidadActualPolligono = 0 Then

                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & NuevoCostoStr & " ,COSTOINICIAL = " & CantidadActualPolliStr & vbCrLf & _
" ,CANTIDADCOMPRADA = " & CantidadNuevaStr & vbCrLf & _
" ,CANTIDADACTUAL = " & CantidadNuevaStr & vbCrLf & _
" WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
" " & vbCrLf & _
 " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & NuevoCostoStr & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = @CodLote AND CODSUCURSAL = " & SucursalDestino & vbCrLf & _
" " & vbCrLf & _
" UPDATE PRODUCCIONPOLLODETALLE SET CANTIDADFECHA = " & CantidadNuevaStr & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbCrLf & _
" AND CODPRODUCCION = " & CodProduccion

                    ElseIf CantidadActualPolligono > 0 Then
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & NuevoCostoStr & " ,COSTOINICIAL = " & CantidadActualPolliStr & vbCrLf & _
" ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & CantidadNuevaStr & vbCrLf & _
" ,CANTIDADACTUAL = CANTIDADACTUAL + " & CantidadNuevaStr & vbCrLf & _
" WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
" " & vbCrLf & _
 " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & NuevoCostoStr & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = @CodLote AND CODSUCURSAL = " & SucursalDestino

                    End If
                Else
                    ' Without a lot COSTOACTUAL is set and COSTOPPALCIERRE grows. Quantities and
                    ' COSTOINICIAL stay unchanged.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & NuevoCostoStr & " WHERE CODPRODUCCION = " & CodProduccion & vbCrLf & _
   " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & NuevoCostoStr & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If

                cmd.CommandText = sql
                ' All production and branch updates run as one batch after the detail inserts,
                ' inside the same transaction.
                cmd.ExecuteNonQuery()

            End If


            myTrans.Commit()
            Return True
        Catch e As Exception
            MsgBox(e.ToString)
            Try
                myTrans.Rollback("ActualizaEntradaInicial")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)

                If myTrans.Connection IsNot Nothing Then


                    Return False
                End If

            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' With pantallacompras 0, CodVehiculo is matched as a vehicle and the row holds its
    ''' description, plate and supplier data. With any other value, CodVehiculo is matched as a
    ''' supplier code and only supplier data is returned.
    ''' </summary>
    Public Function DtDatosProveedorv(ByVal CodVehiculo As Long, Optional ByVal pantallacompras As Int16 = 0) As DataTable
        ser.Abrir(sqlc)
        ' The same table instance is returned on every call, so a caller's earlier result is
        ' emptied here. Only rows are cleared, so columns from a call in the other mode stay in
        ' the table.
        dtDatosProveedorVehiculo.Rows.Clear()
        sql = ""
        If pantallacompras = 0 Then
            ' RUC_SDV drops the last two characters of the trimmed RUC, so 1234567-8 gives
            ' 1234567. An empty or NULL RUC gives an empty string.
            sql = "  select " & vbCrLf & _
            "  V.DESVEHICULO, " & vbCrLf & _
            "  V.CHAPANRO, " & vbCrLf & _
            "  RTRIM(P.APELLIDO) + '' + RTRIM(P.NOMBRE), " & vbCrLf & _
            "  RTRIM(P.RUC) AS RUCPRV, " & vbCrLf & _
            "  Case WHEN ISNULL(RTRIM(P.RUC),'')<>'' THEN SUBSTRING(LTRIM(RTRIM(P.RUC)),1,LEN(LTRIM(RTRIM(P.RUC))) - 2) ELSE '' END AS RUC_SDV " & vbCrLf & _
            "  from VEHICULOS V " & vbCrLf & _
            "  INNER JOIN PROVEEDOR P ON V.CODPROVEEDOR = P.CODPROVEEDOR" & vbCrLf & _
            "  WHERE V.CODVEHICULO = " & CodVehiculo
        Else
            sql = "SELECT RTRIM(P.APELLIDO) + '' + RTRIM(P.NOMBRE) AS DATOSPRV, RTRIM(P.RUC) AS RUCPRV," & vbCrLf & _
            "Case WHEN ISNULL(RTRIM(P.RUC),'')<>'' THEN SUBSTRING(LTRIM(RTRIM(P.RUC)),1,LEN(LTRIM(RTRIM(P.RUC))) - 2) ELSE '' END AS RUC_SDV " & vbCrLf & _
            "  FROM PROVEEDOR P WHERE CODPROVEEDOR = " & CodVehiculo
        End If
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Any exception is swallowed, so a failed query returns the cleared, empty table
            ' rather than an error.
            da.Fill(dtDatosProveedorVehiculo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDatosProveedorVehiculo
    End Function

End Class
