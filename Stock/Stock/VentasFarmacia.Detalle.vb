' Keeps the detail lines of a sale in the detVentas DataTable and shows them in the dgDetalle
' grid. agregarDetalle checks the edit boxes and then calls MakeDataSet. MakeDataSet computes the
' exempt, taxed and tax amounts and either overwrites the row that CargarLinea loaded
' (EstadoDetalle = 2, Linea) or appends a new row. It may then add negative-priced apoyo social
' rows linked to the product, and it ends by calling MakeTotales. The text of txtFocus works as a
' flag that, when the box gets focus, decides whether a line is added and the boxes cleared. The
' form fields Linea, ultimaLinea and EstadoDetalle carry state between these calls.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

#Region "DETALLE"

    ''' <summary>
    ''' Builds one detail row from the edit boxes. The amounts depend on TxtMoneda3 (quantity),
    ''' TxtMoneda4 (unit price), TxtMoneda29 (line discount percent), TxtMoneda6 (whose zero or
    ''' non-zero value picks the tax inputs) and CALCIVA. A non-zero lineaPedido is stored in
    ''' LINEAPEDIDO and skips the apoyo social check.
    ''' </summary>
    Private Sub MakeDataSet(Optional lineaPedido As Integer = 0)
        Dim precioVentaNeto As Decimal
        Dim lineanumapoyo As Long
        Dim cantidad As Decimal
        Dim costo As Decimal
        cantidad = CDec(TxtMoneda3.Text)
        costo = CDec(TxtMoneda4.Text)
        Dim precioVentaBruto As Decimal
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim iva As Decimal
        Dim porcIva As Decimal
        Dim porcDesc As Decimal
        Dim descuento As Decimal
        Dim descuentoL As Decimal
        Dim descuentoLinea As Decimal
        Dim precios As Decimal
        Dim preciogb As Decimal
        Dim preciogi As Decimal
        Dim pventab As Decimal
        Dim pventa As Decimal
        Dim porcCom As Decimal
        Dim factorIva As Decimal
        Dim costoPromedio As Decimal
        precios = CDec(TxtMoneda29.Text)
        gravada = CDec(TxtMoneda6.Text)
        ultimocosto = CDec(TxtMoneda18.Text)
        costoPromedio = CDec(TxtMoneda28.Text)
        preciogi = CDec(TxtMoneda19.Text)
        preciogb = CDec(TxtMoneda20.Text)
        pventab = CDec(TxtMoneda21.Text)
        pventa = CDec(TxtMoneda22.Text)
        porcCom = CDec(TxtMoneda23.Text)
        ' Only when CALCIVA is 1 and TxtMoneda6 is non-zero do the divisor and percent come from
        ' TxtMoneda23 and TxtMoneda22. In every other case they come from TxtMoneda20 and
        ' TxtMoneda19.
        If CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                factorIva = preciogb
                porcIva = preciogi
            Else
                factorIva = porcCom
                porcIva = pventa
            End If
        Else
            factorIva = preciogb
            porcIva = preciogi
        End If
        ' The discount is capped at 100, but the exenta/gravada formulas below use the uncapped
        ' precios.
        descuento = precios
        If descuento > 100 Then
            descuento = 100
        End If
        ' For example, quantity 2, price 10000 and discount 10 give a per-unit discount of 1000
        ' and a whole-line discount (descuentoL) of 2000.
        descuentoLinea = (costo * descuento) / 100
        descuentoL = (cantidad * costo * descuento) / 100
        If (TxtMoneda6.Text = 0 And precios <> 100) Or factorIva = 0 Then
            ' With the numbers above, the result is round(2 * (10000 - round(1000))) = 18000.
            exenta = Math.Round(cantidad * (costo - Math.Round((costo * precios) / 100, canDecimales)), canDecimales)
            gravada = 0
            iva = 0
            ' precioVentaNeto is a new local that starts at 0, so the net price is always the
            ' price minus the per-unit discount.
            If precioVentaNeto = 0 Then precioVentaNeto = costo - descuentoLinea
        Else
            exenta = 0
            gravada = Math.Round(cantidad * (costo - Math.Round((costo * precios) / 100, canDecimales)), canDecimales)
            If precioVentaNeto = 0 Then precioVentaNeto = costo - descuentoLinea
            ' The net price is divided by the divisor and then used for the tax. For example, 9000
            ' / 1.1 = 8181.82, and with a percent of 10 and quantity 2 the tax is round(1636.364,
            ' 2) = 1636.36.
            precioVentaNeto = Math.Round((precioVentaNeto / (factorIva)), 2)
            iva = Math.Round((cantidad * precioVentaNeto * porcIva) / 100, 2)
        End If
        '### PARA CONTROLAR SI LA OPERACION ESTA VACIO SE AGREGA LAS TABLAS ###
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        TxtMoneda18.Text = ultimocosto
        ' The row's Exenta and Gravada are read back from these boxes after the TextoSQL calls,
        ' not from the local variables.
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        ' EstadoDetalle 2 is set by CargarLinea. It means Linea (1-based) points at the row being
        ' edited, so that row is overwritten in place.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = precioVentaNeto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = iva
            detVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1)("PorIva") = porcIva
            detVentas.Rows(Linea - 1)("PorDesc") = descuento
            detVentas.Rows(Linea - 1)("Descuento") = descuentoL
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(EmpCodigo))
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(EmpCodigo))
            detVentas.Rows(Linea - 1)("LINEAPEDIDO") = lineaPedido

            ' ultimaLinea keeps the 0-based index of the edited row so agregarDetalle can select
            ' it again. Linea and EstadoDetalle are reset so the next call appends a new row.
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim nrows As Integer
            Dim row As DataRow
            ' Lin is the 1-based position. The new row is then filled through index nrows - 1,
            ' which works because Rows.Add puts it last.
            nrows = detVentas.Rows.Count + 1
            row = detVentas.NewRow()
            row("Lin") = nrows
            detVentas.Rows.Add(row)
            detVentas.Rows(nrows - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(nrows - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(nrows - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(nrows - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(nrows - 1)("precioventaneto") = precioVentaNeto
            detVentas.Rows(nrows - 1)("precioventalista") = precioventalista
            detVentas.Rows(nrows - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(nrows - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(nrows - 1)("Iva") = iva
            detVentas.Rows(nrows - 1)("PorIva") = porcIva
            detVentas.Rows(nrows - 1)("PorDesc") = descuento
            detVentas.Rows(nrows - 1)("Descuento") = descuentoL
            detVentas.Rows(nrows - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(nrows - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(nrows - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(nrows - 1)("Eliminado") = 0
            detVentas.Rows(nrows - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(nrows - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CType(EmpCodigo, String))
            detVentas.Rows(nrows - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CType(EmpCodigo, String))
            detVentas.Rows(nrows - 1)("LINEAPEDIDO") = lineaPedido
            ' -1 tells agregarDetalle to select the last row.
            ultimaLinea = -1
        End If

        ' The apoyo social check runs only while cmdGrabar is enabled and the line does not come
        ' from an order (lineaPedido = 0).
        If cmdGrabar.Enabled = True And lineaPedido = 0 Then
            ' Verifico si tiene descuento de apoyo social
            Dim cantidadnueva As Decimal
            Dim numProd As Long
            Dim cantidadrestante As Long
            Dim linearestante As Long
            cantidadnueva = CDec(TxtMoneda3.Text)
            numProd = CLng(TextBox9.Tag)
            dr = sentVentas.ExisteApoyoSocial(TextBox9.Tag, TextBox5.Text, Val(TextBox2.Tag), CStr(txtNumSucursal.Tag))
            linearestante = 0
            Try
                If dr.HasRows Then
                    ' Elimino los productos que son comunes en el apoyo social y los productos manuales
                    detVentas.DefaultView.RowFilter = "CodProductoApoyo = " & numProd & " "
                    cantidadrestante = detVentas.DefaultView.Count - 1
                    Dim cont As Long
                    ' VB evaluates the For bound only once. Index 0 is deleted repeatedly while
                    ' the count shrinks, and the inner check stops the loop. With 3 matches:
                    ' cantidadrestante goes 2, 1, 0, -1, the third pass deletes the last row, and
                    ' the fourth pass exits because 0 > -1.
                    For cont = 0 To cantidadrestante
                        If cont <= cantidadrestante Then
                            detVentas.DefaultView.Delete(cont)
                            cantidadrestante = cantidadrestante - 1
                            cont = cont - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' The filter is cleared so the grid and later row indexing see the whole table
                    ' again.
                    detVentas.DefaultView.RowFilter = ""
                    ' Pregunto si desea utilizar el descuento
                    If MsgBox("Este detalle tiene un descuento asignado para este paciente. Desea utilizarlo?", _
                            MsgBoxStyle.YesNo, "APOYO SOCIAL") = MsgBoxResult.Yes Then
                        codapoyo = 0
                        ' Only the first codapoyo returned is expanded. linearestante becomes 1
                        ' after it, so any later rows of dr are only read.
                        Do While dr.Read
                            If linearestante = 0 Then
                                codapoyo = dr("codapoyo")
                                dr1 = sentVentas.ApoyoSocialDetalle(codapoyo)
                                While dr1.Read
                                    Dim rowapoyo As DataRow
                                    Dim lineaApoyo As Long
                                    lineaApoyo = detVentas.Rows.Count + 1
                                    rowapoyo = detVentas.NewRow()
                                    rowapoyo("Lin") = lineaApoyo
                                    detVentas.Rows.Add(rowapoyo)
                                    lineanumapoyo = lineanumapoyo + 1
                                    ' These support lines reuse the form's edit boxes as scratch
                                    ' space, so the values the user typed are overwritten here.
                                    ' agregarDetalle clears the boxes afterwards.
                                    TxtMoneda3.Text = 1
                                    TxtMoneda31.Text = 0
                                    TxtMoneda18.Text = 0
                                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                                    TxtMoneda35.Text = 1
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    Dim cant As Decimal
                                    ' cant and nporcIva are read back after TxtMoneda35 is set to
                                    ' 1 and to 0 and passed through TextoSQL. This makes the
                                    ' quantity 1 and sends the line to the exenta branch.
                                    cant = CDec(TxtMoneda35.Text)
                                    TxtMoneda35.Text = dr1("PRECIOVENTA")
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    Dim nprecioVentaBruto As Decimal
                                    nprecioVentaBruto = CDec(TxtMoneda35.Text)
                                    TxtMoneda35.Text = 0
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    Dim nporcIva As Decimal
                                    nporcIva = CDec(TxtMoneda35.Text)
                                    ' The price is rounded to whole units and negated. For
                                    ' example, a PRECIOVENTA of 2500.4 gives -2500, so exenta and
                                    ' Descuento become -2500.
                                    TxtMoneda4.Text = Math.Round(nprecioVentaBruto * cant, 0) * -1
                                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                                    ' Calculo de exenta y gravada
                                    cantidad = CDec(TxtMoneda3.Text)
                                    costo = CDec(TxtMoneda4.Text)
                                    If nporcIva = 0 Then
                                        exenta = cantidad * costo
                                        gravada = 0
                                    Else
                                        gravada = cantidad * costo
                                        exenta = 0
                                    End If

                                    TxtMoneda5.TextoSQL(Math.Round(exenta, canDecimales))
                                    TxtMoneda6.TextoSQL(Math.Round(gravada, canDecimales))

                                    ' The product data comes from the apoyo social detail reader,
                                    ' not from the product that was typed.
                                    detVentas.Rows(lineaApoyo - 1)("CodProducto") = dr1("CODPRODUCTOAPOYO")
                                    detVentas.Rows(lineaApoyo - 1)("Codigo") = dr1("CODIGOBARRAAPOYO")
                                    detVentas.Rows(lineaApoyo - 1)("Descripcion") = dr1("DESPRODUCTOAPOYO")
                                    detVentas.Rows(lineaApoyo - 1)("CodMoneda") = dr1("CODMONEDAPRODUCTOAPOYO")
                                    detVentas.Rows(lineaApoyo - 1)("Cantidad") = TxtMoneda3.Text
                                    detVentas.Rows(lineaApoyo - 1)("precioventabruto") = TxtMoneda4.Text
                                    ' The net and list prices keep the unrounded negated price,
                                    ' for example -2500.4, while precioventabruto holds the
                                    ' rounded -2500.
                                    detVentas.Rows(lineaApoyo - 1)("precioventaneto") = nprecioVentaBruto * -1
                                    detVentas.Rows(lineaApoyo - 1)("precioventalista") = nprecioVentaBruto * -1
                                    detVentas.Rows(lineaApoyo - 1)("Costopromedio") = TxtMoneda31.Text
                                    detVentas.Rows(lineaApoyo - 1)("UltimoCosto") = TxtMoneda18.Text
                                    detVentas.Rows(lineaApoyo - 1)("PorIva") = nporcIva
                                    detVentas.Rows(lineaApoyo - 1)("PorDesc") = 0
                                    detVentas.Rows(lineaApoyo - 1)("Porcencomi") = 0
                                    detVentas.Rows(lineaApoyo - 1)("Descuento") = cantidad * costo
                                    detVentas.Rows(lineaApoyo - 1)("Exenta") = TxtMoneda5.Text
                                    detVentas.Rows(lineaApoyo - 1)("Gravada") = TxtMoneda6.Text
                                    detVentas.Rows(lineaApoyo - 1)("Iva") = 0
                                    detVentas.Rows(lineaApoyo - 1)("CodProductoapoyo") = numProd
                                    detVentas.Rows(lineaApoyo - 1)("DescuentoLinea") = 0
                                    detVentas.Rows(lineaApoyo - 1)("LINEAPEDIDO") = lineaPedido
                                End While
                                linearestante = 1
                            End If
                            dr1.Close()
                        Loop
                    End If
                End If
            Finally
                ' dr is closed in Finally, so it is released even when a row operation or the
                ' MsgBox flow throws.
                dr.Close()
            End Try
        End If
        ' Totals are recalculated after every change, including the support rows.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Builds the grid style for the detVentas table. MappingName has to match the table name for
    ''' the style to apply.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detVentas"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim gridCol As New DataGridTextBoxColumn
        gridCol.MappingName = "Lin"
        gridCol.HeaderText = ""
        gridCol.Width = 25
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "Codigo"
        gridCol.HeaderText = "Codigo"
        gridCol.Width = 100
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "Descripcion"
        gridCol.HeaderText = "Descripción"
        gridCol.Width = 220
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "Cantidad"
        gridCol.HeaderText = "Cantidad"
        gridCol.Width = 70
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "DescuentoLinea"
        gridCol.HeaderText = "Desc.(%)"
        gridCol.Width = 70
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "Porcencomi"
        gridCol.HeaderText = "Comis.(%)"
        gridCol.Width = 70
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "Precioventabruto"
        gridCol.HeaderText = "Precio"
        gridCol.Width = 80
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "Exenta"
        gridCol.HeaderText = "Exenta"
        gridCol.Width = 90
        TableStyle.GridColumnStyles.Add(gridCol)

        gridCol = New DataGridTextBoxColumn
        gridCol.MappingName = "Gravada"
        gridCol.HeaderText = "Gravada"
        gridCol.Width = 90
        TableStyle.GridColumnStyles.Add(gridCol)

        '--------------------------------------
        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Existing styles are cleared first because agregarDetalle calls this after every line,
        ' and a second style for the same table name must not be added.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Clears the edit boxes and puts the cursor back on the code box for the next line.
    ''' </summary>
    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Loads row Linea (1-based) back into the edit boxes. Setting EstadoDetalle to 2 makes the
    ''' next MakeDataSet overwrite this row instead of appending one.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Linea - 1)("codproducto")
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        Dim cantidad As Decimal
        cantidad = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim precios As Decimal
        precios = detVentas.Rows(Linea - 1)("DescuentoLinea")
        TxtMoneda29.Text = precios
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Dim costo As Decimal
        ' codestado is looked up from the product code kept in TextBox9.Tag, which is loaded from
        ' the row's codproducto.
        codestado = CLng(sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, CStr(EmpCodigo)))
        TxtMoneda29.ReadOnly = False
        costo = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = costo
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")
        MakeTotales()
        EstadoDetalle = 2
    End Sub


    ''' <summary>
    ''' Checks for a code, quantity and price before building the row. Empty boxes become 0 so the
    ''' numeric comparisons below do not fail on empty text.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            ' "nolimpia" tells txtFocus_GotFocus to leave the boxes as they are, so the user can
            ' fix the field that was just focused.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        MakeDataSet()
        MakeDataStyle()
        ' The grid is rebound after every line so it picks up the rebuilt style.
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        If detVentas.Rows.Count > 0 Then
            ' Once there are lines, GroupBox2 and GroupBox7 are disabled so they cannot change
            ' while detail rows exist.
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' A negative ultimaLinea means no edited row is remembered, so the last row is selected.
        If ultimaLinea < 0 Then ultimaLinea = detVentas.Rows.Count - 1
        ' After an edit, ultimaLinea holds the 0-based row index; after an append it holds the
        ' last index.
        Dim gridLine As New DataGridCell(ultimaLinea, 0)
        dgDetalle.CurrentCell = gridLine
    End Sub
#End Region

    ''' <summary>
    ''' txtFocus.Text works as a command. "linea" adds the line and then falls through to the
    ''' "agregarNuevoDetalle()" branch to clear the boxes, unless agregarDetalle set "nolimpia". If
    ''' the code box was empty, agregarDetalle leaves the text unchanged, so the boxes are still
    ''' cleared.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' On a failed check, the focus is left where agregarDetalle put it.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub
End Class
End Namespace
