' Rebuilds or adjusts the order's line grid (detVentas, shown in dgDetalle) from stored detail
' rows. Each row is loaded into the form's entry controls, and the form's own line routines are
' then called. CargarDetalle either reloads the lines of the order number in TextBox1, emptying
' detVentas first, or with tipo 1 processes the source rows referenced by TextBox5.Tag on top of
' the current lines, converting currency and optionally merging lines with the same barcode.
' EliminaDetalle walks the same source rows to subtract their quantities and amounts from matching
' grid lines, deleting lines that reach zero. Both methods end by restyling dgDetalle and either
' binding it to detVentas or unbinding it when no lines remain.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports Stock.Funciones
Imports Stock.BaseDeDatos 'Libreria de BD
Imports SenVentasOrdenes
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' A tipo of 0 reloads the order's lines from scratch; any other value keeps the current lines.
    ''' Only tipo 1 converts currency and merges, so a value such as 2 loads like 1 but skips those
    ''' steps.
    ''' </summary>
    Public Sub CargarDetalle(Optional ByVal tipo As Integer = 0)
        Dim dsDetalle As DataTable
        dsDetalle = Nothing
        If (tipo) = 0 Then
            ' The entry controls are cleared before the fetch, because every source row is staged
            ' through them.
            limpiarDetalle()

            ' Val returns 0 when TextBox1 holds no leading number, so the fetch then runs with
            ' order number 0.
            dsDetalle = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            ' Only a full reload empties detVentas; with tipo 1 the existing lines stay and are
            ' the ones the merge below searches.
            detVentas.Rows.Clear()
        Else
            dsDetalle = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)
        End If
        Dim tabladetalle As DataTable
        Dim cantidad, cantidadAcumulada, cantidadNueva, PrecioVentaBruto, Cotizacion, newCot, precioAcumulado, importelinea As Decimal
        ' tabladetalle refers to detVentas itself, not a copy, so the merge search sees the grid
        ' table as it stands when each source row is processed.
        tabladetalle = detVentas
        ' There is no Catch. An exception in the loop still runs the Finally block, which rebinds
        ' the grid, and then propagates, so cmdNuevo.Focus is skipped.
        Try
            Dim CantReg As Integer
            For CantReg = 0 To dsDetalle.Rows.Count - 1
                ' The current source row is copied into the entry controls, with codes kept in Tag
                ' and display values in Text.
                TextBox9.Tag = dsDetalle.Rows(CantReg).Item("CODPRODUCTO")
                TextBox9.Text = dsDetalle.Rows(CantReg).Item("CODIGOBARRA")
                TextBox10.Text = dsDetalle.Rows(CantReg).Item("DESPRODUCTO")
                TextBox10.Tag = dsDetalle.Rows(CantReg).Item("CODMONEDA")
                ClienteExento = dsDetalle.Rows(CantReg).Item("CLIENTEEXENTO")
                ' These two calls come only after the product code and currency code are in place
                ' on TextBox9.Tag and TextBox10.Tag.
                DecimalProducto()
                CotizacionMonedaProducto()

                TxtMoneda19.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("IVA"))) 'PorIva
                TxtMoneda20.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("COHEFICIENTE"))) 'Coheficiente

                cantidad = dsDetalle.Rows(CantReg).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(cantidad)

                PrecioVentaBruto = dsDetalle.Rows(CantReg).Item("PRECIOVENTABRUTO")

                TxtMoneda4.TextoSQL(PrecioVentaBruto)

                TxtMoneda18.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("COSTOULTIMO"))) 'Costoultimo
                TxtMoneda21.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("DESC"))) 'Descuento

                precioventalista = dsDetalle.Rows(CantReg).Item("PRECIOVENTALISTA")
                TxtMoneda31.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("COSTOPROMEDIO"))) 'costopromedio

                ' A quote in another currency has its line amount converted at the same rates as
                ' its unit price, before it is split into the totals.
                If tipo = 1 AndAlso Not dsDetalle.Rows(CantReg).Item("MONEDAPRESUPUESTO") = TextBox6.Tag Then
                    dsDetalle.Rows(CantReg).Item("IMPORTELINEA") = (CDec(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) * CDec(dsDetalle.Rows(CantReg).Item("COTIZACION"))) / CDec(TxtMoneda1.Text)
                End If

                ' A line counts as taxed only when the client is not exempt and its IVA is above
                ' zero; otherwise it counts as exempt. For example, a line of 110 with IVA 10
                ' gives taxed 110 and exempt 0, but the same line for an exempt client gives
                ' exempt 110.
                If Not ClienteExento = 1 Then
                    If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                        TxtMoneda5.Text = 0 'Total exenta 
                        TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                    Else
                        TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                        TxtMoneda6.Text = 0 'Total gravada
                    End If
                Else
                    TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                    TxtMoneda6.Text = 0 'Total gravada
                End If

                If tipo = 1 Then
                    ' With FlatCheckBox1 checked, a source line whose barcode is already in the
                    ' grid is folded into that grid line instead of being staged on its own.
                    If FlatCheckBox1.Checked Then
                        Dim cant2 As Integer
                        ' The search does not stop at the first match. If several grid lines share
                        ' the barcode, each match overwrites the controls, so the last match
                        ' decides the values.
                        For cant2 = 0 To tabladetalle.Rows.Count - 1
                            If tabladetalle.Rows(cant2).Item("CODIGOBARRA") = dsDetalle.Rows(CantReg).Item("CODIGOBARRA") Then
                                cantidadAcumulada = CDec(tabladetalle.Rows(cant2).Item("CANTIDAD"))
                                cantidadNueva = CDec(dsDetalle.Rows(CantReg).Item("CANTIDAD"))
                                If Not ClienteExento = 1 AndAlso dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                    ' The accumulated amount is read from the grid column the
                                    ' split rule above would use for this line.
                                    precioAcumulado = CDec(tabladetalle.Rows(cant2).Item("GRAVADA"))
                                Else
                                    precioAcumulado = CDec(tabladetalle.Rows(cant2).Item("EXENTA"))
                                End If
                                importelinea = CDec(dsDetalle.Rows(CantReg).Item("IMPORTELINEA"))
                                ' Quantities and amounts add up. A grid line of 3 units and 300
                                ' taxed, plus a source line of 2 units and 200, gives 5 units and
                                ' 500 taxed.
                                TxtMoneda3.TextoSQL(cantidadAcumulada + cantidadNueva)
                                ' cantidad takes the value back from the control's text after
                                ' TextoSQL has set it.
                                cantidad = TxtMoneda3.Text
                                If Not ClienteExento = 1 Then
                                    If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                        TxtMoneda5.Text = 0 'Total exenta 
                                        TxtMoneda6.TextoSQL(precioAcumulado + importelinea) 'Total gravada
                                    Else
                                        TxtMoneda5.TextoSQL(precioAcumulado + importelinea) 'Total exenta 
                                        TxtMoneda6.Text = 0 'Total gravada
                                    End If
                                Else
                                    TxtMoneda5.TextoSQL(precioAcumulado + importelinea) 'Total exenta 
                                    TxtMoneda6.Text = 0 'Total gravada
                                End If
                                ' EstadoDetalle is set to 2 and Linea to the matched line's
                                ' 1-based number (cant2 is 0-based), and both hold when
                                ' MakeDataSet runs.
                                EstadoDetalle = 2

                                Me.Linea = cant2 + 1
                            End If
                        Next
                    Else
                        ' Without merging, the exempt and taxed split is set again from the source
                        ' line amount, by the same rule as above.
                        If Not ClienteExento = 1 Then
                            If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                TxtMoneda5.Text = 0 'Total exenta 
                                TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                            Else
                                TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                                TxtMoneda6.Text = 0 'Total gravada
                            End If
                        Else
                            TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                            TxtMoneda6.Text = 0 'Total gravada
                        End If
                    End If

                    ' On an empty grid there is nothing to accumulate, so the split is reset to
                    ' this source line's own amount.
                    If detVentas.Rows.Count = 0 Then
                        If Not ClienteExento = 1 Then
                            If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                TxtMoneda5.Text = 0 'Total exenta 
                                TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                            Else
                                TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                                TxtMoneda6.Text = 0 'Total gravada
                            End If
                        Else
                            TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                            TxtMoneda6.Text = 0 'Total gravada
                        End If
                    End If
                    If Not dsDetalle.Rows(CantReg).Item("MONEDAPRESUPUESTO") = TextBox6.Tag Then
                        Cotizacion = TxtMoneda1.Text
                        ' Converts the stored unit price through its saved rate into the current
                        ' rate. For example, 10 * 7000 / 3500 = 20. A zero rate in TxtMoneda1
                        ' raises DivideByZeroException, and the Finally block still rebinds the
                        ' grid. IMPORTELINEA was converted the same way before the exempt and
                        ' taxed totals were set.
                        newCot = (CDec(dsDetalle.Rows(CantReg).Item("PRECIOVENTABRUTO")) * CDec(dsDetalle.Rows(CantReg).Item("COTIZACION"))) / Cotizacion
                        TxtMoneda4.TextoSQL(newCot)
                        ' The converted unit price is read back from TxtMoneda4 after TextoSQL has
                        ' set it.
                        PrecioVentaBruto = TxtMoneda4.Text
                    End If
                Else
                    If Not ClienteExento = 1 Then
                        If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                            TxtMoneda5.Text = 0 'Total exenta 
                            TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                        Else
                            TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                            TxtMoneda6.Text = 0 'Total gravada
                        End If
                    Else
                        TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                        TxtMoneda6.Text = 0 'Total gravada
                    End If
                End If

                ' MakeDataSet runs while the controls still hold this row's values, and
                ' limpiarDetalle runs before the next source row is staged.
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            ' The source rows are cleared even when the loop failed, provided the fetch returned a
            ' table.
            dsDetalle.Rows.Clear()
            MakeDataStyle()
            Dim oCell As DataGridCell

            Try
                ' When lines remain, the grid is bound and the cursor moves to the first column of
                ' the last line. DataGridCell takes the row first and then the column.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    oCell = New DataGridCell(detVentas.Rows.Count - 1, 0)
                    dgDetalle.CurrentCell = oCell
                Else
                    ' With no lines, the table styles are dropped and the grid is unbound, so no
                    ' empty styled table is shown.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Binding errors are shown to the user and not rethrown, so they cannot hide an
                ' exception from the loop.
                MsgBox(ex.ToString)
            End Try
        End Try

        ' Focus moves to cmdNuevo only when the loop finished without an exception.
        cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Stages source rows exactly as CargarDetalle does, but the merge branch subtracts quantities
    ''' and amounts from the matching grid line. With tipo 0, detVentas is emptied first, so there
    ''' is no grid line to subtract from when the loop starts.
    ''' </summary>
    Public Sub EliminaDetalle(Optional ByVal tipo As Integer = 0)
        Dim dsDetalle As DataTable
        dsDetalle = Nothing
        If (tipo) = 0 Then
            limpiarDetalle()
            dsDetalle = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            detVentas.Rows.Clear()
        Else
            dsDetalle = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)
        End If

        Dim tabladetalle As DataTable
        Dim cantidad, cantidadAcumulada, cantidadNueva, diferencia, PrecioVentaBruto, Cotizacion, newCot, precioAcumulado, importelinea As Decimal
        tabladetalle = detVentas
        Try
            Dim CantReg As Integer
            For CantReg = 0 To dsDetalle.Rows.Count - 1
                TextBox9.Tag = dsDetalle.Rows(CantReg).Item("CODPRODUCTO")
                TextBox9.Text = dsDetalle.Rows(CantReg).Item("CODIGOBARRA")
                TextBox10.Text = dsDetalle.Rows(CantReg).Item("DESPRODUCTO")
                TextBox10.Tag = dsDetalle.Rows(CantReg).Item("CODMONEDA")
                ClienteExento = dsDetalle.Rows(CantReg).Item("CLIENTEEXENTO")
                DecimalProducto()
                CotizacionMonedaProducto()

                TxtMoneda19.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("IVA"))) 'PorIva
                TxtMoneda20.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("COHEFICIENTE"))) 'Coheficiente

                cantidad = dsDetalle.Rows(CantReg).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(cantidad)

                PrecioVentaBruto = dsDetalle.Rows(CantReg).Item("PRECIOVENTABRUTO")

                TxtMoneda4.TextoSQL(PrecioVentaBruto)

                TxtMoneda18.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("COSTOULTIMO"))) 'Costoultimo
                TxtMoneda21.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("DESC"))) 'Descuento

                precioventalista = dsDetalle.Rows(CantReg).Item("PRECIOVENTALISTA")
                TxtMoneda31.TextoSQL(CDec(dsDetalle.Rows(CantReg).Item("COSTOPROMEDIO"))) 'costopromedio

                ' The line amount is converted at the same rates as in CargarDetalle, before the
                ' split and before the subtraction reads it.
                If tipo = 1 AndAlso Not dsDetalle.Rows(CantReg).Item("MONEDAPRESUPUESTO") = TextBox6.Tag Then
                    dsDetalle.Rows(CantReg).Item("IMPORTELINEA") = (CDec(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) * CDec(dsDetalle.Rows(CantReg).Item("COTIZACION"))) / CDec(TxtMoneda1.Text)
                End If

                If Not ClienteExento = 1 Then
                    If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                        TxtMoneda5.Text = 0 'Total exenta 
                        TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                    Else
                        TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                        TxtMoneda6.Text = 0 'Total gravada
                    End If
                Else
                    TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                    TxtMoneda6.Text = 0 'Total gravada
                End If

                If tipo = 1 Then
                    If FlatCheckBox1.Checked Then
                        Dim cant2, nroLinea As Integer
                        For cant2 = 0 To tabladetalle.Rows.Count - 1
                            ' Grid lines are matched to the source line by barcode alone.
                            If tabladetalle.Rows(cant2).Item("CODIGOBARRA") = dsDetalle.Rows(CantReg).Item("CODIGOBARRA") Then
                                cantidadAcumulada = CDec(tabladetalle.Rows(cant2).Item("CANTIDAD"))
                                cantidadNueva = CDec(dsDetalle.Rows(CantReg).Item("CANTIDAD"))
                                If Not ClienteExento = 1 AndAlso dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                    precioAcumulado = CDec(tabladetalle.Rows(cant2).Item("GRAVADA"))
                                Else
                                    precioAcumulado = CDec(tabladetalle.Rows(cant2).Item("EXENTA"))
                                End If
                                importelinea = CDec(dsDetalle.Rows(CantReg).Item("IMPORTELINEA"))
                                cantidadAcumulada = CDec(detVentas.Rows(cant2).Item("CANTIDAD"))
                                cantidadNueva = CDec(dsDetalle.Rows(CantReg).Item("CANTIDAD"))
                                ' A source quantity above the grid quantity is capped at the grid
                                ' quantity, so the whole line is removed.
                                If cantidadNueva > cantidadAcumulada Then cantidadNueva = cantidadAcumulada
                                ' The remainder is the grid quantity minus the source quantity. A
                                ' grid line of 5 and a source line of 3 leave 2 in TxtMoneda3. A
                                ' source line of 5, or of 7 capped to 5, leaves 0, and the grid
                                ' line is deleted.
                                If cantidadAcumulada >= cantidadNueva Then
                                    diferencia = cantidadAcumulada - cantidadNueva
                                    If diferencia = 0 Then
                                        ' After the delete, the Lin column is renumbered from 1
                                        ' over the remaining rows, so line numbers stay
                                        ' consecutive.
                                        detVentas.Rows(cant2).Delete()
                                        For nroLinea = 0 To detVentas.Rows.Count - 1
                                            detVentas.Rows(nroLinea).Item("Lin") = nroLinea + 1
                                        Next
                                        ' The barcode search ends here. Its upper bound was fixed
                                        ' before the delete and no longer fits the table.
                                        Exit For
                                    End If
                                    TxtMoneda3.TextoSQL(diferencia)
                                End If
                                If Not ClienteExento = 1 Then
                                    If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                        TxtMoneda5.Text = 0 'Total exenta 
                                        ' The amount shrinks the same way as the quantity. An
                                        ' accumulated 500 minus a source line amount of 200 gives
                                        ' 300.
                                        TxtMoneda6.TextoSQL(precioAcumulado - importelinea) 'Total gravada
                                    Else
                                        TxtMoneda5.TextoSQL(precioAcumulado - importelinea) 'Total exenta 
                                        TxtMoneda6.Text = 0 'Total gravada
                                    End If
                                Else
                                    TxtMoneda5.TextoSQL(precioAcumulado - importelinea) 'Total exenta 
                                    TxtMoneda6.Text = 0 'Total gravada
                                End If
                                EstadoDetalle = 2

                                ' Linea is the 1-based number of the grid line being reduced.
                                Me.Linea = cant2 + 1
                            End If
                        Next
                    Else
                        If Not ClienteExento = 1 Then
                            If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                TxtMoneda5.Text = 0 'Total exenta 
                                TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                            Else
                                TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                                TxtMoneda6.Text = 0 'Total gravada
                            End If
                        Else
                            TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                            TxtMoneda6.Text = 0 'Total gravada
                        End If
                    End If

                    If detVentas.Rows.Count = 0 Then
                        If Not ClienteExento = 1 Then
                            If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                                TxtMoneda5.Text = 0 'Total exenta 
                                TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                            Else
                                TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                                TxtMoneda6.Text = 0 'Total gravada
                            End If
                        Else
                            TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                            TxtMoneda6.Text = 0 'Total gravada
                        End If
                    End If
                    If Not dsDetalle.Rows(CantReg).Item("MONEDAPRESUPUESTO") = TextBox6.Tag Then
                        Cotizacion = TxtMoneda1.Text
                        newCot = (CDec(dsDetalle.Rows(CantReg).Item("PRECIOVENTABRUTO")) * CDec(dsDetalle.Rows(CantReg).Item("COTIZACION"))) / Cotizacion
                        TxtMoneda4.TextoSQL(newCot)
                        PrecioVentaBruto = TxtMoneda4.Text
                    End If
                Else
                    If Not ClienteExento = 1 Then
                        If dsDetalle.Rows(CantReg).Item("iva") > 0 Then
                            TxtMoneda5.Text = 0 'Total exenta 
                            TxtMoneda6.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total gravada
                        Else
                            TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                            TxtMoneda6.Text = 0 'Total gravada
                        End If
                    Else
                        TxtMoneda5.TextoSQL(dsDetalle.Rows(CantReg).Item("IMPORTELINEA")) 'Total exenta 
                        TxtMoneda6.Text = 0 'Total gravada
                    End If
                End If

                ' MakeDataSet runs only when lines remain and EstadoDetalle is 2. Both operands
                ' are evaluated, because And does not short-circuit.
                If detVentas.Rows.Count > 0 And EstadoDetalle = 2 Then MakeDataSet()
                ' The controls are cleared whether or not MakeDataSet ran, so nothing from this
                ' row carries into the next one.
                limpiarDetalle()
            Next
        Finally
            ' Cleanup and grid binding follow the same rules as at the end of CargarDetalle. The
            ' focus step is not repeated.
            dsDetalle.Rows.Clear()
            MakeDataStyle()
            Dim oCell As DataGridCell

            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    oCell = New DataGridCell(detVentas.Rows.Count - 1, 0)
                    dgDetalle.CurrentCell = oCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' detVentas is replaced by the table that LineasVentaOrden returns, and the detail methods
    ''' above fill that table.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = LineasVentaOrden()
    End Sub


End Class
End Namespace
