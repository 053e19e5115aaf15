' Builds and edits the line items of a sales order form and its installment schedule, held in the
' detVentas and detCobranza DataTables that are bound to grids. A line is saved through
' agregarDetalle, which checks the product and quantity. MakeDataSet then works out the discount,
' exempt or taxed amounts and VAT and writes the row, after which the grid is rebound and the
' entry fields are cleared. CargarLinea loads a chosen row back into the fields and sets
' EstadoDetalle to 2, so the next save overwrites that row instead of appending one.
' EliminarDetalle removes rows and renumbers Lin. Installments follow the same edit-or-append
' pattern through EstadoDetalle2 and Linea_2.
Namespace Stock
Partial Public Class VentasOrdenes
    Inherits System.Windows.Forms.Form

#Region "Variables"

#Region "DetalleVenta"


#End Region


#End Region

#Region "DataTables"

    ''' <summary>
    ''' Reads the entry fields as decimals and picks the VAT and discount percentages. It derives
    ''' the line amounts, then either updates row Linea (edit mode) or appends a new row. CDec
    ''' throws on empty text, so TxtMoneda3 and TxtMoneda4 must already hold numbers, as
    ''' agregarDetalle ensures.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim Cantidad, Precioventabruto, Precioventaneto, UltimoCosto, Descuento, PorIva, PorDescuento As Decimal
        Dim Exenta, Gravada, Iva, ventaoculto, costoultimoocultos, DescuentoUnitario, costopromedios As Decimal
        Dim precioconiva, precioconivaoculto, factorIva, comision, porce As Decimal

        Cantidad = CDec(TxtMoneda3.Text)
        Precioventabruto = CDec(TxtMoneda4.Text)
        precioconiva = CDec(TxtMoneda19.Text)
        precioconivaoculto = CDec(TxtMoneda22.Text)
        costoultimoocultos = CDec(TxtMoneda20.Text)
        ventaoculto = CDec(TxtMoneda23.Text)
        UltimoCosto = CDec(TxtMoneda17.Text)
        costopromedios = CDec(TxtMoneda21.Text)


'###############################################################################################################
        'Calcular IVA Iva Del precio de venta
        If ClienteExento <> 1 Then  '###### SI NO ES CLIENTE EXENTO SE TOMARON EN CUENTA LO PARAMETROS
            ' With CALCIVA = 1 the pair depends on TxtMoneda6. A value of "0" takes
            ' TxtMoneda20/TxtMoneda19, and any other text takes TxtMoneda23/TxtMoneda22. When
            ' CALCIVA is not 1, the TxtMoneda20/TxtMoneda19 pair is used.
            If CALCIVA = 1 Then ' CALCULAR EL IVA A TODOS LOS PRECIOS
                Select Case TxtMoneda6.Text
                    Case "0"
                        factorIva = costoultimoocultos
                        PorIva = precioconiva
                    Case Else
                        factorIva = ventaoculto
                        PorIva = precioconivaoculto
                End Select

            Else 'NO CALCULAR EL IVA A TODOS LOS PRECIOS SINO LOS QUE SE LES ASIGNAR
                factorIva = costoultimoocultos
                PorIva = precioconiva

            End If
        Else 'CLIENTE EXENTO
            ' The division by factorIva below is skipped for exempt customers, so this zero is
            ' never used as a divisor.
            factorIva = 0
            PorIva = 0

        End If
        'fin calculo de iva del precio de venta
        '#################################################################################################
        If CALCDESC = 1 Then ' calcular descuento
            ' The discount percentage comes from TxtMoneda17 when CALCDESC = 1, otherwise from
            ' TxtMoneda21.
            PorDescuento = UltimoCosto
        Else ' no calcular descuento
            PorDescuento = costopromedios
        End If


        ' Example: Cantidad 3, Precioventabruto 100 and PorDescuento 10 give DescuentoUnitario 10,
        ' Descuento 30 (rounded to canDecimales) and a net unit price of 90.
        DescuentoUnitario = Precioventabruto * PorDescuento / 100
        Descuento = Math.Round(CDec(Cantidad * Precioventabruto * PorDescuento / 100), canDecimales)

        Precioventaneto = (Precioventabruto - DescuentoUnitario)
        ' Gravada text "0" marks the line as exempt, so the whole gross amount goes to Exenta with
        ' no VAT. Any other value makes the line taxed. Both amounts use the gross price, not the
        ' discounted one.
        If TxtMoneda6.Text = "0" Then
            'Solo Exenta
            Exenta = Math.Round(CDec(Cantidad * Precioventabruto), canDecimales)
            Gravada = Decimal.Zero
            Iva = Decimal.Zero
        Else
            'Solo Gravada
            Exenta = Decimal.Zero

            Gravada = Math.Round(CDec(Cantidad * Precioventabruto), canDecimales)

            If ClienteExento <> 1 Then
                ' The discounted price is divided by factorIva to get the net. For example, 90
                ' with a factor of 1.1 gives about 81.82. With Cantidad 3 and PorIva 10, Iva is 3
                ' × 81.82 × 10 / 100 ≈ 24.55, which is left unrounded.
                Precioventaneto = Precioventaneto / factorIva
            End If
            Iva = CDec(Cantidad * Precioventaneto * PorIva / 100)

        End If
        ' Rounding happens only after Iva is computed, so Iva uses the unrounded net price.
        Precioventaneto = Math.Round(CDec(Precioventaneto), canDecimales)

        ' Blank cost fields become "0" so the CDec calls below do not throw.
        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If
        costopromedios = CDec(TxtMoneda18.Text)
        UltimoCosto = CDec(TxtMoneda31.Text)


        ' When the Tag stored as the line's CodMonedaProducto differs from TextBox6's Tag, both
        ' costs are rescaled by TxtMoneda15 / TxtMoneda1 and written back. For example, cost 50
        ' with TxtMoneda15 = 2 and TxtMoneda1 = 4 gives 25. The row below stores these rescaled
        ' texts.
        If TextBox10.Tag <> TextBox6.Tag Then
            comision = CDec(TxtMoneda15.Text)
            porce = CDec(TxtMoneda1.Text)
            TxtMoneda18.TextoSQL(Math.Round((costopromedios * comision) / porce, canDecimales))
            TxtMoneda31.TextoSQL(Math.Round((UltimoCosto * comision) / porce, canDecimales))
        End If

'###############################################################################################################
        If EstadoDetalle = 2 Then
            ' Linea is a 1-based row number, so index Linea - 1 is the row loaded by CargarLinea,
            ' and it is overwritten in place.
            detVentas.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag

            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = Precioventaneto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("PorIva") = PorIva
            detVentas.Rows(Linea - 1)("PorDesc") = PorDescuento
            ' The commission percentage is looked up by product and company each time the row is
            ' written.
            detVentas.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

            detVentas.Rows(Linea - 1)("Descuento") = Descuento

            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = Iva

            ' Resetting both values returns the form to append mode for the next entry.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim oRow As DataRow
            Dim Lin As Integer
            ' Lin is the next 1-based line number. The new row is added first and then filled by
            ' index Lin - 1, which assumes it lands at position Rows.Count - 1.
            Lin = detVentas.Rows.Count + 1

            oRow = detVentas.NewRow
            oRow("Lin") = Lin
            detVentas.Rows.Add(oRow)

            detVentas.Rows(Lin - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Lin - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Lin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Lin - 1)("CodMonedaProducto") = TextBox10.Tag

            detVentas.Rows(Lin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Lin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Lin - 1)("precioventaneto") = Precioventaneto
            detVentas.Rows(Lin - 1)("precioventalista") = precioventalista
            detVentas.Rows(Lin - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Lin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Lin - 1)("PorIva") = PorIva
            detVentas.Rows(Lin - 1)("PorDesc") = PorDescuento
            detVentas.Rows(Lin - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

            detVentas.Rows(Lin - 1)("Descuento") = Descuento

            detVentas.Rows(Lin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Lin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Lin - 1)("Iva") = Iva

        End If

        ' Totals are recomputed here only while dtPresupuestoVenta has no rows.
        If dtPresupuestoVenta.Rows.Count = 0 Then
            MakeTotales()
        End If
    End Sub

    ''' <summary>
    ''' Applies the line grid style, sized to the current form width.
    ''' </summary>
    Private Sub MakeDataStyle()
        EstiloLineasVentaOrden(dgDetalle, Me.Width)
    End Sub
    ''' <summary>
    ''' Clears the entry fields and puts focus on the product code so a new line can be typed.
    ''' </summary>
    Sub agregarNuevoDetalle()
        limpiarDetalle()
        Me.TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' The gross price field is editable only when MODIFICAPRECIO is not 0. Only product,
    ''' description, quantity, price and the two amount fields are cleared; cost fields keep their
    ''' values.
    ''' </summary>
    Private Sub limpiarDetalle()
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""

    End Sub

    ''' <summary>
    ''' Does the reverse of MakeDataSet by copying row Linea back into the entry fields. Setting
    ''' EstadoDetalle = 2 makes the next MakeDataSet replace that row. Linea must already be a valid
    ''' 1-based row number.
    ''' </summary>
    Private Sub CargarLinea()

        Me.TextBox9.Tag = detVentas.Rows(Linea - 1)("CodProducto")
        TextBox9.Text = detVentas.Rows(Linea - 1)("CodigoBarra")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")

        Dim cantidad, precioventabruto, exenta, gravada As Decimal
        cantidad = detVentas.Rows(Linea - 1)("Cantidad")
        precioventabruto = detVentas.Rows(Linea - 1)("Precioventabruto")
        exenta = detVentas.Rows(Linea - 1)("Exenta")
        gravada = detVentas.Rows(Linea - 1)("Gravada")
        TxtMoneda3.TextoSQL(cantidad)
        TxtMoneda4.TextoSQL(precioventabruto)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Saves the current line. It requires a product code and a quantity above zero. Blank quantity
    ''' and price become 0 first, so a blank quantity is rejected while a blank price is accepted as
    ''' 0.
    ''' </summary>
    Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()

        Else

            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
            If CDec(TxtMoneda3.Text) <= 0 Then
                Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()

            Else

                MakeDataSet()
                MakeDataStyle()

                dgDetalle.DataSource = detVentas

                limpiarDetalle()
                If detVentas.Rows.Count > 0 Then
                    Dim Row As Integer
                    Dim Cell As DataGridCell
                    ' Moves the grid cursor to the last line. Once any line exists, TextBox6 and
                    ' TxtMoneda1 are locked.
                    Row = detVentas.Rows.Count - 1
                    Cell = New DataGridCell(Row, 0) ' row, column      
                    dgDetalle.CurrentCell = Cell
                    TextBox6.ReadOnly = True
                    TxtMoneda1.ReadOnly = True
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' With Linea = 0 (no row selected) it offers to clear the whole order: lines, installments,
    ''' budget rows, their grids and the totals. Otherwise it deletes the selected row after
    ''' confirmation and renumbers the remaining rows.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim res, Row As Integer
        Dim ds As DataSet
        Dim Cell As DataGridCell
        If Linea = 0 Then
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                MakeTotales()
                Me.TextBox2.Focus()
                ' Exit Sub skips the rebinding below; a No answer falls through to it instead.
                Exit Sub
            End If
        Else

            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                ds = New DataSet
                ' Linea is reset before the delete, so a failed delete still leaves no row
                ' selected.
                res = Linea - 1
                Linea = 0
                Try

                    detVentas.Rows(res).Delete()
                Catch ex As Exception

                    MsgBox(ex.ToString)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                ' Renumbering keeps Lin equal to position + 1, so appended rows and Linea-based
                ' edits find the right row.
                For res = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(res).Item("Lin") = res + 1
                Next

                EstadoDetalle = 0
                MakeTotales()
                ' TextBox6 is re-enabled only once the order has no lines left.
                If detVentas.Rows.Count = 0 Then
                    Me.TextBox6.Enabled = True
                Else
                    Me.TextBox6.Enabled = False
                End If


            Else
                ' On No, only the grid selection is dropped.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Me.TextBox9.Focus()
            End If

            ' Runs after either answer and clears the entry fields.
            agregarNuevoDetalle()

        End If

        ' Rebinds the grid and moves to the last row, or unbinds it when the table is empty.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Row = detVentas.Rows.Count - 1
            Cell = New DataGridCell(Row, 0) ' row, column      
            dgDetalle.CurrentCell = Cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        Me.TextBox9.Focus()


    End Sub


#End Region

#Region "COBRANZA"
    ''' <summary>
    ''' Rebuilds detCobranza from the installments stored for the number in TextBox1, where Val
    ''' turns non-numeric text into 0. Each installment passes through the entry fields into
    ''' MakeDataSetCobranza, so EstadoDetalle2 must not be 2 or rows get overwritten instead of
    ''' appended. An error stops the loop with a message and keeps rows already added; the grid
    ''' style is applied either way.
    ''' </summary>
    Sub CargaFacturaCobrar()
        detCobranza.Rows.Clear()

        Dim dt As DataTable
        dt = sentVentas.DsRecorrerCuotas(CLng(Val(TextBox1.Text)))

        Dim x As Integer

        LimpiaFormaPago()
        Limpiardetallepago()

        Try


            For x = 0 To dt.Rows.Count - 1
                ' Val lets a non-numeric quota value load as 0 instead of throwing.
                Me.TxtMoneda16.Text = CDbl(Val((dt.Rows(x)("cuota"))))
                Me.TxtMoneda13.Text = CDec(dt.Rows(x)("IMPORTE"))
                Me.TextBox25.Text = dt.Rows(x)("VENCIMIENTO")
                TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)

                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next

        Catch ex As Exception
            Mensaje("No se pudieron cargar todas las cuotas", WinPopup1)
        Finally
            MakeDataStyleCobranza()
        End Try
    End Sub


    ''' <summary>
    ''' Replaces the schedule with installments generated from the total in TxtMoneda12, the count
    ''' in NumericUpDown1 and the start date in TextBox22, using the form's frequency and decimals.
    ''' CDate throws if TextBox22 is not a date.
    ''' </summary>
    Private Sub GeneraCuotas()
        Limpiardetallepago()
        GenerarCuotasVenta(detCobranza, CDec(TxtMoneda12.Text), NumericUpDown1.Value, CDate(TextBox22.Text), frecuencia, canDecimales)
        MakeDataStyleCobranza()
        Me.DgCuotas.DataSource = detCobranza
        MakeTotalesCobranza()
        LimpiaFormaPago()
    End Sub

    ''' <summary>
    ''' Creates the installment table, which must exist before any method reads detCobranza.
    ''' </summary>
    Private Sub MakeTableFpago()
        detCobranza = CuotasVenta()
    End Sub

    ''' <summary>
    ''' Follows the same rule as MakeDataSet: EstadoDetalle2 = 2 overwrites row Linea_2; otherwise a
    ''' row is appended with the next Lin.
    ''' </summary>
    Private Sub MakeDataSetCobranza()
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = Me.TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = Me.TextBox25.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = Me.TxtMoneda13.Text

            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim oRow As DataRow
            Dim Lin As Integer
            Lin = detCobranza.Rows.Count + 1

            oRow = detCobranza.NewRow
            oRow("Lin") = Lin
            detCobranza.Rows.Add(oRow)


            ' A blank quota number defaults to the line number; the third appended row with an
            ' empty TxtMoneda16 gets Cuota 3.
            detCobranza.Rows(Lin - 1)("Cuota") = IIf(Me.TxtMoneda16.Text = "", Lin, Me.TxtMoneda16.Text)
            detCobranza.Rows(Lin - 1)("Vencimiento") = Me.TextBox25.Text
            detCobranza.Rows(Lin - 1)("Importe") = Me.TxtMoneda13.Text

        End If

    End Sub
#End Region


End Class
End Namespace
