' Computes the sale totals from the detail table, processes a product entered by barcode on this
' consignment sale form, and builds the instalment table for the payment plan. Barcode validation
' checks that the product is active and exists, and merges a repeated code into its existing line
' by adding quantities. It then binds the product data, suggests a price, checks branch stock and
' fills the line amount. Instalments flow from textfocus2 gaining focus through agregarNuevaCuota
' into detcobranza, and cargardetalle2 loads a row back for editing. EstadoDetalle and Linea track
' the sale line being edited, and EstadoDetalle2 and Linea_2 track the instalment row.
Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form

#Region "Constructores"
#End Region

    ''' <summary>
    ''' Sums each detVentas row into the total boxes. The grand total is exenta + gravada + VAT -
    ''' discount: with exenta 100, gravada 200, VAT 20 and discount 10, TxtMoneda9 shows 300 and
    ''' TxtMoneda12 shows 310 when TextBox11 is 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim VTOTALEXENTA As Decimal = 0
        Dim VTOTALGRAVADA As Decimal = 0
        Dim VTOTALIVA As Decimal
        Dim VTOTALDESCUENTO As Decimal = 0
        Dim VIVA As Decimal = 0

        Dim VTOTALCANT As Decimal = 0
        ' Rows are indexed as x - 1 because the loop counts from 1; an empty table leaves every
        ' total at zero.
        For x As Integer = 1 To detVentas.Rows.Count
            VTOTALEXENTA += detVentas.Rows(x - 1)("Exenta")
            VTOTALGRAVADA += detVentas.Rows(x - 1)("Gravada")
            VIVA += detVentas.Rows(x - 1)("Iva")
            VTOTALDESCUENTO += detVentas.Rows(x - 1)("Descuento")
            VTOTALCANT += detVentas.Rows(x - 1)("cantidad")
        Next

        TxtMoneda10.TextoText(VTOTALDESCUENTO)
        TxtMoneda9.TextoText(VTOTALEXENTA + VTOTALGRAVADA)
        TxtMoneda7.TextoText(VTOTALEXENTA)
        TxtMoneda8.TextoText(VTOTALGRAVADA)
        TxtMoneda26.TextoText(VTOTALCANT)


        ' When TextBox11 holds 0, the summed VAT is rounded to candecimales and added to the
        ' total; with candecimales 0, 20.6 becomes 21. Any other value shows zero VAT and leaves
        ' it out of TxtMoneda12.
        If TextBox11.Text = 0 Then
            VIVA = Math.Round(VIVA, candecimales)
            TxtMoneda11.TextoText(VIVA)
            VTOTALIVA = VIVA
        Else
            TxtMoneda11.Text = 0
            VTOTALIVA = 0
        End If


        TxtMoneda12.TextoText(VTOTALEXENTA + VTOTALGRAVADA + VTOTALIVA - VTOTALDESCUENTO)

    End Sub

    ''' <summary>
    ''' Runs when the barcode box loses focus after validation. An empty box does nothing; otherwise
    ''' the product is looked up, merged, priced, stock-checked and its line amount computed.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Length = 0 Then
            Exit Sub
        End If
        ' Dashes become slashes and surrounding spaces are trimmed before the code is used for the
        ' lookups and the duplicate search.
        TextBox9.Text = Funcion.Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
        TextBox9.Text = Funcion.Cadenas.AllTrim(TextBox9.Text.ToString)
        Dim VPRODUCTOACTIVO As Long
        Dim VCODPRODUCTO As Long

        ' Reads the PRODUCTOACTIVO column for this barcode within the current company; a result of
        ' 0 stops processing and returns focus to the barcode box.
        VPRODUCTOACTIVO = sentFuncion.Validar_Tabla("PRODUCTOACTIVO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        If VPRODUCTOACTIVO = 0 Then
            Mensaje("Producto no activo...verifique 'Archivos\Productos'")
            TextBox9.Focus()
            Exit Sub
        End If
        VCODPRODUCTO = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

        TextBox10.Text = ""
        TextBox10.Tag = 0
        If VCODPRODUCTO <> 0 Then
            ' EstadoDetalle 0 means a new line, so the quantity defaults to 1 before any merge.
            If EstadoDetalle = 0 Then
                TxtMoneda3.Text = 1
            End If

            ' The line limit depends on the voucher type: 23 lines for FAC and 45 for any other
            ' type.
            If TextBox3.Text = "FAC" Then
                cantidadLineas = 23
            Else
                cantidadLineas = 45
            End If

            verificarCantidadMadre()
            ' When detVentas2 holds more rows than the limit, its last row is deleted and the
            ' barcode is cleared, so the product is not added.
            If detVentas2.Rows.Count > cantidadLineas Then
                Dim mensajeLimite As String = "HA LLEGADO AL LIMITE DE LINEAS, GRABE ESTE COMPROBANTE !!"
                MsgBox(mensajeLimite, MsgBoxStyle.Critical, "Mensaje")
                Dim lastRow As Long = detVentas2.Rows.Count
                detVentas2.Rows(lastRow - 1).Delete()
                TextBox9.Text = ""
                TextBox9.Focus()
                Exit Sub
            End If

            Dim VLINEA As Decimal, VCOSTO As Decimal, VIVA As Decimal
            ' Looks for an existing line with the same code. In edit mode (EstadoDetalle 2) the
            ' line being edited is skipped; in new mode any line matches. A match switches to
            ' editing that line and adds its quantity to the entered one: 3 stored plus 1 entered
            ' gives 4. For any other EstadoDetalle value, no search takes place.
            For x As Integer = 1 To detVentas.Rows.Count
                If EstadoDetalle = 2 And x <> Linea Then
                    If detVentas.Rows(x - 1)("codigo") = TextBox9.Text Then
                        EstadoDetalle = 2
                        Linea = x
                        VLINEA = detVentas.Rows(x - 1)("Cantidad")
                        VCOSTO = TxtMoneda3.Text
                        TxtMoneda3.Text = VLINEA + VCOSTO
                        Exit For
                    End If
                Else

                    If EstadoDetalle = 0 Then
                        If detVentas.Rows(x - 1)("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Linea = x
                            VLINEA = detVentas.Rows(x - 1)("Cantidad")
                            VCOSTO = TxtMoneda3.Text
                            TxtMoneda3.Text = VLINEA + VCOSTO
                            Exit For
                        End If
                    End If
                End If


            Next
            Dim myDataSet As New DataSet
            Dim dataSet1 As New DataSet


            ' The product code is kept in the Tag and used later for the branch stock lookup.
            TextBox9.Tag = VCODPRODUCTO
            ' The old bindings are removed first so that the boxes can be bound to the new
            ' product's dataset.
            TextBox10.DataBindings.Clear()
            TxtMoneda4.DataBindings.Clear()
            TxtMoneda6.DataBindings.Clear()
            TxtMoneda18.DataBindings.Clear()
            TxtMoneda19.DataBindings.Clear()
            TxtMoneda20.DataBindings.Clear()
            TxtMoneda21.DataBindings.Clear()
            TxtMoneda27.DataBindings.Clear()
            myDataSet.Dispose()
            myDataSet.Clear()
            ' Product data depends on the company, branch, customer type and the value held in
            ' TextBox6.Tag.
            myDataSet = sentVentas.Productos_Datos(VCODPRODUCTO, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag)

            TextBox10.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESPRODUCTO"))
            TextBox10.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODMONEDA"))
            TxtMoneda18.DataBindings.Add(New Binding("Text", myDataSet, "Table.ULTIMOCOSTO"))
            TxtMoneda19.DataBindings.Add(New Binding("Text", myDataSet, "Table.PORCENTAJEIVA"))
            TxtMoneda20.DataBindings.Add(New Binding("Text", myDataSet, "Table.COHEFICIENTEIVA"))
            TxtMoneda21.DataBindings.Add(New Binding("Text", myDataSet, "Table.PORCENTAJEDESCUENTO"))
            TxtMoneda27.DataBindings.Add(New Binding("Text", myDataSet, "Table.COSTOPROMEDIO"))


            ' The price starts at 0 before SugerirPrecio fills it.
            TxtMoneda4.Text = 0
            SugerirPrecio(VCODPRODUCTO)
            ' Dropping the bindings keeps the loaded text in place while letting later code and
            ' the user change it without writing back to the dataset.
            TxtMoneda4.DataBindings.Clear()
            TxtMoneda6.DataBindings.Clear()

            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
            TxtMoneda20.TextoSQL(TxtMoneda20.Text)
            TxtMoneda21.TextoSQL(TxtMoneda21.Text)
            TxtMoneda27.TextoSQL(TxtMoneda27.Text)

            ' The list price is captured before VAT is added below; it is the floor enforced when
            ' ModificaPrecio is 2.
            precioventalista = TxtMoneda4.Text
            codmoneda = TextBox6.Tag
            ' Uses the product currency bound into TextBox10.Tag and the sale date in TextBox5.
            CotizacionMonedaProducto()

            ' When TextBox11 holds 1, the VAT percent in TxtMoneda19 is added to the price: 100 at
            ' 10 percent becomes 110, rounded to candecimales.
            If TextBox11.Text = 1 Then
                Dim VTOTAL As Decimal = (TxtMoneda4.Text + (TxtMoneda4.Text * TxtMoneda19.Text) / 100)
                VTOTAL = Math.Round(VTOTAL, candecimales)
                TxtMoneda4.TextoSQL(VTOTAL)
            End If

            If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0

            'Primero verifico sucursales , no es la matriz
            dr = sentVentas.Producto_Sucursal(TextBox9.Tag, TextBox17.Tag)
            ' The quantity checked against stock already includes any merged quantity from an
            ' existing line.
            Dim INGRESO As Decimal = TxtMoneda3.Text
            Dim VSTOCK As Decimal

            ' Stock is read for the product at the branch in TextBox17.Tag. When StockNegativo is
            ' 0, zero stock, a quantity above stock, or no stock row at all calls
            ' agregarNuevoDetalle and warns the user. A nonzero StockNegativo skips these checks.
            If dr.HasRows Then
                Do While dr.Read

                    'CANTIDAD
                    VSTOCK = dr("cantidad")
                    'existencia cero
                    If VSTOCK = 0 And StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        agregarNuevoDetalle()
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                    ElseIf (INGRESO > VSTOCK) And StockNegativo = 0 Then
                        men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                        agregarNuevoDetalle()
                        TextBox9.Focus()
                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                    End If
                Loop
            Else
                If StockNegativo = 0 Then
                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                    agregarNuevoDetalle()
                    TextBox9.Focus()
                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                End If

            End If
            dr.Close()
            ' Uses the same rule as txtmoneda4_Validated, and only while the save button is
            ' enabled with caption &Grabar or &GrabarMod.
            If cmdGrabar.Enabled = True Then
                If (cmdGrabar.Text = "&Grabar") Or (cmdGrabar.Text = "&GrabarMod.") Then
                    If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                    If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                    Dim precio As Decimal = TxtMoneda3.Text
                    Dim costo As Decimal = TxtMoneda4.Text
                    If ModificaPrecio = 2 Then

                        If costo < precioventalista Then
                            Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                            TxtMoneda4.Text = precioventalista
                            costo = precioventalista
                            TxtMoneda4.Focus()
                        End If
                    End If
                    ' Here precio holds the quantity and costo holds the unit price, so the line
                    ' amount is their product: 4 × 110 = 440. It goes into TxtMoneda5 when the VAT
                    ' percent is 0, and into TxtMoneda6 otherwise.
                    If TxtMoneda19.Text = 0 Then
                        TxtMoneda5.TextoText(precio * costo)
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoText(precio * costo)
                    End If
                End If
            End If
        Else
            Mensaje("El codigo de producto no existe")
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Binding and then clearing copies the Cotizacion1Venta value of the first row into the box as
    ''' plain text, so the box keeps the value without staying tied to ds.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub


    ''' <summary>
    ''' Recomputes the line amount when the price is edited by hand.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If (cmdGrabar.Text = "&Grabar") Or (cmdGrabar.Text = "&GrabarMod.") Then
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim precio As Decimal = TxtMoneda3.Text
                Dim costo As Decimal = TxtMoneda4.Text
                If ModificaPrecio = 2 Then

                    ' When ModificaPrecio is 2, a price below the list price is replaced by the
                    ' list price before the amount is computed.
                    If costo < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.Text = precioventalista
                        costo = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(precio * costo)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoText(precio * costo)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the VAT box; a character with code 0 is marked handled so it is
    ''' ignored.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim VKEYASCII As Short
        VKEYASCII = Asc(e.KeyChar)
        If VKEYASCII = 13 Then TxtMoneda11.Focus()
        If VKEYASCII = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Any discount change refreshes all totals.
    ''' </summary>
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Resets the payment plan. The first due date is the sale date in TextBox5 plus
    ''' VencimientoFactura days, so TextBox5 must hold a valid date or CDate throws.
    ''' </summary>
    Private Sub limpiaFormaPago()
        NumericUpDown1.Value = 0
        TextBox22.Text = CDate(TextBox5.Text).AddDays(VencimientoFactura)
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
        TxtMoneda14.Text = ""
        NumericUpDown1.Focus()
    End Sub

    ''' <summary>
    ''' Clears only the instalment entry fields, leaving the instalment count and the first due date
    ''' unchanged.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub


    ''' <summary>
    ''' The text of textfocus2 acts as a step marker. With "linea", a successful save switches it to
    ''' "agregarcuotas()", and the second If then runs in the same call, clearing the entry fields
    ''' and focusing the instalment number.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If

        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Creates a new, empty detcobranza table and replaces any earlier reference. Cuota is stored
    ''' as Long, while Importe and Vencimiento are stored as text. MakeDataSetCobranza adds rows to
    ''' whatever detcobranza refers to, so this table must be created first.
    ''' </summary>
    Private Function MakeTableFpago()

        detcobranza = New DataTable("detcobranza")
        Dim myDataColumn As DataColumn
        myDataColumn = New DataColumn("Lin", GetType(Long))
        Dim myDataColumn1 As DataColumn
        myDataColumn1 = New DataColumn("Cuota", GetType(Long))
        Dim myDataColumn2 As DataColumn
        myDataColumn2 = New DataColumn("Importe", GetType(String))
        Dim myDataColumn3 As DataColumn
        myDataColumn3 = New DataColumn("Vencimiento", GetType(String))
        detcobranza.Columns.Add(myDataColumn)
        detcobranza.Columns.Add(myDataColumn1)
        detcobranza.Columns.Add(myDataColumn2)
        detcobranza.Columns.Add(myDataColumn3)


    End Function

    Private Function MakeDataSetCobranza()


        ' Converting the amount throws on empty or non-numeric input, before the table is
        ' touched. An empty instalment number (its box is read-only) takes its line below.
        Dim VCUOTA As Long = Val(TxtMoneda16.Text)
        Dim VIMPORTE As Decimal = TxtMoneda13.Text

        ' The table is added to myDataSet2 only once, checked by name, so the grid can find it
        ' under "detcobranza".
        If CBool(myDataSet2.Tables.Contains("detcobranza") = False) Then
            myDataSet2.Tables.Add(detcobranza)
        End If
        ' The amount is reformatted before it is written into the row.
        TxtMoneda13.TextoText(TxtMoneda13.Text)
        ' Edit mode, set by cargardetalle2, overwrites row Linea_2 (1-based) in place and then
        ' returns to new-row mode.
        If EstadoDetalle2 = 2 Then
            detcobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detcobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detcobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text

            Linea_2 = 0
            EstadoDetalle2 = 0

        Else
            ' A new row is numbered count + 1, and an empty instalment number takes that value:
            ' with 2 rows already present, the new one gets Lin 3 and Cuota 3.
            Dim nLin As Integer = detcobranza.Rows.Count + 1
            Dim myNewRow2 As DataRow

            myNewRow2 = detcobranza.NewRow()
            myNewRow2("Lin") = nLin
            detcobranza.Rows.Add(myNewRow2)
            detcobranza.Rows(nLin - 1)("Cuota") = IIf(TxtMoneda16.Text = "", nLin, TxtMoneda16.Text)
            detcobranza.Rows(nLin - 1)("Importe") = TxtMoneda13.Text
            detcobranza.Rows(nLin - 1)("Vencimiento") = TextBox25.Text

        End If
    End Function

    ''' <summary>
    ''' The style applies only because its MappingName equals the table name "detcobranza".
    ''' </summary>
    Private Function MakeDataStyleCobranza()

        Dim TableStyle As New DataGridTableStyle()
        ' choose the cursor corresponding to the table
        TableStyle.MappingName = "detcobranza"
        ' set its alternate color
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        '========================AQUI SOLO SE AGREGAN LAS COLUMNAS QUE DESEAMOS MOSTRAR
        '===============================================================================

        Dim ColumnStyle1 As New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Lin"
        ColumnStyle1.HeaderText = "Lin"
        ColumnStyle1.Width = 20
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ColumnStyle1 = New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Cuota"
        ColumnStyle1.HeaderText = "Cuota"
        ColumnStyle1.Width = 40
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ColumnStyle1 = New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Importe"
        ColumnStyle1.HeaderText = "Importe"
        ColumnStyle1.Width = 105
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ColumnStyle1 = New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Vencimiento"
        ColumnStyle1.HeaderText = "Vencimiento"
        ColumnStyle1.Width = 95
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ' color of back graund de la linea seleccionada
        ' misma lina despues de salir y regresar
        TableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        ' Clearing the existing styles first keeps repeated calls from adding a second style for
        ' the same table.
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyle)


    End Function

    ''' <summary>
    ''' Prepares the entry fields for the next instalment.
    ''' </summary>
    Private Function agregarcuotas()
        limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 (1-based) into the entry fields and sets edit mode, so the next save
    ''' overwrites that row instead of adding one.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detcobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Returns True only after the row is saved. The early exits return Nothing, which the caller's
    ''' If treats as False, so the marker text is left unchanged.
    ''' </summary>
    Private Function agregarNuevaCuota()
        ' Amount and due date are required. An empty instalment number takes its line in
        ' MakeDataSetCobranza.
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Function
        End If

        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If


        ' The order matters: the row is written first, then the grid is styled and bound to the
        ' table, and only then are the collection totals recomputed.
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        MakeTotalesCobranza()
        Return True
    End Function

End Class
End Namespace
