' Records a transfer of birds between branch productions inside one SQL transaction per call, and
' keeps the production totals and the branch closing costs in step.
' ActualizarProduccionGallinaFinalizada adds a detail line to the origin PRODUCCIONGALLINA row for
' each CODPOLLO row and raises its transferred quantity. ActualizarEntradaIncialPollito adds lines
' to the open destination PRODUCCIONPOLLO row and recomputes its cost and quantities. Both open
' sqlc through ser, bind the shared cmd to myTrans and splice numbers into the SQL text, while
' dates, rates and lots go in as parameters. They commit, or show the error, roll back and return
' False. Lot codes arrive as strings where the literal "NULL" means no lot.
Imports System.Data.SqlClient
Partial Public Class TransferenciasProduccion


    ' ''Objetos para Conectarse


    Public Function ActualizarProduccionGallinaFinalizada(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, _
                                                 ByVal codEmpresa As Long, ByVal SucursalOrigen As Integer, _
                                                ByVal SucursalDestino As Integer, ByVal fecha As String, _
                                                ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                                                ByVal detalles As DataTable, _
                                                ByVal actualizarProduccionProducto As Boolean, _
                                                ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLoteOrigen As String, ByVal CodLoteDestino As String) As Boolean
        ' Opens the shared connection and starts a named transaction, and every statement below
        ' runs through cmd inside it, so a failure anywhere undoes all inserts and updates of this
        ' call. When actualizarProduccionProducto is False nothing is written and the empty
        ' transaction is committed, returning True.
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProduccionGallinaFinalizada")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' Parameters are cleared first because cmd is shared; only the date, the two rates and
            ' the destination lot are bound, and every other value is spliced into the SQL text.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@CODLOTEDESTINO", CodLoteDestino)
            If actualizarProduccionProducto = True Then
                Dim nLineas As Integer
                Dim i As Integer
                Dim codProduccion As Long

                Dim costoPromedio As Decimal
                Dim cantidad As Decimal
                Dim sCostoActual As String
                Dim sCantidad As String
                Dim sCostoPromedio As String

                ' Finds the origin branch's PRODUCCIONGALLINA row by the parsed lot number, or by
                ' a null lot when CodLoteOrigen is "NULL"; a non-numeric lot string makes
                ' Long.Parse throw, which lands in the Catch and rolls back.
                If CodLoteOrigen <> "NULL" Then
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", _
                                                          "CODSUCLOTE = " & Long.Parse(CodLoteOrigen) & " AND CODSUCURSAL", SucursalOrigen, codEmpresa)
                Else
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", _
                                                          "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, codEmpresa)
                End If


                ' The next free line number is read once and then incremented locally per row, so
                ' the numbering holds only while nothing else adds lines to this production during
                ' the call.
                nLineas = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", _
                                                 "CODPRODUCCION = " & codProduccion & " ---", codProduccion, codEmpresa)

                ' The origin production's quantity is read once, before any insert, and written as
                ' CANTIDADFECHA on every inserted line.
                Dim nc As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", _
                                    "CODPRODUCCION", codProduccion, codEmpresa)
                '---Actualización del pollo Actual
                For i = 0 To detalles.Rows.Count - 1
                    ' Only rows for product CODPOLLO are written; other rows affect nothing but
                    ' the line counter below.
                    If detalles.Rows(i)("CodProducto") = CODPOLLO Then
                        cantidad = detalles.Rows(i)("Cantidad")
                        ' Builds a SQL decimal literal from a culture-formatted string: dots are
                        ' dropped as group separators and the comma becomes the decimal point, so
                        ' "1.234,5" becomes "1234.5".
                        sCantidad = Math.Round(cantidad, 5).ToString()
                        sCantidad = sCantidad.Replace(".", "")
                        sCantidad = sCantidad.Replace(",", ".")

                        costoPromedio = CDec(detalles.Rows(i)("CostoPromedio"))
                        sCostoPromedio = Math.Round(costoPromedio, 5).ToString()
                        sCostoPromedio = sCostoPromedio.Replace(".", "")
                        sCostoPromedio = sCostoPromedio.Replace(",", ".")

                        sCostoActual = Math.Round(nc, 5).ToString()
                        sCostoActual = sCostoActual.Replace(".", "")
                        sCostoActual = sCostoActual.Replace(",", ".")

                        sql = ""
                        sql = " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA," & _
       "        CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
       "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
       "       VALUES(" & codProduccion & ", " & nLineas & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
       "       @FECHA, " & sCantidad & ", " & sCostoPromedio & ", " & vbCrLf & _
       "       " & codMoneda & ", @COTIZACION1, @COTIZACION2,        " & detalles.Rows(i)("CodProducto") & ", " & sCostoActual & ") " & vbCrLf
                        ' Both branches add the row quantity to CANTIDADTRANSFERIDA and set
                        ' COSTOPPALCIERRE of CODPOLLO at the destination branch to the row's
                        ' average cost; they differ only in matching the lot through
                        ' @CODLOTEDESTINO or a null lot.
                        If CodLoteDestino <> "NULL" Then
                            sql = sql + _
           " UPDATE PRODUCCIONGALLINA SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & sCantidad & _
           "       WHERE CODPRODUCCION = " & codProduccion & vbCrLf & _
           "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & sCostoPromedio & vbCrLf & _
           "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
           "       AND CODSUCLOTE = @CODLOTEDESTINO  AND CODSUCURSAL = " & SucursalDestino
                        Else
                            sql = sql + _
          " UPDATE PRODUCCIONGALLINA SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & sCantidad & _
          "       WHERE CODPRODUCCION = " & codProduccion & vbCrLf & _
          "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & sCostoPromedio & vbCrLf & _
          "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
          "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                        End If

                        ' The INSERT and the UPDATEs run as one batch per matching row, so several
                        ' CODPOLLO rows each add to CANTIDADTRANSFERIDA and the last one's cost is
                        ' what stays in COSTOPPALCIERRE.
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                    ' The condition holds on every pass, so the line number advances for each row,
                    ' matching or not; with rows CODPOLLO, other, CODPOLLO and a start of 5, the
                    ' inserted lines are 5 and 7.
                    If i < detalles.Rows.Count Then
                        nLineas = nLineas + 1
                    End If
                Next
            End If
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The error is shown before the rollback, which targets the transaction by the name
            ' given at BeginTransaction.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ProduccionGallinaFinalizada")
            Catch ex1 As SqlException
                ' A failed rollback is shown as well, and every path through this handler ends by
                ' returning False.
                MsgBox(ex1.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after Commit and Return as well as after errors, so the connection is closed on
            ' every exit.
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' Adds the transferred rows as detail lines of the destination branch's PRODUCCIONPOLLO row
    ''' with no FECHAFIN. It then recomputes that row's COSTOACTUAL and, with a lot, its quantities,
    ''' and adds the new cost to COSTOPPALCIERRE of CODPOLLITO. Returns True after commit, False
    ''' after any error.
    ''' </summary>
    Public Function ActualizarEntradaIncialPollito(ByVal codTransferencias As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, _
                                                 ByVal codEmpresa As Long, ByVal SucursalOrigen As Integer, _
                                                ByVal SucursalDestino As Integer, ByVal fecha As String, _
                                                ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                                                ByVal detalles As DataTable, _
                                                ByVal actualizarProduccionEntradaInicialPollito As Boolean, _
                                                ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CodLote As String) As Boolean
        Dim cantidad As Decimal
        Dim costoPromedio As Decimal
        Dim costoInicial As Decimal
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaEntradaInicial")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@CODLOTE", CodLote)
            If actualizarProduccionEntradaInicialPollito = True Then
                Dim nLineas As Long
                Dim codProduccion As Long
                Dim cantidadActual As Decimal
                Dim costoActual, costoTotalCompras As Decimal


                Dim sCantidadActual As String
                Dim sCantidad As String
                Dim sCostoActual As String
                Dim sCostoPromedio As String = "0"
                Dim sCostoInicial As String

                Dim NuevoCosto As Decimal

                Dim cantidadcompras As Decimal

                Dim TotalCostoPromedio As Decimal


                Dim CodMonedaDestino As Long
                Dim Cotizacion1Destino As Decimal

                ' Selects the destination production still open for the lot, or the one with a
                ' null lot when CodLote is "NULL"; the branch used is SucursalDestino.
                If CodLote <> "NULL" Then
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", _
                                                          "FECHAFIN IS NULL " & _
                                                          " AND CODSUCLOTE = " & Long.Parse(CodLote) & " AND CODSUCURSAL", SucursalDestino, codEmpresa)
                Else
                    codProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, codEmpresa)
                End If


                nLineas = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", _
                                                 "CODPRODUCCION = " & codProduccion & " ---", codProduccion, codEmpresa)
                ' The production's own currency decides below whether the average cost is
                ' converted.
                CodMonedaDestino = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", _
                                                         "CODPRODUCCION", codProduccion, codEmpresa)

                ' These reads happen before any insert, so costoTotalCompras sums only existing
                ' lines whose product is neither CODPOLLITO nor CODPOLLO, and the quantities are
                ' the values from before this transfer.
                costoActual = funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                costoTotalCompras = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONPOLLODETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", codProduccion)
                cantidadcompras = funcion.Descripcion_Tabla("''), (CANTIDADCOMPRADA", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                cantidadActual = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                ' Totals use the sum of every row's quantity, as every row is inserted below.
                cantidad = 0
                For i As Integer = 0 To detalles.Rows.Count - 1
                    cantidad = cantidad + CDec(detalles.Rows(i)("Cantidad"))
                Next
                sCantidad = Math.Round(cantidad, 5).ToString()
                sCantidad = sCantidad.Replace(".", "")
                sCantidad = sCantidad.Replace(",", ".")

                ' NuevoCosto holds a quantity, not a cost: the current quantity plus the
                ' transferred total, so 500 already present plus rows of 200 and 300 gives 1000. A
                ' negative current quantity leaves it at zero.
                If cantidadActual = 0 Then
                    NuevoCosto = cantidad
                ElseIf cantidadActual > 0 Then
                    NuevoCosto = cantidadActual + cantidad
                End If


                sCantidadActual = Math.Round(NuevoCosto, 5).ToString()
                sCantidadActual = sCantidadActual.Replace(".", "")
                sCantidadActual = sCantidadActual.Replace(",", ".")

                'Crear Detalle de Nueva Producción
                For i As Integer = 0 To detalles.Rows.Count - 1
                    ' CANTIDAD takes the row quantity, held in costoInicial, and COSTO the row
                    ' average cost. Every line is recorded as product CODPOLLITO whatever
                    ' CodProducto the row has, with the new total quantity as CANTIDADFECHA.
                    costoInicial = detalles.Rows(i)("Cantidad")
                    sCostoInicial = Math.Round(costoInicial, 5).ToString()
                    sCostoInicial = sCostoInicial.Replace(".", "")
                    sCostoInicial = sCostoInicial.Replace(",", ".")

                    costoPromedio = CDec(detalles.Rows(i)("CostoPromedio"))
                    sCostoPromedio = Math.Round(costoPromedio, 5).ToString()
                    sCostoPromedio = sCostoPromedio.Replace(".", "")
                    sCostoPromedio = sCostoPromedio.Replace(",", ".")

                    sql = ""
                    sql = "  INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA," & _
                    "      CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                   "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                   "  VALUES(" & codProduccion & ", " & nLineas & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
                   "     @FECHA, " & sCostoInicial & ", " & sCostoPromedio & ", " & vbCrLf & _
                   "     " & codMoneda & ", @COTIZACION1, @COTIZACION2,      " & CODPOLLITO & ", " & sCantidadActual & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    ' As in the first function the condition is always true, so each inserted row
                    ' takes the next line number.
                    If i < detalles.Rows.Count Then
                        nLineas = nLineas + 1
                    End If
                Next


                'ACTUALIZAR COSTO PROMEDIO DE ENTRADA INICIAL DE POLLITOS
                'si hubiera dolares primero se convierte el costo promedio pollito a la moneda de las compras de pollitos
                If codMoneda <> CodMonedaDestino Then
                    ' After the loop costoPromedio holds the last row's average cost; with
                    ' differing currencies it is scaled by the transfer rate over the production's
                    ' stored rate, so 10 × 7 / 1 gives 70. cotizacion1 is parsed with invariant
                    ' culture, so it is expected with a dot decimal.
                    Cotizacion1Destino = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codProduccion, codEmpresa)
                    costoPromedio = costoPromedio * Decimal.Parse(cotizacion1, Globalization.CultureInfo.InvariantCulture) / Cotizacion1Destino
                    sCostoPromedio = Math.Round(costoPromedio, 5).ToString()
                    sCostoPromedio = sCostoPromedio.Replace(".", "")
                    sCostoPromedio = sCostoPromedio.Replace(",", ".")
                End If

                'si es la primera entrada inicial de pollitos
                If cantidadActual = 0 Then
                    ' For a first entry, the row cost is added to the existing cost spread over
                    ' the new quantity, so 3 + 1000 / 500 gives 5. An empty detalles makes
                    ' cantidad zero, the division throws, and the transaction rolls back.
                    TotalCostoPromedio = costoPromedio + (costoActual / cantidad)
                ElseIf cantidadActual > 0 Then
                    Dim CantidadTotal As Decimal = cantidadcompras + cantidad
                    ' For later entries, take 100 bought, 100 transferred and 400 of purchase
                    ' cost: CantidadTotal is 200 and the cost moves by 400 × (100 − 200) / (100 ×
                    ' 200) = −2, so 10 becomes 8. A zero CANTIDADCOMPRADA divides by zero and
                    ' rolls back, and a negative current quantity skips both branches, leaving the
                    ' cost at zero.
                    TotalCostoPromedio = costoActual + (costoTotalCompras * ((cantidadcompras - CantidadTotal) / (cantidadcompras * CantidadTotal)))
                End If


                ' The recomputed cost is written both as the production's COSTOACTUAL and as the
                ' amount added to COSTOPPALCIERRE.
                sCostoActual = Math.Round(TotalCostoPromedio, 5).ToString()
                sCostoActual = sCostoActual.Replace(".", "")
                sCostoActual = sCostoActual.Replace(",", ".")

                'entrada incial de pollitos
                sql = ""
                ' New lot: quantities are set rather than added, and transferred non-bird detail
                ' lines get CANTIDADFECHA. Existing lot: quantities are added. No lot: only
                ' COSTOACTUAL is set and COSTOPPALCIERRE grows.
                If CodLote <> "NULL" Then
                    'para lotes nuevos
                    If cantidadActual = 0 Then
                        ' COSTOINICIAL receives sCostoPromedio, which is the last row's cost after
                        ' any currency conversion.
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & sCostoActual & " ,COSTOINICIAL = " & sCostoPromedio & vbCrLf & _
                              " ,CANTIDADCOMPRADA = " & sCantidad & vbCrLf & _
                              " ,CANTIDADACTUAL = " & sCantidad & vbCrLf & _
                              " WHERE CODPRODUCCION = " & codProduccion & vbCrLf & " " & vbCrLf &
                              " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & sCostoActual & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = @CODLOTE AND CODSUCURSAL = " & SucursalDestino & vbCrLf &
                              " " & vbCrLf &
                              " UPDATE PRODUCCIONPOLLODETALLE SET CANTIDADFECHA = " & sCantidad & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbCrLf &
                              " AND CODPRODUCCION = " & codProduccion

                        'para mas entradas iniciales de pollitos
                    ElseIf cantidadActual > 0 Then
                        sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & sCostoActual & " ,COSTOINICIAL = " & sCostoPromedio & vbCrLf & _
                              " ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & sCantidad & vbCrLf & _
                              " ,CANTIDADACTUAL = CANTIDADACTUAL + " & sCantidad & vbCrLf & _
                              " WHERE CODPRODUCCION = " & codProduccion & vbCrLf & " " & vbCrLf &
                              " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & sCostoActual & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE = @CODLOTE AND CODSUCURSAL = " & SucursalDestino
                    End If
                Else
                    ' Without a lot, CANTIDADCOMPRADA, CANTIDADACTUAL and COSTOINICIAL keep their
                    ' values, and the branch cost is matched on a null lot.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = " & sCostoActual & " WHERE CODPRODUCCION = " & codProduccion & vbCrLf & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & sCostoActual & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If
                ' The statements chosen above run as one batch inside the transaction, after all
                ' detail lines are inserted.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Same handling as the first function: the error is shown, the transaction named
            ' "ActualizaEntradaInicial" is rolled back, and False is returned.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ActualizaEntradaInicial")
            Catch ex1 As SqlException
                MsgBox(ex1.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closes the connection on every exit, whether the call committed or failed.
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
