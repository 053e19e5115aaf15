' Records transferred stock as new entry lines of an open hen-production batch in a single
' database transaction, then recalculates the batch's current cost and quantities. The shared
' connection, transaction and command are opened and bound first, then reused for every insert and
' update, and the connection is closed in Finally. The batch's stored totals are read before any
' row is inserted, so the cost formulas use the values from before this transfer. Any exception
' rolls back everything written so far and returns False.
Imports Funcion.Funcion
Partial Public Class TransferenciasProduccion

#Region "PRODUCCION"

    Public Function ActualizarEntradaIncialGallina(codTransferencias As Long, codMoneda As Long, codUsuario As Long,
                                                   codEmpresa As Long, SucursalOrigen As Integer, SucursalDestino As Integer,
                                                   fecha As String, cotizacion1 As String, cotizacion2 As String, detalles As DataTable,
                                                   actualizarProduccionEntradaInicialPollito As Boolean, CODPOLLITO As Long, CODPOLLO As Long, CodLote As String) As Boolean
        Dim CodProdGallina As Long, CodProdGallinaDet As Long, CodMonedaGallina As Long, CantMasAct As Decimal, CantFecha As Decimal,
            CProm As Decimal, CostPromNuevo As Decimal, CostoActual As Decimal, CantCompradaActual As Decimal,
            CostoMercaderias As Decimal, CostoPromActualNuevo As Decimal, CantComprada2 As Decimal, CotizacionGallina As Decimal
        Dim fila As Integer
        Dim CantFechaStr As String
        Dim CantPromStr As String
        Dim CostoPromActualNuevoStr As String
        Dim CostoInicialStr As String = "0"

        ' The transaction must be attached to the command before any ExecuteNonQuery, or the
        ' inserts and updates would run outside it and could not be rolled back together.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaEntradaInicialGallina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            ' When the flag is False nothing is written, and the empty transaction is committed
            ' with a result of True.
            If actualizarProduccionEntradaInicialPollito = True Then

                If CodLote <> "NULL" Then
                    ' Parsing with the invariant culture makes a non-numeric lot throw, which ends
                    ' in rollback and False.
                    Dim CodLoteNum As Long = Long.Parse(CodLote, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)
                    ' The filter picks the open batch (FECHAFIN IS NULL) of the destination branch
                    ' for this lot, or the batch with no lot when CodLote is the text "NULL".
                    CodProdGallina = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL  AND CODSUCLOTE = " & CodLoteNum.ToString(Globalization.CultureInfo.InvariantCulture) & " AND CODSUCURSAL", SucursalDestino, codEmpresa)
                Else
                    CodProdGallina = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", SucursalDestino, codEmpresa)
                End If

                CodProdGallinaDet = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & CodProdGallina & " ---", CodProdGallina, codEmpresa)

                CodMonedaGallina = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProdGallina, codEmpresa)
                CostoActual = funcion.Descripcion_Tabla("''), (COSTOACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProdGallina, codEmpresa)
                ' This total of quantity times cost leaves out the two product codes passed in,
                ' and is used only by the cost formula for a batch that already holds stock.
                CostoMercaderias = funcion.Descripcion_Tabla_Decimal("SUM(CANTIDAD * COSTO)", "PRODUCCIONGALLINADETALLE", "CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ") AND CODPRODUCCION", CodProdGallina)
                CantCompradaActual = funcion.Descripcion_Tabla("''), (CANTIDADCOMPRADA", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProdGallina, codEmpresa)
                CantMasAct = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProdGallina, codEmpresa)

                ' The batch totals use the sum of every row's quantity, and the loop below inserts
                ' every row.
                CantComprada2 = 0
                For Each filaDet As DataRow In detalles.Rows
                    CantComprada2 += filaDet.Item("Cantidad")
                Next
                ' Each Round/Replace sequence turns a comma-decimal string into a SQL literal, for
                ' example "12,5" becomes "12.5".
                Dim CantComprada2Str = System.Math.Round(CantComprada2, 5).ToString
                CantComprada2Str = CantComprada2Str.Replace(".", "")
                CantComprada2Str = CantComprada2Str.Replace(",", ".")

                ' CantFecha is the batch quantity after the transfer, for example 40 on hand plus
                ' 60 transferred gives 100. A negative current quantity leaves it at zero.
                If CantMasAct = 0 Then
                    CantFecha = CantComprada2
                ElseIf CantMasAct > 0 Then
                    CantFecha = CantMasAct + CantComprada2
                End If

                CantFechaStr = System.Math.Round(CantFecha, 5).ToString
                CantFechaStr = CantFechaStr.Replace(".", "")
                CantFechaStr = CantFechaStr.Replace(",", ".")

                ' These parameters are set once and stay on the command for every insert in the
                ' loop below.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@fecha", fecha)
                cmd.Parameters.AddWithValue("@cotizacion1", If(cotizacion1 = "NULL", CObj(DBNull.Value), cotizacion1))
                cmd.Parameters.AddWithValue("@cotizacion2", If(cotizacion2 = "NULL", CObj(DBNull.Value), cotizacion2))

                ' Every inserted line gets the CODPOLLO product code and the same CantFechaStr,
                ' while its quantity and cost come from its own row.
                For fila = 0 To detalles.Rows.Count - 1
                    CProm = detalles.Rows(fila).Item("Cantidad")

                    CantPromStr = System.Math.Round(CProm, 5).ToString
                    CantPromStr = CantPromStr.Replace(".", "")
                    CantPromStr = CantPromStr.Replace(",", ".")

                    CostPromNuevo = detalles.Rows(fila).Item("CostoPromedio")
                    CostoInicialStr = System.Math.Round(CostPromNuevo, 5).ToString
                    CostoInicialStr = CostoInicialStr.Replace(".", "")
                    CostoInicialStr = CostoInicialStr.Replace(",", ".")

                    sql = ""
                    sql = "  INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
                        "     CODTRANSFERENCIA, CODAJUSTE, " & vbNewLine &
                        "     FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbNewLine &
                        "  VALUES(" & CodProdGallina & ", " & CodProdGallinaDet & ", NULL, " & codTransferencias & ", NULL, " & vbNewLine &
                        "     @fecha, " & CantPromStr & ", " & CostoInicialStr & ", " & vbNewLine &
                        "     " & codMoneda & ", @cotizacion1, @cotizacion2," &
                        "      " & CODPOLLO & ", " & CantFechaStr & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    ' The line number goes up after each insert, so each row gets the next number
                    ' after the one read from the detail table.
                    If fila < detalles.Rows.Count Then
                        CodProdGallinaDet = CodProdGallinaDet + 1
                    End If
                Next

                ' After the loop, CostPromNuevo holds only the last row's average cost. When the
                ' currencies differ, it is converted with the batch's stored rate, for example 10
                ' * 6 / 3 = 20.
                If codMoneda <> CodMonedaGallina Then
                    CotizacionGallina = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", CodProdGallina, codEmpresa)
                    CostPromNuevo = CostPromNuevo * Decimal.Parse(cotizacion1, Globalization.CultureInfo.InvariantCulture) / CotizacionGallina
                    CostoInicialStr = System.Math.Round(CostPromNuevo, 5).ToString
                    CostoInicialStr = CostoInicialStr.Replace(".", "")
                    CostoInicialStr = CostoInicialStr.Replace(",", ".")
                End If

                ' With no stock on hand, the new cost is the last row's cost plus the stored cost
                ' spread over the transferred total, for example 5 + 100 / 20 = 10. A zero total
                ' throws here and leads to a rollback.
                If CantMasAct = 0 Then
                    CostoPromActualNuevo = CostPromNuevo + (CostoActual / CantComprada2)
                ElseIf CantMasAct > 0 Then
                    ' The added term equals CostoMercaderias * (1/new - 1/old), which re-spreads
                    ' the merchandise cost over the larger purchased quantity. For example, 50 +
                    ' 1000 * (20 - 50) / (20 * 50) = 20. A zero purchased quantity throws.
                    Dim CantCompradaNueva As Decimal = CantCompradaActual + CantComprada2
                    CostoPromActualNuevo = CostoActual + (CostoMercaderias * ((CantCompradaActual - CantCompradaNueva) / (CantCompradaActual * CantCompradaNueva)))
                End If

                CostoPromActualNuevoStr = System.Math.Round(CostoPromActualNuevo, 5).ToString
                CostoPromActualNuevoStr = CostoPromActualNuevoStr.Replace(".", "")
                CostoPromActualNuevoStr = CostoPromActualNuevoStr.Replace(",", ".")
                sql = ""

                If CodLote <> "NULL" Then

                    ' For an empty batch the quantities are overwritten with the transferred
                    ' total, and earlier transfer lines outside the two codes get that total as
                    ' CANTIDADFECHA. Otherwise the total is added to the stored quantities.
                    If CantMasAct = 0 Then

                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & CostoPromActualNuevoStr & " ,COSTOINICIAL = " & CostoInicialStr & vbNewLine &
                              " ,CANTIDADCOMPRADA = " & CantComprada2Str & vbNewLine &
                              " ,CANTIDADACTUAL = " & CantComprada2Str & vbNewLine &
                              " WHERE CODPRODUCCION = " & CodProdGallina & vbNewLine &
                              " " & vbNewLine &
                              " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoPromActualNuevoStr & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE = @CodLote AND CODSUCURSAL = " & SucursalDestino & vbNewLine &
                              " " & vbNewLine &
                              " UPDATE PRODUCCIONGALLINADETALLE SET CANTIDADFECHA = " & CantComprada2Str & " WHERE CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO NOT IN (" & CODPOLLITO & "," & CODPOLLO & ")" & vbNewLine &
                              " AND CODPRODUCCION = " & CodProdGallina
                    ElseIf CantMasAct > 0 Then
                        sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & CostoPromActualNuevoStr & " ,COSTOINICIAL = " & CostoInicialStr & vbNewLine &
                              " ,CANTIDADCOMPRADA = CANTIDADCOMPRADA + " & CantComprada2Str & vbNewLine &
                              " ,CANTIDADACTUAL = CANTIDADACTUAL + " & CantComprada2Str & vbNewLine &
                              " WHERE CODPRODUCCION = " & CodProdGallina & vbNewLine &
                              " " & vbNewLine &
                              " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoPromActualNuevoStr & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE = @CodLote AND CODSUCURSAL = " & SucursalDestino

                    End If

                Else
                    ' Without a lot, only the cost changes, and the batch quantities stay
                    ' unchanged.
                    sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = " & CostoPromActualNuevoStr & " WHERE CODPRODUCCION = " & CodProdGallina & vbNewLine &
                          " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & CostoPromActualNuevoStr & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If
                ' Clearing first drops the insert parameters. @CodLote is added even when the
                ' lot-less statements do not reference it.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodLote", CodLote)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Any failure is shown to the user before the rollback runs.
            MsgBox(ex.ToString)
            'Retornando el valor a False en caso de que exista un error en la transacción y efectuando el rollback de todo
            Try
                ' The rollback uses the transaction's savepoint name, so everything written by
                ' this call is undone. The method returns False whether or not the rollback
                ' succeeds.
                myTrans.Rollback("ActualizaEntradaInicialGallina")
            Catch exRoll As SqlClient.SqlException
                MsgBox(exRoll.ToString)
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally runs after Commit and after Rollback, so the parameters are cleared and the
            ' connection is closed on both paths.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

    End Function

#End Region

End Class
