' Loads three kinds of replenishment detail into the form's grids: a branch's sales for one day,
' and positive and negative replenishment lists for a date range. Each loader clears its backing
' table, fetches a DataTable and, for every row, writes the row's values into the entry controls
' (TextBox6, TextBox7, the TxtMoneda boxes and others). It then calls its MakeDataSet routine and
' calls LimpiarDetalle to clear those controls. The controls therefore carry one row at a time
' into that call, so each must be filled before the call and cleared after it. In every case the
' Finally block styles and binds the grid, even if the loop fails.
Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds detReposicion from the day's sales for the branch in SucCodigo on the date in Fecha1.
    ''' A product already in the table is added onto its existing row's figures instead of being
    ''' treated separately.
    ''' </summary>
    Public Sub CargaVentas()
        ' Clears the table first so rows from an earlier load are not mixed with this date's
        ' sales.
        detReposicion.Rows.Clear()

        Dim TblVentas As DataTable = JalvoTec.VentasDia(Fecha1.FechaCadena, SucCodigo)

        Call LimpiarDetalle()
        Existencia = 0

        Dim Suma As Decimal
        Dim I As Integer
        Dim J As Long
        Dim E, M As Exception
        Dim dgci As DataGridCell
        Dim Naux As Integer

        Try
            For I = 0 To TblVentas.Rows.Count - 1
                TextBox6.Tag = TblVentas.Rows(I).Item("CODPRODUCTO")
                TextBox6.Text = TblVentas.Rows(I).Item("CODIGO")
                TextBox7.Text = TblVentas.Rows(I).Item("DESCRIPCION")
                TextBox7.Tag = TblVentas.Rows(I).Item("CODMONEDA")
                Fecha3.Text = TblVentas.Rows(I).Item("VENCIMIENTO")
                TextBox36.Text = TblVentas.Rows(I).Item("LOTE")
                ' Runs once the product and currency are in the controls and before any amounts
                ' are written.
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()
                _Elim = TblVentas.Rows(I).Item("ELIMINAR")
                TxtMoneda3.Text = CDec(TblVentas.Rows(I).Item("CANTIDAD"))
                TxtMoneda4.Text = CDec(TblVentas.Rows(I).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(TblVentas.Rows(I).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(TblVentas.Rows(I).Item("COSTOPROMEDIO"))
                ' Line amount is quantity times last cost, rounded to Candecimales places; for
                ' example, 3 × 12.344 with 2 decimals gives 37.03.
                TxtMoneda5.Text = Math.Round(CDec(TblVentas.Rows(I).Item("CANTIDAD")) * CDec(TblVentas.Rows(I).Item("COSTOULTIMO")), Candecimales)
                TxtMoneda7.Text = CDec(TblVentas.Rows(I).Item("VENTAS"))
                TxtMoneda10.Text = CDec(TblVentas.Rows(I).Item("TRANSFERENCIA"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                ' Stock comes from the per-expiry table when MANEJAVENC is 1 and from the
                ' per-branch table otherwise. Both sums are rounded to whole units, and ISNULL
                ' makes them 0 when the product has no rows.
                If funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag) = 1 Then
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & SucCodigo & " ")
                Else
                    Existencia = funcion.ExecuteScalar("SELECT ISNULL(ROUND(SUM(CANTIDAD),0),0) AS CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & SucCodigo & " ")

                End If

                ' Removes the ",00000" suffix from the scalar's text, so "15,00000" becomes "15".
                Existencia = Existencia.Replace(",00000", "")

                ' Kept in manejavenc because it decides the matching key in the loop below.
                manejavenc = funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag)

                ' J runs from 1, so rows are read at J - 1. The scan acts only while EstadoDetalle
                ' is 0, and the first match sets it to 2, so later rows are not compared.
                For J = 1 To detReposicion.Rows.Count
                    If EstadoDetalle = 0 Then
                        ' Products with expiry tracking match on code, expiry date and lot; the
                        ' others match on code alone.
                        If manejavenc = 1 Then
                            If (detReposicion.Rows(J - 1)("CODIGO") = TextBox6.Text) And (detReposicion.Rows(J - 1)("VENCIMIENTO") = Fecha3.Text) And (detReposicion.Rows(J - 1)("LOTE") = TextBox36.Text) Then
                                EstadoDetalle = 2
                                ' Adds the existing row's values onto the incoming ones through
                                ' Val. For example, an existing quantity of 5 plus 3 incoming
                                ' leaves 8 in TxtMoneda3, and sales and transfers are summed the
                                ' same way. Linea records the 1-based matching row.
                                Suma = CDec(Val(detReposicion.Rows(J - 1)("CANTIDAD")) + Val(TxtMoneda3.Text))
                                TxtMoneda3.Text = Suma
                                TxtMoneda7.Text = Val(detReposicion.Rows(J - 1)("VENTADIA")) + Val(TxtMoneda7.Text)
                                TxtMoneda10.Text = Val(detReposicion.Rows(J - 1)("TRANSFERENCIAS")) + Val(TxtMoneda10.Text)
                                Try
                                    Linea = J
                                Catch E
                                    MsgBox(E.ToString)
                                End Try
                            End If
                        Else
                            If detReposicion.Rows(J - 1)("CODIGO") = TextBox6.Text Then
                                EstadoDetalle = 2
                                Suma = CDec(Val(detReposicion.Rows(J - 1)("CANTIDAD")) + Val(TxtMoneda3.Text))
                                TxtMoneda3.Text = Suma
                                TxtMoneda7.Text = Val(detReposicion.Rows(J - 1)("VENTADIA")) + Val(TxtMoneda7.Text)
                                TxtMoneda10.Text = Val(detReposicion.Rows(J - 1)("TRANSFERENCIAS")) + Val(TxtMoneda10.Text)
                                Try
                                    Linea = J
                                Catch M
                                    MsgBox(M.ToString)
                                End Try
                            End If
                        End If
                    End If
                Next
                ' Linea is set to 1 if it is still 0 at this point, before
                ' MakeDataSet_VentaTransferencia runs.
                If Linea = 0 Then Linea = 1
                Call MakeDataSet_VentaTransferencia()
                Call LimpiarDetalle()

            Next

        Finally
            Call MakeDataStyle()
            dgDetalle.DataSource = detReposicion

            ' The cursor goes to the first column of the last row. When the table is empty, the
            ' grid's styles are dropped and it is unbound.
            If detReposicion.Rows.Count <> 0 Then
                Naux = detReposicion.Rows.Count - 1
                dgci = New DataGridCell(Naux, 0)
                dgDetalle.CurrentCell = dgci
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End Try

        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Fills detReposicionPos from the positive replenishment query for the range Fecha2 to Fecha4,
    ''' filtered by TextBox10 and condicionesVentas, and shows it in dgDetalle.
    ''' </summary>
    Sub CargarReposicionPositivo()


        detReposicionPos.Rows.Clear()

        Dim tblReposicionPositivo As DataTable = JalvoTec.ReposicionPositivo(Fecha2.FechaCadena, Fecha4.FechaCadena, TextBox10.Text.Trim, condicionesVentas)

        Call LimpiarDetalle()
        Existencia = 0

        Dim I As Integer
        Dim BDGC As DataGridCell
        Dim Naux As Integer

        Try

            For I = 0 To tblReposicionPositivo.Rows.Count - 1
                TextBox6.Tag = tblReposicionPositivo.Rows(I).Item("CODPRODUCTO")
                TextBox6.Text = tblReposicionPositivo.Rows(I).Item("CODIGOBARRA")
                TextBox7.Text = tblReposicionPositivo.Rows(I).Item("PRODUCTO")
                ' Stock days pass through TxtMoneda11 and TextoSQL before being stored in
                ' _stockDias, so _stockDias holds the normalized text.
                TxtMoneda11.Text = CDec(tblReposicionPositivo.Rows(I).Item("STOCKDIAS"))
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                _stockDias = TxtMoneda11.Text
                ' Here stock comes straight from the query row instead of a separate lookup, but
                ' it gets the same ",00000" trimming.
                Existencia = tblReposicionPositivo.Rows(I).Item("STOCK")
                Existencia = Existencia.Replace(",00000", "")
                _Elim = tblReposicionPositivo.Rows(I).Item("ELIMINAR")
                TxtMoneda13.Text = Existencia
                ' Purchase quantity is passed through funcion.Ajuste with 0, and a result of 0
                ' becomes 1. For example, a row with quantity 0 and last cost 10 gives an amount
                ' of 10.
                TxtMoneda3.Text = funcion.Ajuste(CDec(tblReposicionPositivo.Rows(I).Item("CANTIDADCOMPRA")), 0)

                If CDbl(TxtMoneda3.Text) = 0 Then
                    TxtMoneda3.Text = 1
                End If
                TxtMoneda4.Text = CDec(tblReposicionPositivo.Rows(I).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(tblReposicionPositivo.Rows(I).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(tblReposicionPositivo.Rows(I).Item("COSTOPROMEDIO"))
                TxtMoneda5.Text = Math.Round((CDbl(TxtMoneda3.Text) * CDec(tblReposicionPositivo.Rows(I).Item("COSTOULTIMO"))), Candecimales)
                TxtMoneda7.Text = CDec(tblReposicionPositivo.Rows(I).Item("CANTIDADNETA"))
                TxtMoneda10.Text = CDec(tblReposicionPositivo.Rows(I).Item("PROMEDIOVTA"))
                ' TextBox14 receives the row's MANEJAVENC value for the row being built.
                TextBox14.Text = CDec(tblReposicionPositivo.Rows(I).Item("MANEJAVENC"))

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                Call MakeDataSetPositivo()
                Call LimpiarDetalle()


            Next

        Finally
            ' Positive styling runs in the Finally block, so it happens even when the loop throws.
            ' The result is bound to dgDetalle, the same grid CargaVentas uses.
            Call MakeDataStylePositivo()

            dgDetalle.DataSource = detReposicionPos

            If detReposicionPos.Rows.Count <> 0 Then
                Naux = detReposicionPos.Rows.Count - 1
                BDGC = New DataGridCell(Naux, 0)
                dgDetalle.CurrentCell = BDGC
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End Try

        TextBox6.Focus()


    End Sub

#Region "Grilla Ventas Minimarket"

    ''' <summary>
    ''' Fills detReposicionNeg from the negative replenishment query, with the same range and
    ''' filters as the positive list, and shows it in dgNegativo.
    ''' </summary>
    Sub CargarReposicionNegativo()

        Dim StockDias As Integer

        ' Converts the days threshold typed in TextBox11 to Integer. This happens before the Try,
        ' so text that cannot be converted stops the method before any grid rebinding.
        StockDias = TextBox11.Text.Trim
        detReposicionNeg.Rows.Clear()

        Dim tblReposicionNegativo As DataTable = JalvoTec.ReposicionNegativo(Fecha2.FechaCadena, Fecha4.FechaCadena, TextBox10.Text.Trim, condicionesVentas)

        Call LimpiarDetalle()
        Existencia = 0

        Dim I As Integer
        Dim BDGC As DataGridCell
        Dim Naux As Integer

        Try

            For I = 0 To tblReposicionNegativo.Rows.Count - 1
                TextBox6.Tag = tblReposicionNegativo.Rows(I).Item("CODPRODUCTO")
                TextBox6.Text = tblReposicionNegativo.Rows(I).Item("CODIGOBARRA")
                TextBox7.Text = tblReposicionNegativo.Rows(I).Item("PRODUCTO")


                TxtMoneda3.Text = CDec(tblReposicionNegativo.Rows(I).Item("STOCKDIAS"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                _stockDias = TxtMoneda3.Text

                ' Flags a row for removal when its stock days exceed the threshold; with a
                ' threshold of 30, a row with 45 days gets _Elim True.
                If _stockDias > StockDias Then
                    _Elim = True
                Else
                    _Elim = False
                End If

                ' TxtMoneda3 held the stock days only briefly and is cleared before it takes the
                ' purchase quantity.
                TxtMoneda3.Text = ""

                Existencia = tblReposicionNegativo.Rows(I).Item("STOCK")
                Existencia = Existencia.Replace(",00000", "")
                TxtMoneda3.Text = funcion.Ajuste(CDec(tblReposicionNegativo.Rows(I).Item("CANTIDADCOMPRA")), 0)

                ' A zero quantity becomes 1 and any other value has its sign flipped, so -4
                ' becomes 4 and 4 becomes -4. The amount below uses this signed value.
                If CDbl(TxtMoneda3.Text) = 0 Then
                    TxtMoneda3.Text = 1
                Else
                    TxtMoneda3.Text = CDbl(TxtMoneda3.Text) * -1
                End If

                TxtMoneda4.Text = CDec(tblReposicionNegativo.Rows(I).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(tblReposicionNegativo.Rows(I).Item("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(tblReposicionNegativo.Rows(I).Item("COSTOPROMEDIO"))
                TxtMoneda5.Text = Math.Round((CDbl(TxtMoneda3.Text) * CDec(tblReposicionNegativo.Rows(I).Item("COSTOULTIMO"))), Candecimales)
                TxtMoneda7.Text = CDec(tblReposicionNegativo.Rows(I).Item("CANTIDADNETA"))
                TxtMoneda10.Text = CDec(tblReposicionNegativo.Rows(I).Item("PROMEDIOVTA"))
                TextBox14.Text = CDec(tblReposicionNegativo.Rows(I).Item("MANEJAVENC"))

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                TxtMoneda10.TextoSQL(TxtMoneda10.Text)

                Call MakeDataSetNegativo()
                Call LimpiarDetalle()
            Next

        Finally
            ' Negative rows use their own style and grid, dgNegativo, so the sales or positive
            ' view in dgDetalle is left unchanged.
            Call MakeDataStyleNegativo()

            dgNegativo.DataSource = detReposicionNeg

            If detReposicionNeg.Rows.Count <> 0 Then
                Naux = detReposicionNeg.Rows.Count - 1
                BDGC = New DataGridCell(Naux, 0)
                dgNegativo.CurrentCell = BDGC
            Else
                dgNegativo.TableStyles.Clear()
                dgNegativo.DataSource = Nothing
            End If

        End Try

    End Sub
#End Region

End Class
End Namespace
