' Records returned or transferred stock against chicken production records, and adjusts their cost
' or transferred quantity, inside one SQL Server transaction per call. Each public method opens
' the shared connection through ser, starts a named transaction, binds the shared cmd to it, and
' loads the date, lot and exchange-rate parameters before entering the Try. Inside the Try it
' looks up the production code and next detail line through funcion, inserts one detail row per
' qualifying DataTable row, runs the header and branch-product updates, and commits. Any exception
' shows a message box, rolls back and returns False, and Finally closes the connection on every
' exit from the Try. Because cmd, myTrans and sql are instance fields, calls on one instance must
' not overlap.
Imports SentTransferencias
Imports System.Data.SqlClient
Imports Funcion
Imports BD

Namespace Global.DralaVo
Partial Public Class TransferenciasProduccion
    ''' <summary>
    ''' Its Validar_Tabla and Descripcion_Tabla calls supply the production code, next line number,
    ''' currency, quantity on hand and rate used by every method here.
    ''' </summary>
    Private funcion As Funcion.Funcion
    ''' <summary>
    ''' Opens and closes sqlc around each method through Abrir and Cerrar.
    ''' </summary>
    Private ser As ABD
    ''' <summary>
    ''' The connection, command and transaction are shared by all three methods, and each method
    ''' reassigns them on entry.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    ''' <summary>
    ''' Holds the SQL batch being built and is replaced before each ExecuteNonQuery.
    ''' </summary>
    Private sql As String


    ''' <summary>
    ''' Posts the returned items to the open PRODUCCIONPOLLO record of the branch and lot. It then
    ''' lowers that record's current cost, and the lot cost of product CODPOLLITO, by the returned
    ''' value per unit on hand. When actualizarProduccionBalanceado is False it only commits an
    ''' empty transaction. Returns True after commit and False after any caught failure.
    ''' </summary>
    Public Function ProduccionDevolucion(codTransferencia As Long, codMoneda As Long, codUsuario As Long, codEmpresa As Long, codSucursal As Integer, fecha As String, _
                               cotizacion1 As String, cotizacion2 As String, detalles As DataTable, actualizarProduccionBalanceado As Boolean, actualizarProduccionProducto As Boolean, CODPOLLITO As Long, CodLote As String) As Boolean

        ' Running total of cantidad * costoPromedio over all rows. It is a local, so it starts at
        ' zero on each call.
        Dim costoTotalItem As Decimal
        Dim i As Integer
        Dim cantidadTotal As String
        Dim costoTotal As String
        Dim cantidadActualProduccion As String
        Dim costoTotalDifPromedio As String

        ' This runs outside the Try, so a failure here or in BeginTransaction propagates to the
        ' caller without a rollback or the Finally close.
        ser.Abrir(sqlc)

        ' The name given here is the one passed to Rollback in the Catch.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProduccionDevolucion")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' cmd is shared with the other methods, so parameters left from an earlier call are
        ' removed before this call's values are bound.
        cmd.Parameters.Clear()
        ' A Nothing fecha is bound as empty text, so @fecha always carries a value.
        cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
        cmd.Parameters.AddWithValue("@codLote", CodLote)
        cmd.Parameters.AddWithValue("@cotizacion1", cotizacion1)
        cmd.Parameters.AddWithValue("@cotizacion2", cotizacion2)

        Try
            '----------------Actualizamos Produccion si corresponde-------------------------------------------------------------
            If actualizarProduccionBalanceado = True Then
                Dim linea As Integer
                Dim codigoProduccion As Long
                'Averiguamos el numero de linea y el codigo de produccion
                If CodLote <> "0" Then
                    codigoProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & Long.Parse(CodLote).ToString() & " AND CODSUCURSAL", codSucursal, codEmpresa)
                Else
                    codigoProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)
                End If
                ' The first insert uses this line number, and each following row adds one to it.
                linea = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codigoProduccion & " ---", codigoProduccion, codEmpresa)
                Dim codMonedaProd As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codigoProduccion, codEmpresa)
                ' Quantity on hand for the production. It is written into every detail row as
                ' CANTIDADFECHA and later divides the returned cost into a per-unit amount.
                Dim cantidadActualProd As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codigoProduccion, codEmpresa)

                For i = 0 To detalles.Rows.Count - 1
                    Dim cantidad As Decimal = CDec(detalles.Rows(i)("Cantidad"))
                    ' ToString formats with the current culture. Stripping "." and then turning
                    ' "," into "." produces a SQL literal: under a culture that groups digits with
                    ' "." and uses "," for decimals, 1.234,5 becomes 1234.5.
                    cantidadTotal = Math.Round(cantidad, 5).ToString
                    cantidadTotal = cantidadTotal.Replace(".", "")
                    cantidadTotal = cantidadTotal.Replace(",", ".")
                    Dim costoPromedio As Decimal = CDec(detalles.Rows(i)("CostoPromedio"))
                    costoTotal = Math.Round(costoPromedio, 5).ToString
                    costoTotal = costoTotal.Replace(".", "")
                    costoTotal = costoTotal.Replace(",", ".")
                    ' This value is the same for every row but is recomputed on each pass.
                    cantidadActualProduccion = Math.Round(cantidadActualProd, 5).ToString
                    cantidadActualProduccion = cantidadActualProduccion.Replace(".", "")
                    cantidadActualProduccion = cantidadActualProduccion.Replace(",", ".")
                    ' Parameter names must be unique in the collection, so the previous row's
                    ' @codProducto is removed before this row's is added.
                    If cmd.Parameters.Contains("@codProducto") Then cmd.Parameters.RemoveAt("@codProducto")
                    cmd.Parameters.AddWithValue("@codProducto", detalles.Rows(i)("CodProducto"))
                    sql = ""
                    ' Codes, quantity and cost are spliced in as literals, while the date, rates
                    ' and product travel as parameters. The row links only to codTransferencia,
                    ' with CODCOMPRA and CODAJUSTE left NULL.
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                          "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                          "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                          "       VALUES(" & codigoProduccion & ", " & linea & ", NULL, " & codTransferencia & ", NULL, " & vbCrLf & _
                          "       @fecha, " & cantidadTotal & ", " & costoTotal & ", " & vbCrLf & _
                          "       " & codMoneda & ", @cotizacion1, @cotizacion2, " & _
                          "       @codProducto, " & cantidadActualProduccion & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    ' The sum uses the unrounded Decimals, not the rounded literals written above.
                    costoTotalItem += cantidad * costoPromedio

                    ' The condition holds on every pass, so linea rises by one per row and the
                    ' next insert gets the next number.
                    If i < detalles.Rows.Count Then linea += 1
                Next

                ' When the transfer currency differs from the production's, the total is converted
                ' by multiplying by cotizacion1 and dividing by the production's COTIZACION1.
                If codMoneda <> codMonedaProd Then
                    Dim cotizacionProd As Decimal = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codigoProduccion, codEmpresa)
                    ' cotizacion1 is parsed with the invariant culture, so it must use "." for
                    ' decimals. Example: a total of 45 with cotizacion1 "7000" and a production
                    ' rate of 1 gives 315000. The Double result is converted back to Decimal on
                    ' assignment.
                    costoTotalItem = (costoTotalItem * Double.Parse(cotizacion1, Globalization.CultureInfo.InvariantCulture)) / Convert.ToDouble(cotizacionProd)
                End If

                ' This turns the total into a per-unit amount: 315000 over 900 on hand gives 350,
                ' which the updates below subtract. A zero quantity throws DivideByZeroException,
                ' which the Catch rolls back.
                costoTotalItem /= cantidadActualProd
                costoTotalDifPromedio = Math.Round(costoTotalItem, 5).ToString
                costoTotalDifPromedio = costoTotalDifPromedio.Replace(".", "")
                costoTotalDifPromedio = costoTotalDifPromedio.Replace(",", ".")

                If CodLote <> "0" Then
                    'Luego actualizamos la produccion del producto
                    sql = ""
                    ' Two UPDATE statements run as one batch through a single ExecuteNonQuery.
                    ' Both subtract the same per-unit amount, one from the production header and
                    ' one from CODPOLLITO in the branch row matched through @codLote.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCCION = " & codigoProduccion & vbCrLf & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & codSucursal & " AND CODSUCLOTE = @codLote"
                Else
                    sql = ""
                    ' The same two updates, but matching the branch row that has no lot.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCCION = " & codigoProduccion & vbCrLf & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursal
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            '-------------------------------------------------------------------------------------------------------------

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback is attempted.
            MsgBox(ex.ToString)
            ' Rollback with the name given at BeginTransaction undoes the whole transaction. If
            ' the rollback itself throws, False is still returned.
            Try
                myTrans.Rollback("ProduccionDevolucion")
            Catch ex2 As Exception
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every exit from the Try, including after Return True and Return False.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as ProduccionDevolucion, but against PRODUCCIONGALLINA and
    ''' PRODUCCIONGALLINADETALLE. The branch cost update applies to CODPOLLO, and CODPOLLITO is not
    ''' read.
    ''' </summary>
    Public Function ProduccionGallinaDevolucion(codTransferencia As Long, codMoneda As Long, codUsuario As Long, codEmpresa As Long, codSucursal As Integer, fecha As String, _
                               cotizacion1 As String, cotizacion2 As String, detalles As DataTable, actualizarProduccionBalanceado As Boolean, actualizarProduccionProducto As Boolean, CODPOLLITO As Long, CODPOLLO As Long, CodLote As String) As Boolean

        Dim costoTotalItem As Decimal
        Dim i As Integer
        Dim cantidadTotal As String
        Dim costoTotal As String
        Dim cantidadActualProduccion As String
        Dim costoTotalDifPromedio As String

        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProduccionGallinaDevolucion")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
        cmd.Parameters.AddWithValue("@codLote", CodLote)
        cmd.Parameters.AddWithValue("@cotizacion1", cotizacion1)
        cmd.Parameters.AddWithValue("@cotizacion2", cotizacion2)

        Try
            '----------------Actualizamos Produccion si corresponde-------------------------------------------------------------
            If actualizarProduccionBalanceado = True Then
                Dim linea As Integer
                Dim codigoProduccion As Long
                'Averiguamos el numero de linea y el codigo de produccion
                If CodLote <> "0" Then
                    ' Same lot rule as ProduccionDevolucion: "0" means no lot, and any other value
                    ' must parse as a Long.
                    codigoProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE = " & Long.Parse(CodLote).ToString() & " AND CODSUCURSAL", codSucursal, codEmpresa)
                Else
                    codigoProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)
                End If
                ' The next free detail line for this production, taken from
                ' PRODUCCIONGALLINADETALLE.
                linea = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & codigoProduccion & " ---", codigoProduccion, codEmpresa)
                Dim codMonedaProd As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", codigoProduccion, codEmpresa)
                Dim cantidadActualProd As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", codigoProduccion, codEmpresa)

                For i = 0 To detalles.Rows.Count - 1
                    Dim cantidad As Decimal = CDec(detalles.Rows(i)("Cantidad"))
                    cantidadTotal = Math.Round(cantidad, 5).ToString
                    cantidadTotal = cantidadTotal.Replace(".", "")
                    cantidadTotal = cantidadTotal.Replace(",", ".")
                    Dim costoPromedio As Decimal = CDec(detalles.Rows(i)("CostoPromedio"))
                    costoTotal = Math.Round(costoPromedio, 5).ToString
                    costoTotal = costoTotal.Replace(".", "")
                    costoTotal = costoTotal.Replace(",", ".")
                    cantidadActualProduccion = Math.Round(cantidadActualProd, 5).ToString
                    cantidadActualProduccion = cantidadActualProduccion.Replace(".", "")
                    cantidadActualProduccion = cantidadActualProduccion.Replace(",", ".")
                    If cmd.Parameters.Contains("@codProducto") Then cmd.Parameters.RemoveAt("@codProducto")
                    cmd.Parameters.AddWithValue("@codProducto", detalles.Rows(i)("CodProducto"))
                    sql = ""
                    sql = " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                          "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                          "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                          "       VALUES(" & codigoProduccion & ", " & linea & ", NULL, " & codTransferencia & ", NULL, " & vbCrLf & _
                          "       @fecha, " & cantidadTotal & ", " & costoTotal & ", " & vbCrLf & _
                          "       " & codMoneda & ", @cotizacion1, @cotizacion2, " & _
                          "       @codProducto, " & cantidadActualProduccion & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    ' The sum is in the transfer currency until the conversion below.
                    costoTotalItem += cantidad * costoPromedio

                    ' Always true, so the line number advances once per inserted row.
                    If i < detalles.Rows.Count Then linea += 1
                Next

                If codMoneda <> codMonedaProd Then
                    Dim cotizacionProd As Decimal = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", codigoProduccion, codEmpresa)
                    ' Same conversion as in ProduccionDevolucion, using the rate stored on the
                    ' PRODUCCIONGALLINA record.
                    costoTotalItem = (costoTotalItem * Double.Parse(cotizacion1, Globalization.CultureInfo.InvariantCulture)) / Convert.ToDouble(cotizacionProd)
                End If

                ' A zero quantity on hand throws here and is rolled back.
                costoTotalItem /= cantidadActualProd
                costoTotalDifPromedio = Math.Round(costoTotalItem, 5).ToString
                costoTotalDifPromedio = costoTotalDifPromedio.Replace(".", "")
                costoTotalDifPromedio = costoTotalDifPromedio.Replace(",", ".")


                If CodLote <> "0" Then
                    'Luego actualizamos la produccion del producto
                    sql = ""
                    ' The production header and CODPOLLO in the lot's branch row both drop by the
                    ' same per-unit amount in one batch.
                    sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCCION = " & codigoProduccion & vbCrLf & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCURSAL = " & codSucursal & " AND CODSUCLOTE = @codLote"
                Else
                    sql = ""
                    ' Used when CodLote is "0": matches the branch row with no lot.
                    sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCCION = " & codigoProduccion & vbCrLf & _
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE - " & costoTotalDifPromedio & _
                          " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursal
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            '-------------------------------------------------------------------------------------------------------------

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' Only SqlException is caught around this rollback. Any other exception from Rollback
            ' propagates to the caller after the Finally closes the connection.
            Try
                myTrans.Rollback("ProduccionGallinaDevolucion")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function


    ''' <summary>
    ''' For rows of product CODPOLLO, records the transfer out of the origin branch's
    ''' PRODUCCIONPOLLO record and adds the quantity to its CANTIDADTRANSFERIDA. It also sets the
    ''' destination branch's closing cost for CODPOLLO to the row's average cost. This runs only
    ''' when actualizarProduccionProducto is True; otherwise the method just commits.
    ''' </summary>
    Public Function ActualizarProduccionFinalizada(codTransferencias As Long, codMoneda As Long, codUsuario As Long, codEmpresa As Long, _
    SucursalOrigen As Integer, SucursalDestino As Integer, fecha As String, cotizacion1 As String, cotizacion2 As String, detalles As DataTable, _
    actualizarProduccionProducto As Boolean, CODPOLLITO As Long, CODPOLLO As Long, CodLoteOrigen As String, CodLoteDestino As String) As Boolean

        Dim i As Integer
        Dim cantidadTotal As String
        Dim costoTotal As String
        Dim cantidadActualProduccion As String


        ser.Abrir(sqlc)

        ' The name must match the one passed to Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProduccionFinalizada")

        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@fecha", If(fecha, ""))
        ' Only the destination lot is bound as a parameter; the origin lot is parsed into the
        ' lookup filter text.
        cmd.Parameters.AddWithValue("@codLoteDestino", CodLoteDestino)
        cmd.Parameters.AddWithValue("@cotizacion1", cotizacion1)
        cmd.Parameters.AddWithValue("@cotizacion2", cotizacion2)

        Try
            '----------------Actualizamos Produccion si corresponde-------------------------------------------------------------
            If actualizarProduccionProducto = True Then
                Dim linea As Integer
                Dim codigoProduccion As Long
                'Averiguamos el numero de linea y el codigo de produccion
                If CodLoteOrigen <> "NULL" Then
                    codigoProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & Long.Parse(CodLoteOrigen).ToString() & " AND CODSUCURSAL", SucursalOrigen, codEmpresa)
                Else
                    codigoProduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalOrigen, codEmpresa)
                End If
                ' The line number comes from the detail table of the origin production found
                ' above.
                linea = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & codigoProduccion & " ---", codigoProduccion, codEmpresa)
                Dim cantidadActualProd As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", codigoProduccion, codEmpresa)

                For i = 0 To detalles.Rows.Count - 1
                    ' Late-bound comparison of the row's product with CODPOLLO. Rows for other
                    ' products insert and update nothing.
                    If detalles.Rows(i)("CodProducto") = CODPOLLO Then
                        Dim cantidad As Decimal = CDec(detalles.Rows(i)("Cantidad"))
                        cantidadTotal = Math.Round(cantidad, 5).ToString
                        cantidadTotal = cantidadTotal.Replace(".", "")
                        cantidadTotal = cantidadTotal.Replace(",", ".")
                        Dim costoPromedio As Decimal = CDec(detalles.Rows(i)("CostoPromedio"))
                        costoTotal = Math.Round(costoPromedio, 5).ToString
                        costoTotal = costoTotal.Replace(".", "")
                        costoTotal = costoTotal.Replace(",", ".")
                        ' The quantity on hand is read once, so every inserted row carries the
                        ' same CANTIDADFECHA.
                        cantidadActualProduccion = Math.Round(cantidadActualProd, 5).ToString
                        cantidadActualProduccion = cantidadActualProduccion.Replace(".", "")
                        cantidadActualProduccion = cantidadActualProduccion.Replace(",", ".")
                        If cmd.Parameters.Contains("@codProducto") Then cmd.Parameters.RemoveAt("@codProducto")
                        cmd.Parameters.AddWithValue("@codProducto", detalles.Rows(i)("CodProducto"))
                        sql = ""
                        sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                              "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                              "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                              "       VALUES(" & codigoProduccion & ", " & linea & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
                              "       @fecha, " & cantidadTotal & ", " & costoTotal & ", " & vbCrLf & _
                              "       " & codMoneda & ", @cotizacion1, @cotizacion2, " & _
                              "       @codProducto, " & cantidadActualProduccion & ") " & vbCrLf

                        'Luego actualizamos la produccion del producto
                        If CodLoteDestino <> "NULL" Then
                            ' This is appended to the INSERT text, so the insert and both updates
                            ' run as one batch for each row. The destination cost is replaced
                            ' rather than reduced, so with several CODPOLLO rows the last row's
                            ' cost remains.
                            sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cantidadTotal & _
                                  "       WHERE CODPRODUCCION = " & codigoProduccion & vbCrLf & _
                                  "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoTotal & vbCrLf & _
                                  "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                                  "       AND CODSUCLOTE = @codLoteDestino  AND CODSUCURSAL = " & SucursalDestino
                        Else
                            ' Used when CodLoteDestino is "NULL": matches the destination branch
                            ' row with no lot.
                            sql = sql & " UPDATE PRODUCCIONPOLLO SET CANTIDADTRANSFERIDA = CANTIDADTRANSFERIDA + " & cantidadTotal & _
                                  "       WHERE CODPRODUCCION = " & codigoProduccion & vbCrLf & _
                                  "       UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoTotal & vbCrLf & _
                                  "       WHERE CODPRODUCTO = " & CODPOLLO & vbCrLf & _
                                  "       AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                        End If

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                    If i < detalles.Rows.Count Then linea += 1
                Next
            End If
            '-------------------------------------------------------------------------------------------------------------

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolls back the insert and updates of every row processed so far, not just the
                ' failing one.
                myTrans.Rollback("ProduccionFinalizada")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closes the connection whether the method committed or rolled back.
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
End Namespace
