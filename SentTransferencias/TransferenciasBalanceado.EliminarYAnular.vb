' Reverses a stock transfer between two branches and removes its records. Eliminar is a plain
' deletion, and Anular also leaves a row for the stock ledger. Both methods open the shared
' connection, start a named transaction and attach it to the shared command, so the stock updates,
' deletes, ticket resets and the audit call (which is handed that command) run as one unit. For
' each detail row they add the quantity back to the origin branch and take it from the
' destination, choosing lot rows or no-lot rows by which lot codes are set. On success they commit
' and return True; on any exception they roll back and return False, and the connection is closed
' either way.
Imports System.Data.SqlClient

Partial Public Class TransferenciasBalanceado


    ''' <summary>
    ''' Returns True only after the commit succeeds. CodLote and CodLoteOrigen are lot codes held as
    ''' text, where "0" means no lot. detalles needs the columns Cantidad and CodProducto, with one
    ''' row per product. CODPOLLO and CODPOLLITO are the only product codes whose quantities are
    ''' moved on lot rows; every other product touches only rows with no lot.
    ''' </summary>
    Public Function Eliminar(ByVal CODPOLLO As Long, _
                             ByVal CODPOLLITO As Long, _
                             ByVal codtransferencias As Long, _
                             ByVal detalles As DataTable, _
                             ByVal sucursalorigen As Long, _
                             ByVal sucursaldestino As Long, _
                             ByVal CodLote As String, _
                             ByVal CodLoteOrigen As String, _
                             ByVal codusuario As Long, _
                             ByVal codempresa As Long, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal tipocomprobante As Long, _
                             ByVal codmoneda As Long, _
                             ByVal fecha As String, _
                             ByVal numero As String, _
                             ByVal importe As String, _
                             Optional ByVal CodticketBal As String = "") As Boolean


        ser.Abrir(sqlc)
        ' The transaction name is reused by the rollback in the Catch block. Every later statement
        ' runs through cmd, so every change here is inside this transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        ' "0" is rewritten to the text NULL so the branch tests below treat "no lot" one way. This
        ' text is also what gets bound to the lot parameters and shown in the audit description.
        If CodLoteOrigen = "0" Then CodLoteOrigen = "NULL"
        If CodLote = "0" Then CodLote = "NULL"

        Dim cantidad As String
        Dim ua As String

        Try
            Dim cadenaSQL As String = ""
            ' An empty detalles skips every stock change, but the transfer rows are still deleted
            ' and the audit entry is still written.
            For i As Integer = 0 To detalles.Rows.Count - 1

                cantidad = CType(detalles.Rows(i).Item("Cantidad"), String)
                ' Cantidad must be comma-decimal text with dots as thousands marks. For example,
                ' "1.234,5" becomes "1234,5" and then "1234.5", which the invariant culture parses
                ' as 1234.5.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                ' The same command is reused for every row, so its parameters are rebuilt each
                ' time. Both lot parameters are added every time, though each statement uses at
                ' most one of them.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CODSUCLOTE", CodLote)
                cmd.Parameters.AddWithValue("@CODSUCLOTEORIGEN", CodLoteOrigen)

                ' Destination lot set: the quantity goes back to the origin's no-lot row. It is
                ' taken off the destination lot row only for the two lot-tracked products, so
                ' other products get no destination decrease here. Example: CodProducto =
                ' CODPOLLO, Cantidad "10,5", CodLote "7" gives +10.5 on the origin no-lot row and
                ' −10.5 on the destination lot 7 row.
                If CodLote <> "NULL" Then

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & _
                          "CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()


                    If (detalles.Rows(i).Item("CodProducto") = CODPOLLO) Or (detalles.Rows(i).Item("CodProducto") = CODPOLLITO) Then

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD " & _
                              "- @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & _
                              " AND CODPRODUCTO = @CODPRODUCTO " & _
                              "AND CODSUCLOTE = @CODSUCLOTE"


                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                ElseIf CodLoteOrigen <> "NULL" Then


                    ' Only the origin lot set: the two lot-tracked products go back to the origin
                    ' lot row, and every product is removed from the destination's no-lot row.
                    If (detalles.Rows(i).Item("CodProducto") = CODPOLLO) Or (detalles.Rows(i).Item("CodProducto") = CODPOLLITO) Then

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & _
                              "CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & _
                              " AND CODPRODUCTO = @CODPRODUCTO " & _
                              "AND CODSUCLOTE= @CODSUCLOTEORIGEN"


                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()


                    End If

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD " & _
                          "- @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL"


                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else
                    ' Neither lot set: a straight move back, +quantity at the origin and −quantity
                    ' at the destination, both on no-lot rows. An UPDATE that matches no row
                    ' changes nothing and raises no error.
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & _
                          "CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL"


                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD " & _
                          "- @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL"


                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                End If
            Next
            ' Clears the last row's parameters so the delete statements run with none left over.
            cmd.Parameters.Clear()

            'eliminamos  los envases


            sql = ""
            ' Container rows and detail rows are deleted before the header, so no row is left
            ' pointing at a removed header.
            sql = "DELETE FROM TRANSFERENCIAENVASE WHERE CODTRANSFERENCIA = " & codtransferencias & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Runs only when a ticket code other than "" or "0" was passed in.
            If CodticketBal <> "" And CodticketBal <> "0" Then ' si se elimina un Ticket que ya realizó la transf. Balanceado

                sql = ""
                sql = " UPDATE TRANFERENCIA SET CODTICKETBAL = NULL  WHERE CODTRANSFERENCIA = " & codtransferencias
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = "" 'Actualización para cambiar estado de ticket balanceado cuando se elimina
                ' Tickets in state 2 are left as they are; any other state for this ticket code
                ' goes back to 0.
                sql = " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 0  WHERE ESTADO <> 2 AND CODTICKETBAL = @CODTICKETBAL"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODTICKETBAL", CodticketBal)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If


            'Auditoria de Eliminar Transferencia

            auditoria.InsertarMovimiento("Transferencia", _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", _
                                         numero, _
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, _
                                         fecha, Now.ToShortDateString, _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodLote, codempresa) & "   SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa) & " LOTE ORIGEN = " & CodLoteOrigen & ", LOTE DESTINO= " & CodLote, _
                                         importe, _
                                         detalles.Rows.Count, _
                                         0, _
                                         0, _
                                         1, _
                                         codusuario, _
                                         codempresa, _
                                         cmd)

            ' The commit runs only after the audit call has returned without throwing. An
            ' exception there sends control to the rollback instead.
            myTrans.Commit()

            Return True

        Catch ex As Exception
            Try
                ' Rolls back under the name given to BeginTransaction. If the rollback itself
                ' throws a SqlException, the method still returns False. The caller only ever sees
                ' the Boolean, because no exception is rethrown.
                myTrans.Rollback("EliminarTransferencias")
            Catch exSQL As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False

                End If
            End Try
            Return False
        Finally
            ' Runs on every return path, so the shared connection is closed on success and on
            ' failure.
            ser.Cerrar(sqlc)

        End Try


    End Function


    ''' <summary>
    ''' Does the same reversal as Eliminar and also writes a COMPROBANTEANULADOSTOCK row built from
    ''' the header. dtCabecera needs at least one row; only row 0 is read, and it must have the
    ''' columns used below. dtEnvase is not read in this method.
    ''' </summary>
    Public Function Anular(ByVal CODPOLLO As Long, _
                           ByVal CODPOLLITO As Long, _
                           ByVal codtransferencias As Long, _
                           ByVal dtCabecera As DataTable, _
                           ByVal detalles As DataTable, _
                           ByVal dtEnvase As DataTable, _
                           ByVal sucursalorigen As Long, _
                           ByVal sucursaldestino As Long, _
                           ByVal CodLote As String, _
                           ByVal CodLoteOrigen As String, _
                           ByVal codusuario As Long, _
                           ByVal codempresa As Long, _
                           ByVal cotizacion1 As String, _
                           ByVal cotizacion2 As String, _
                           ByVal tipocomprobante As Long, _
                           ByVal codmoneda As Long, _
                           ByVal fecha As String, _
                           ByVal numero As String, _
                           ByVal importe As String, _
                           Optional ByVal CodticketBal As String = "") As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim ua As String
        Dim cadena As String = ""

        If CodLoteOrigen = "0" Then CodLoteOrigen = "NULL"
        If CodLote = "0" Then CodLote = "NULL"
        Try
            'PRIMERO SUMAMOS A SUCURSAL ORIGEN Y DESCONTAMOS DE SUCURSALDESTINO

            Dim cantidad As String
            For i As Integer = 0 To detalles.Rows.Count - 1
                ' DataTable column lookup ignores case when the name is unambiguous, so "cantidad"
                ' matches a Cantidad column. The same comma-decimal conversion as in Eliminar
                ' follows.
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                cmd.Parameters.AddWithValue("@CODSUCLOTE", CodLote)
                cmd.Parameters.AddWithValue("@CODSUCLOTEORIGEN", CodLoteOrigen)

                ' The three lot branches below make the same stock moves as in Eliminar.
                If CodLote <> "NULL" Then '' Si el lote de destino es diferente de null

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & _
                          "CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    If (detalles.Rows(i).Item("CodProducto") = CODPOLLO) Or (detalles.Rows(i).Item("CodProducto") = CODPOLLITO) Then
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD " & _
                              "- @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & _
                              " AND CODPRODUCTO = @CODPRODUCTO " & _
                              "AND CODSUCLOTE = @CODSUCLOTE"

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                ElseIf CodLoteOrigen <> "NULL" Then '' Si el lote de origen es diferente de null
                    If (detalles.Rows(i).Item("CodProducto") = CODPOLLO) Or (detalles.Rows(i).Item("CodProducto") = CODPOLLITO) Then
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & _
                              "CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & _
                              " AND CODPRODUCTO = @CODPRODUCTO " & _
                              "AND CODSUCLOTE= @CODSUCLOTEORIGEN"

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD " & _
                          "- @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else ''Si ambos lotes son NULL
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = " & _
                          "CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD " & _
                          "- @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & _
                          " AND CODPRODUCTO = @CODPRODUCTO " & _
                          "AND CODSUCLOTE IS NULL"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' Clears the per-row parameters before the deletes.
            cmd.Parameters.Clear()

            'eliminamos  los envases
            sql = ""
            ' Children are deleted first, then the header, in the same order as Eliminar.
            sql = "DELETE FROM TRANSFERENCIAENVASE WHERE CODTRANSFERENCIA = " & codtransferencias & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If CodticketBal <> "" And CodticketBal <> "0" Then ' si se anula un Ticket que ya realizó la transf. Balanceado

                sql = ""
                sql = " UPDATE TRANFERENCIA SET CODTICKETBAL = NULL  WHERE CODTRANSFERENCIA = " & codtransferencias
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = "" 'Actualización para cambiar estado de ticket balanceado cuando se elimina
                ' Unlike Eliminar, there is no state filter here: every ticket row with this code
                ' goes back to state 0, including rows in state 2.
                sql = " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 0  WHERE CODTICKETBAL = @CODTICKETBAL"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODTICKETBAL", CodticketBal)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If

            'Insertamos la Transferencia en la tabla de Comprobante Anulado Para ver en el Kardex las Anulaciones
            sql = ""
            ' Header values are written straight into the text. The exchange rates have their
            ' comma swapped for a dot so they form SQL numbers, e.g. "6850,25" becomes 6850.25.
            ' CODCLIENTE, CODVENTA, CODVENDEDOR and CODPROVEEDOR are literal NULL. The row is
            ' filed under the destination branch, and FECHAANULADO and FECGRA both take the
            ' server's GETDATE().
            sql = String.Format("INSERT INTO COMPROBANTEANULADOSTOCK(CODCOMPROBANTE, CODCLIENTE, CODVENTA, CODVENDEDOR, CODPROVEEDOR,CODMONEDA,NUMCOMPROBANTE,IMPORTE,COTIZACION1,COTIZACION2,FECHACOMPROBANTE,FECHAANULADO,TIMBRADO,OBSERVACION,CODUSUARIO,CODEMPRESA,FECGRA,CODSUCURSAL)VALUES({0},{1},{2},{3},{4},{5},@NUMCOMPROBANTE,@IMPORTE,{6},{7},@FECHACOMPROBANTE,GETDATE(),{8},@OBSERVACION,{9},{10},GETDATE(),{11})", dtCabecera.Rows(0).Item("CODCOMPROBANTE"), "NULL", "NULL", "NULL", "NULL", dtCabecera.Rows(0).Item("CODMONEDA"), dtCabecera.Rows(0).Item("COTIZACION1").ToString.Replace(",", "."), dtCabecera.Rows(0).Item("COTIZACION2").ToString.Replace(",", "."), dtCabecera.Rows(0).Item("NROTIMBRADO"), codusuario, codempresa, dtCabecera.Rows(0).Item("sucursaldestino"))
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMCOMPROBANTE", dtCabecera.Rows(0).Item("NUMTRANSFERENCIA").ToString)
            ' importe is sent as text with its comma turned into a dot, e.g. "1500,75" is sent as
            ' "1500.75" and left for the server to convert.
            cmd.Parameters.AddWithValue("@IMPORTE", importe.Replace(",", "."))
            cmd.Parameters.AddWithValue("@FECHACOMPROBANTE", dtCabecera.Rows(0).Item("FECHATRANSFERENCIA"))
            ' The note names the origin branch, the destination branch and both lots. Each code is
            ' looked up in the SUCURSAL table, and each part goes on its own line.
            cmd.Parameters.AddWithValue("@OBSERVACION", "Anulacion de Transferencia por proceso - de la sucursal " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0).Item("codsucursal"), codempresa) & vbNewLine & " a : " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0).Item("sucursaldestino"), codempresa) & vbNewLine & ", LoteOrigen: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0).Item("CODSUCLOTEORIGEN"), codempresa) & vbNewLine & " LoteDestino: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0).Item("CODSUCLOTE"), codempresa) & " ")
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            'Auditoria de Anular transferencia
            auditoria.InsertarMovimiento("Anulacion Transferencia", _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", _
                                         numero, _
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, _
                                         fecha, Now.ToShortDateString, _
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodLote, codempresa) & "   SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa) & " LOTE ORIGEN = " & CodLoteOrigen & ", LOTE DESTINO= " & CodLote, _
                                         importe, _
                                         detalles.Rows.Count, _
                                         0, _
                                         0, _
                                         1, _
                                         codusuario, _
                                         codempresa, _
                                         cmd)

            ' As in Eliminar, the ledger row, the audit entry and the stock changes become visible
            ' together only here.
            myTrans.Commit()

            Return True


        Catch ex As Exception
            ' Unlike Eliminar, the error text is shown in a message box before the rollback, so
            ' the rollback waits until the user closes it.
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("AnularTransferencias")
            Catch exSQL As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False

                End If
            End Try
            Return False
        Finally
            ' Closes the shared connection on every path, including the early Return in the
            ' rollback handler.
            ser.Cerrar(sqlc)

        End Try

    End Function

End Class
