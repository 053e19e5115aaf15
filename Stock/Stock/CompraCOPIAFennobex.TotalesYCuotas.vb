' Handles the purchase form's money side: the exchange rate for the purchase date, totals from the
' line-item table, and the installment table shown in DgCuotas. Installments can be typed one at a
' time or generated in bulk. Both paths push each row through MakeDataSetPaganza, which reads the
' shared inputs TxtMoneda16 (number), TxtMoneda13 (amount) and TextBox25 (due date).
' EstadoDetalle2 and Linea_2 switch it between appending a row and overwriting one. GeneraCuotas
' and MakeTotalesPaganzas check the installment sum against the net total that MakeTotales writes
' into TxtMoneda12, so MakeTotales must run before either. The file also covers enabling or
' disabling header controls, searching saved purchases, and printing the voucher.
#Region "Imports"
Imports Funcion.BD
Imports System.Data.SqlClient
#End Region

#Region "Namespace Stock"
Namespace Stock
    Partial Public Class CompraCOPIAFennobex
#Region "Funciones de la clase Compra"

        ''' <summary>
        ''' Loads the rates for the currency held in TextBox6.Tag on the date in Fecha1 and fills
        ''' TxtMoneda1 and TxtMoneda2 with the selling rates. Any exception clears both boxes and
        ''' shows its message; the Finally block then stays silent so the user gets one popup.
        ''' </summary>
        Private Sub MonedaCotizacion()
            Dim huboError As Boolean = False

            Try
                Dim DatasetCotizacion As New DataSet

                ' The rates are expected in the dataset's table named "Table", with one column per
                ' rate type that the bindings below refer to.
                DatasetCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
                TxtMoneda1.DataBindings.Clear()
                TxtMoneda2.DataBindings.Clear()

                rbCotizacion2Venta.DataBindings.Clear()
                rbCotizacion1Compra.DataBindings.Clear()
                rbCotizacion1Venta.DataBindings.Clear()
                rbCotizacion2Compra.DataBindings.Clear()
                ' Each radio button keeps its rate in Tag, so the rate it stands for can be read
                ' back from that button.
                rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", DatasetCotizacion, "Table.Cotizacion1Venta"))
                rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", DatasetCotizacion, "Table.Cotizacion1Compra"))
                rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", DatasetCotizacion, "Table.Cotizacion2Venta"))
                rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", DatasetCotizacion, "Table.Cotizacion2Compra"))
                ' The selling rates are the default, so those buttons are checked and their Tag
                ' values are copied into the visible boxes. If the lookup returned no row, the
                ' Tags stay empty and the Finally block asks for a rate.
                rbCotizacion1Venta.Checked = True
                TxtMoneda1.Text = rbCotizacion1Venta.Tag
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                rbCotizacion2Venta.Checked = True
                TxtMoneda2.Text = rbCotizacion2Venta.Tag
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            Catch ex As Exception
                ' The flag keeps the Finally block from showing a second message for the same
                ' failure.
                huboError = True
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
                Mensaje("Error al obtener la cotización: " & ex.Message, WinPopup1)
            Finally
                ' When the lookup above threw, the Catch has already shown the error. Otherwise an
                ' empty rate shows this message.
                If Not huboError And (TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0) Then
                    Mensaje(("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una"), WinPopup1)
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Fills TxtMoneda15 with the first selling rate for the product currency in TextBox10.Tag
        ''' on the Fecha1 date, then formats it through TextoSQL.
        ''' </summary>
        Private Sub CotizacionMonedaProducto()
            Dim DatasetCotizacion As New DataSet

            ' Unlike MonedaCotizacion, there is no Try here, so a failed lookup goes straight to
            ' the caller.
            DatasetCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

            TxtMoneda15.DataBindings.Clear()
            TxtMoneda15.DataBindings.Add(New Binding("Text", DatasetCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda15.DataBindings.Clear()
            TxtMoneda15.TextoSQL(TxtMoneda15.Text)

        End Sub

        ''' <summary>
        ''' Adds up the detCompra line items and writes discount, exempt, taxed, overall, quantity,
        ''' VAT and net totals into the TxtMoneda boxes. Every row must hold a numeric value in
        ''' Exenta, Gravada, Iva, Descuento and cantidad, or the Decimal conversion throws. Example
        ''' with two rows, Exenta 100/0, Gravada 0/220, Iva 0/20, Descuento 5/0: overall 320, VAT
        ''' 20, taxed net of VAT 200, net total 315.
        ''' </summary>
        Private Sub MakeTotales()
            Dim dblExenta As Decimal
            Dim dblGravada As Decimal
            Dim aux As Decimal
            Dim dblIva As Decimal
            Dim dblDesc As Decimal
            Dim dblGravadaNeta As Decimal
            Dim columnname As String
            Dim lineas As Integer
            Dim i As Integer
            Dim tmp As Decimal
            Dim dblCantidad As Decimal
            Dim totgrav As Decimal
            ' The loop counter runs from 1, so each row is read at index lineas - 1.
            i = detCompra.Rows.Count        'Se obtiene la cantidad de filas en el detalle
            For lineas = 1 To i
                tmp = detCompra.Rows(lineas - 1)("Exenta")
                dblExenta = dblExenta + tmp
                tmp = detCompra.Rows(lineas - 1)("Gravada")
                dblGravada = dblGravada + tmp
                tmp = detCompra.Rows(lineas - 1)("Iva")
                dblIva = dblIva + tmp
                tmp = detCompra.Rows(lineas - 1)("Descuento")
                dblDesc = dblDesc + tmp
                tmp = detCompra.Rows(lineas - 1)("cantidad")
                dblCantidad = dblCantidad + tmp
                tmp = 0
            Next

            ' TextoSQL is called after each assignment so the box formats the raw Decimal text it
            ' was given.
            TxtMoneda10.Text = dblDesc
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)

            ' The overall total in TxtMoneda9 is exempt plus taxed with no discount taken off;
            ' TxtMoneda12 further down is the one with the discount subtracted.
            totgrav = dblExenta + dblGravada
            TxtMoneda9.Text = totgrav
            TxtMoneda9.TextoSQL(TxtMoneda9.Text)     'total general
            TxtMoneda7.Text = dblExenta
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)     'total exenta
            TxtMoneda8.Text = dblGravada
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)     'total gravada
            TxtMoneda26.Text = dblCantidad
            TxtMoneda26.TextoSQL(TxtMoneda26.Text)   'cantidad productos

            ' TxtMoneda11 is set to zero here and then overwritten below by the rounded VAT total.
            TxtMoneda11.Text = 0        'TotalizaIva10
            aux = 0                     'TotalizaIva5 este ahora lo utilizo como variable auxiliar en el procedimiento

            TxtMoneda11.Text = aux      'despues pongo el valor por pantalla y lo paso por el procedimineto TextoSQL
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)

            'total iva
            dblIva = Math.Round(dblIva, candecimales)
            ' Converts the rounded VAT to a string, drops any dots and turns a comma into a dot,
            ' so under a comma-decimal culture 1234,56 becomes "1234.56". That form goes into both
            ' Tag and Text.
            columnname = dblIva
            columnname = columnname.Replace(".", "")
            columnname = columnname.Replace(",", ".")
            TxtMoneda11.Tag = columnname
            TxtMoneda11.Text = columnname
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)

            'total gravado sin iva
            dblGravadaNeta = dblGravada - dblIva
            ' Taxed net of VAT is taxed minus VAT, because Gravada is taken to include the tax.
            ' Only its converted string goes into TxtMoneda8.Tag; the visible Text keeps the gross
            ' taxed total.
            dblGravadaNeta = Math.Round(dblGravadaNeta, candecimales)
            columnname = dblGravadaNeta
            columnname = columnname.Replace(".", "")
            columnname = columnname.Replace(",", ".")

            TxtMoneda8.Tag = columnname

            ' The net total in TxtMoneda12 is what GeneraCuotas splits into installments and what
            ' MakeTotalesPaganzas checks against, so it must be up to date before either runs.
            Dim TotalNeto As Decimal = dblExenta + dblGravada - dblDesc
            TxtMoneda12.Text = TotalNeto
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        End Sub

        ''' <summary>
        ''' Empties only the three installment input boxes and leaves the detPaganza rows as they
        ''' are; GeneraCuotas calls this after each generated row.
        ''' </summary>
        Private Sub limpiaFormaPago()
            TxtMoneda16.Text = "" 'Cuota
            TxtMoneda13.Text = "" 'Importe
            TextBox25.Text = "" 'Vencimiento
        End Sub


        ''' <summary>
        ''' Resets the installment section completely: empties the inputs, removes every detPaganza
        ''' row and unbinds DgCuotas. New rows therefore get Lin numbers starting again at 1.
        ''' </summary>
        Private Sub limpiardetallepago()
            TxtMoneda16.Text = "" 'Cuota
            TxtMoneda13.Text = "" 'Importe
            TextBox25.Text = "" 'Vencimiento
            detPaganza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End Sub


        ''' <summary>
        ''' textfocus2 is used as a step marker through its Text. "linea" means validate and add the
        ''' typed installment; "agregarcuotas()" means clear the inputs for the next one.
        ''' </summary>
        Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
            ' When the add succeeds the marker changes, so the second If below runs in this same
            ' call and resets the inputs straight away. When validation fails the marker stays
            ' "linea" and focus remains on the field that needs a value.
            If textfocus2.Text = "linea" Then
                If agregarNuevaCuota() Then
                    textfocus2.Text = "agregarcuotas()"
                    textfocus2.Focus()
                End If
            End If
            ' Focus goes back to the installment-number box so the next entry can start.
            If textfocus2.Text = "agregarcuotas()" Then
                agregarcuotas()
                TxtMoneda16.Focus()
            End If
        End Sub


#End Region

#Region "Funciones de la clase forma de pago"
        '******Funciones Referentes a forma de pago***************
        Private Function MakeTableFpago()
            ' Builds the empty installment table. Importe and Vencimiento are strings because they
            ' take the box text as it stands, and MakeTotalesPaganzas converts Importe back to
            ' Decimal when it sums.
            detPaganza = New DataTable("detPaganza")
            Dim column As DataColumn
            Dim colLinea As DataColumn
            ' Lin is the 1-based position used to find a row; Cuota is the installment number the
            ' user sees.
            column = New DataColumn("Lin", GetType(System.Int64))
            colLinea = New DataColumn("Cuota", GetType(System.Int64))
            Dim colimporte2 As DataColumn
            colimporte2 = New DataColumn("Importe", GetType(System.String))
            Dim vencimiento As DataColumn
            vencimiento = New DataColumn("Vencimiento", GetType(System.String))

            detPaganza.Columns.Add(column)
            detPaganza.Columns.Add(colLinea)
            detPaganza.Columns.Add(colimporte2)
            detPaganza.Columns.Add(vencimiento)

        End Function

        ''' <summary>
        ''' Writes the current input boxes into detPaganza. It overwrites row Linea_2 when
        ''' EstadoDetalle2 is 2, and appends a new row otherwise.
        ''' </summary>
        Private Function MakeDataSetPaganza()

            ' Adding the table only once lets this method be called for every row without adding a
            ' duplicate table to myDataSet2.
            If Not myDataSet2.Tables.Contains("detPaganza") Then
                myDataSet2.Tables.Add(detPaganza)
            End If

            ' Edit mode is set by cargardetalle2 or CargarLinea2, and Linea_2 is the 1-based row
            ' number. Both are reset afterwards, so the next call appends again.
            If EstadoDetalle2 = 2 Then
                Dim x As Integer
                x = Linea_2
                ' An empty number box falls back to the row position, so editing row 3 with no
                ' number typed stores Cuota 3.
                detPaganza.Rows(x - 1)("Cuota") = IIf(TxtMoneda16.Text = "", x, TxtMoneda16.Text)
                detPaganza.Rows(x - 1)("Importe") = TxtMoneda13.Text
                detPaganza.Rows(x - 1)("Vencimiento") = TextBox25.Text
                Linea_2 = 0
                EstadoDetalle2 = 0
            Else
                Dim NroLinea As Integer
                Dim fila2 As DataRow
                ' Rows are only added at the end, so the new row's Lin equals Count + 1 and its
                ' index is Lin - 1. With two rows present, the new row gets Lin 3 at index 2.
                NroLinea = detPaganza.Rows.Count + 1
                fila2 = detPaganza.NewRow()
                fila2("Lin") = NroLinea
                detPaganza.Rows.Add(fila2)
                ' As in edit mode, an empty number box makes Cuota equal to Lin.
                detPaganza.Rows((NroLinea - 1))("Cuota") = IIf(TxtMoneda16.Text = "", NroLinea, TxtMoneda16.Text)
                detPaganza.Rows((NroLinea - 1))("Importe") = TxtMoneda13.Text
                detPaganza.Rows((NroLinea - 1))("Vencimiento") = TextBox25.Text
            End If
        End Function

        '*para las paganzas
        Private Function MakeDataStylePaganza()


            ' Builds the grid style each time it is called. DgCuotas.TableStyles is cleared before
            ' the new style is added, so repeated calls never stack styles.
            Dim dataGridTableStyle As New DataGridTableStyle

            ' The style only applies when MappingName matches the name of the bound table,
            ' "detPaganza".
            dataGridTableStyle.MappingName = "detPaganza"
            dataGridTableStyle.AlternatingBackColor = Color.LightGray
            Dim estLinea As New DataGridTextBoxColumn
            ' Lin stays in the table for lookups but is hidden with zero width.
            estLinea.MappingName = "Lin"
            estLinea.HeaderText = ""
            estLinea.Width = 0
            dataGridTableStyle.GridColumnStyles.Add(estLinea)

            Dim estCuota As New DataGridTextBoxColumn
            estCuota.MappingName = "Cuota"
            estCuota.HeaderText = "Cuota"
            estCuota.Width = 50
            dataGridTableStyle.GridColumnStyles.Add(estCuota)


            Dim estimporte2 As New DataGridTextBoxColumn
            estimporte2.MappingName = "Importe"
            estimporte2.HeaderText = "Importe"
            estimporte2.Width = 100
            dataGridTableStyle.GridColumnStyles.Add(estimporte2)

            Dim estVencimiento As New DataGridTextBoxColumn
            estVencimiento.MappingName = "Vencimiento"
            estVencimiento.HeaderText = "Vencimiento"
            estVencimiento.Width = 100
            dataGridTableStyle.GridColumnStyles.Add(estVencimiento)

            dataGridTableStyle.SelectionBackColor = Color.PaleGreen

            ' The grid is read-only, so installments are changed only through the input boxes and
            ' MakeDataSetPaganza.
            DgCuotas.ReadOnly = True
            DgCuotas.TableStyles.Clear()
            DgCuotas.TableStyles.Add(dataGridTableStyle)

        End Function

        ''' <summary>
        ''' Clears the three inputs and focuses the number box, ready for the next installment.
        ''' </summary>
        Private Function agregarcuotas()
            'Limpiar cuota
            TxtMoneda16.Text = ""
            'Limpiar importe
            TxtMoneda13.Text = ""
            TextBox25.Text = ""
            TxtMoneda16.Focus()
        End Function
        ''' <summary>
        ''' Loads row Linea_2 (1-based) into the input boxes and sets edit mode, so the next
        ''' MakeDataSetPaganza overwrites that row. CargarLinea2 below does the same but puts focus
        ''' on the amount box.
        ''' </summary>
        Private Function cargardetalle2()
            TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")
            TxtMoneda16.Focus()
            EstadoDetalle2 = 2
        End Function


        ''' <summary>
        ''' Checks the amount and due-date inputs in that order and returns False at the first empty
        ''' one. When both are present it stores the row, restyles and rebinds the grid, and
        ''' compares the total. It returns True even when MakeTotalesPaganzas warns about a
        ''' mismatch.
        ''' </summary>
        Private Function agregarNuevaCuota()

            ' The missing-amount message puts focus on the installment-number box, TxtMoneda16,
            ' not on the amount box.
            If TxtMoneda13.Text.Length = 0 Then
                Mensaje("Debe cargar importe de Cuota", WinPopup1)
                TxtMoneda16.Focus()
                Return False
            End If

            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
                TextBox25.Focus()
                Return False
            End If

            ' The style has to be in place before the table is bound as DataSource, so the grid
            ' shows the styled columns.
            MakeDataSetPaganza()
            MakeDataStylePaganza()
            DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
            MakeTotalesPaganzas()
            Return True

        End Function

        ''' <summary>
        ''' Splits the net total in TxtMoneda12 into NumericUpDown1 installments, 30 days apart,
        ''' starting at the Fecha2 date. Any rounding difference is added to or taken from one row
        ''' so the amounts add up exactly, and the final sum is left in TxtMoneda14 for checking.
        ''' </summary>
        Private Function GeneraCuotas()
            Dim i As Integer, C As Integer
            ' Clearing first makes regeneration replace the earlier schedule instead of adding to
            ' it.
            limpiardetallepago()
            C = NumericUpDown1.Value
            Dim Fecha As Date
            Fecha = Fecha2.FechaCadena
            Dim Importe As Decimal
            Dim ImporteTotal As Decimal
            Dim ImporteAux As Decimal
            ' Zero installments is treated as a single payment of the whole total, which also
            ' avoids dividing by zero below.
            If C = 0 Then
                Importe = CDec(TxtMoneda12.Text)
            Else
                ImporteAux = CDec(TxtMoneda12.Text)
                ' Each share is rounded to candecimales. Example with 2 decimals: 100 / 3 = 33.33,
                ' and three rows add up to 99.99.
                Importe = Math.Round((ImporteAux / C), candecimales)
            End If
            ' With C = 0 the loop runs once, for i = 0, so one row is written with Cuota 0.
            If C = 0 Then
                For i = 0 To C

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    TxtMoneda16.Text = i 'cuota
                    TxtMoneda13.Text = Importe 'IMPORTE
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = Fecha 'vencimiento
                    Fecha = Fecha.AddDays(+30)
                    ImporteTotal = ImporteTotal + Importe
                    MakeDataSetPaganza()
                    limpiaFormaPago()
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Next
                ' cuentacuota holds how many rows were generated: 1 for a single payment, C
                ' otherwise.
                cuentacuota = 1
            Else
                For i = 1 To C
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    TxtMoneda16.Text = i 'cuota
                    TxtMoneda13.Text = Importe 'IMPORTE
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TextBox25.Text = Fecha 'vencimiento
                    Fecha = Fecha.AddDays(+30)
                    ImporteTotal = ImporteTotal + Importe
                    MakeDataSetPaganza()
                    limpiaFormaPago()
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Next
                cuentacuota = C
            End If

            ' The rounding correction runs only when the shares summed to a positive amount that
            ' differs from TxtMoneda12.
            If ImporteTotal > 0 Then
                If ImporteTotal <> CDec(TxtMoneda12.Text) Then
                    ' When the rounded shares overshoot, the last row absorbs the excess. Example:
                    ' 200 / 3 gives 66.67 three times, which is 200.01, so the last row becomes
                    ' 66.66.
                    If ImporteTotal > CDec(TxtMoneda12.Text) Then
                        Importe = detPaganza.Rows(C - 1).Item("Importe")
                        TxtMoneda13.Text = Importe - (ImporteTotal - CDec(TxtMoneda12.Text))
                        TxtMoneda13.TextoText(TxtMoneda13.Text)
                        detPaganza.Rows(C - 1)("Importe") = TxtMoneda13.Text
                    Else
                        ' When the rounded shares fall short, the first row takes the difference.
                        ' In the 100 / 3 example the first row becomes 33.34 and the total is
                        ' 100.00.
                        Importe = detPaganza.Rows(0).Item("Importe")
                        TxtMoneda13.Text = Importe + (CDec(TxtMoneda12.Text) - ImporteTotal)
                        TxtMoneda13.TextoText(TxtMoneda13.Text)
                        detPaganza.Rows(0)("Importe") = TxtMoneda13.Text
                    End If
                    ' Adds the rows up again after the correction, so TxtMoneda14 shows the stored
                    ' total and not the sum from before rounding.
                    ImporteTotal = 0
                    For i = 1 To C
                        Importe = detPaganza.Rows(i - 1).Item("Importe")
                        ImporteTotal = ImporteTotal + Importe
                    Next
                End If


            End If

            ' Rebinds the grid only after all rows and the correction are in place.
            MakeDataStylePaganza()
            DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
            ' TxtMoneda14 is the control total that MakeTotalesPaganzas also writes and compares
            ' with TxtMoneda12.
            TxtMoneda14.Text = ImporteTotal ' cargar para control
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        End Function
        ''' <summary>
        ''' Loads row Linea_2 for editing like cargardetalle2, but puts focus on the amount box.
        ''' </summary>
        Private Sub CargarLinea2()
            TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
            TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
            TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")

            TxtMoneda13.Focus()
            EstadoDetalle2 = 2
        End Sub

        ''' <summary>
        ''' Adds up Importe over all installment rows, shows the sum in TxtMoneda14, and warns when
        ''' it differs from the net total in TxtMoneda12. Focus then goes to the installment count
        ''' so the schedule can be generated again.
        ''' </summary>
        Private Sub MakeTotalesPaganzas()
            Dim dblImporte2 As Decimal
            Dim aux2 As Decimal
            Dim tmp2 As Decimal
            Dim lineas2 As Integer
            Dim i2 As Integer
            Dim total As Decimal
            Dim fact As Decimal

            i2 = detPaganza.Rows.Count        'Se obtiene la cantidad de filas en el detalle para retener
            ' Each Importe string is converted to Decimal when it is assigned, so every row must
            ' hold a parseable amount.
            For lineas2 = 1 To i2

                tmp2 = detPaganza.Rows(lineas2 - 1)("Importe")
                aux2 = aux2 + tmp2

            Next
            TxtMoneda14.Text = aux2
            TxtMoneda14.TextoSQL(TxtMoneda14.Text)

            ' The comparison reads TxtMoneda14 back after TextoSQL has formatted it, so it
            ' compares the shown value, not aux2 itself.
            total = CDec(TxtMoneda14.Text)
            fact = CDec(TxtMoneda12.Text)
            If total <> fact Then
                Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
                NumericUpDown1.Focus()
            End If
        End Sub

#End Region

#Region "Deshabilitar Paneles"

        ''' <summary>
        ''' Locks the purchase header, the buttons and the detail grid. Its list of controls mirrors
        ''' HabilitarPaneles, so any control added to one should also be added to the other.
        ''' </summary>
        Private Sub DeshabilitarPaneles()
            GroupBox4.Enabled = False
            Panel2.Enabled = False
            TextBox11.Enabled = False
            TextBox12.Enabled = False
            TextBox8.Enabled = False
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            Fecha1.Enabled = False
            TextBox6.Enabled = False
            TextBox7.Enabled = False
            TextBox24.Enabled = False
            TxtMoneda1.Enabled = False
            TxtMoneda23.Enabled = False
            TextBox9.Enabled = False
            TextBox10.Enabled = False
            TxtMoneda3.Enabled = False
            TxtMoneda4.Enabled = False
            TxtMoneda10.Enabled = False
            cmdMostrarTPY.Enabled = False
            CmdMostrarESN.Enabled = False
            cmdMostrarSimcard.Enabled = False
            cmdCargarOrdenesCompra.Enabled = False
            cmdCargarPorcentajePrecio.Enabled = False
            cmdCargarGastosCompras.Enabled = False
            cmdFormaPago.Enabled = False
            dgDetalle.Enabled = False

        End Sub

        ''' <summary>
        ''' Unlocks exactly the controls that DeshabilitarPaneles locks.
        ''' </summary>
        Private Sub HabilitarPaneles()
            GroupBox4.Enabled = True
            Panel2.Enabled = True
            TextBox11.Enabled = True
            TextBox12.Enabled = True
            TextBox8.Enabled = True
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            TextBox4.Enabled = True
            Fecha1.Enabled = True
            TextBox6.Enabled = True
            TextBox7.Enabled = True
            TextBox24.Enabled = True
            TxtMoneda1.Enabled = True
            TxtMoneda23.Enabled = True
            TextBox9.Enabled = True
            TextBox10.Enabled = True
            TxtMoneda3.Enabled = True
            TxtMoneda4.Enabled = True
            TxtMoneda10.Enabled = True
            cmdMostrarTPY.Enabled = True
            CmdMostrarESN.Enabled = True
            cmdMostrarSimcard.Enabled = True
            cmdCargarOrdenesCompra.Enabled = True
            cmdCargarPorcentajePrecio.Enabled = True
            cmdCargarGastosCompras.Enabled = True
            cmdFormaPago.Enabled = True
            dgDetalle.Enabled = True

        End Sub

#End Region

#Region "Busqueda Compra por Numero de Comprobante Proveedor"
        ''' <summary>
        ''' Opens the generic search over saved purchases, joining voucher type, purchase and
        ''' supplier. It lists only purchases whose ESTADO is null and shows supplier, date and
        ''' payment order as extra columns.
        ''' </summary>
        Sub BuscarXNumero()

            ' C.CODCOMPRA is the key column returned for the chosen row. The displayed text is the
            ' voucher type code followed by the purchase number.
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE TC, COMPRAS C, PROVEEDOR P", _
                        "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA)", "C.CODCOMPRA", _
                          "RTRIM(C.NUMCOMPRA)", "Buscar Compras", _
                          "TC.CODCOMPROBANTE = C.CODCOMPROBANTE AND C.CODPROVEEDOR = P.CODPROVEEDOR AND " & _
                        " C.ESTADO IS NULL AND " & _
                    " C.CODEMPRESA = ", "", "", _
                      "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "Proveedor", _
                      "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", "Fecha", _
                          "RTRIM(ISNULL(C.NROORDEN,0))", "Orden Pago", "", "", "")

            ' A key of zero means nothing was chosen. Otherwise the key goes into TextBox1 and the
            ' purchase is loaded through AsignarDataBindsBuscar.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Text = Val(MdBuscador.Campo_clave_tablas)

                AsignarDataBindsBuscar(Val(MdBuscador.Campo_clave_tablas))

            End If
        End Sub


#End Region

#Region "Impresion de Comprobante"
        ''' <summary>
        ''' Asks for confirmation, then makes sure nomImpresora holds a valid printer before
        ''' printing. Declining at any step reports that nothing was printed.
        ''' </summary>
        Private Sub ImprimirComprobante()
            Dim frmPregunta As New frmMensaje
            frmPregunta.lblMensaje.Text = "Desea imprimir este Comprobante"
            frmPregunta.ShowDialog()

            If frmPregunta.DialogResult = DialogResult.Yes Then
                ' nomImpresora is kept on the form, so once a valid name is found later calls skip
                ' this loop.
                Do While nomImpresora = ""
                    Mensaje("No ha seleccionado una impresora", WinPopup1)
                    If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                        ' The printer name is looked up from the IMPRESORA table, filtered by
                        ' branch, voucher type and this machine's IP.
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Dim documento As New System.Drawing.Printing.PrintDocument
                        documento.PrinterSettings.PrinterName = nomImpresora
                        ' An invalid name is cleared so the loop asks again. Choosing Cancel
                        ' leaves the loop with whatever name is set.
                        If Not documento.PrinterSettings.IsValid Then
                            Mensajes("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        documento.Dispose()
                    Else
                        Exit Do
                    End If
                Loop

                ' The name is empty here only when Cancel was chosen before a valid printer was
                ' found.
                If nomImpresora = "" Then
                    Mensaje("Comprobante no impreso", WinPopup1)
                Else
                    Mensaje("Imprimiendo Comprobante", WinPopup1)
                    PrintReport(nomImpresora)
                End If
            Else
                Mensaje("Comprobante no impreso", WinPopup1)
            End If
            frmPregunta.Dispose()
        End Sub

        ''' <summary>
        ''' Builds the Crystal purchase report, sets the page margins, fills it with the Impfactura
        ''' dataset and sends it to the given printer.
        ''' </summary>
        Private Sub PrintReport(ByVal printerName As String)
            reporte = New Reportes.impCompraCosto
            Dim margins As CrystalDecisions.Shared.PageMargins
            margins = reporte.PrintOptions.PageMargins
            ' The margins are read from the report's options, changed, and then applied back,
            ' because changing the copy alone does not affect the report.
            margins.bottomMargin = 350
            margins.leftMargin = 350
            margins.rightMargin = 350
            margins.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(margins)
            reporte.SetDataSource(Impfactura())
            reporte.PrintOptions.PrinterName = printerName
            ' Prints one copy, not collated; a start and end page of 0 means every page.
            reporte.PrintToPrinter(1, False, 0, 0)
            reporte.Close()
            reporte.Dispose()
        End Sub

        ''' <summary>
        ''' Returns the print dataset for the purchase whose number is in TextBox1, along with the
        ''' decimal count and the flags for cards, ESN, SIM and express load.
        ''' </summary>
        Public Function Impfactura() As DataSet
            Ver = New VerInformes
            ' CLng needs TextBox1 to hold a number, so this must run only after a purchase has
            ' been loaded or searched.
            Return informe.ImpCompra(CLng(TextBox1.Text), candecimales, TARJETAS, ESN, SIMCARD, CARGAEXPRES)
        End Function
#End Region

    End Class
End Namespace
#End Region
