' Builds and edits the detail lines of a retail sale held in the detVentas table.
' MakeDataSet_06052024 reads the entry boxes and works out the exempt or taxed amount, discount,
' net price and VAT. It then overwrites the row at Me.Linea when EstadoDetalle is 2, or appends a
' new row, and finishes with MakeTotales. CargarLinea does the reverse: it loads a row back into
' the boxes, sets EstadoDetalle to 2 and filters dtEnvase and dtTDJRegalo to that line, so the
' next save updates instead of appending. limpiarDetalle resets the entry controls and
' MakeDataStyle lays out the grid bound to detVentas.
Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When sedeco is nonzero it raises the stored net price and is written to the SEDECO column,
    ''' but only in the new-row branch.
    ''' </summary>
    Private Sub MakeDataSet_06052024(Optional ByVal sedeco As Decimal = 0)

        ' The Text and Tag values are converted implicitly to Decimal.
        Dim cantbruta As Decimal = TxtMoneda35.Text
        Dim cantenvase As Decimal = TxtMoneda35.Tag
        Dim cantnetasinporencomi As Decimal = TxtMoneda3.Text
        Dim cantpesabledes As Decimal = TxtMoneda33.Text
        ' A gross package count overrides the typed quantity, for example 3 packages times 12
        ' units per package gives 36.
        If cantbruta > 0 Then cantnetasinporencomi = cantbruta * cantenvase

        Dim precio As Decimal = TxtMoneda4.Text
        Dim ivaexento As Decimal
        Dim ivaaexento As Decimal
        Dim ivagravado As Decimal
        Dim ivaagravado As Decimal

        Dim cantotaliva As Decimal
        Dim cantidad As Decimal
        Dim cantidaddesbruta As Decimal
        Dim precioneto As Decimal
        Dim porcendecto As Decimal
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim porciva As Decimal

        ivaagravado = TxtMoneda19.Text
        ivagravado = TxtMoneda22.Text
        ivaaexento = TxtMoneda20.Text
        ivaexento = TxtMoneda23.Text

        Dim ivacambiadoaexento As Decimal
        Dim ivacambiadoaagravado As Decimal
        Dim ivacambiadoagravado As Decimal
        Dim ivacambiadoexento As Decimal
        Dim des As Decimal = TxtMoneda17.Text
        Dim desbruto As Decimal = TxtMoneda21.Text
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    ivacambiadoagravado = ivaaexento
                    ivacambiadoexento = ivaagravado
                Else
                    ivacambiadoagravado = ivaexento
                    ivacambiadoexento = ivagravado
                End If
            Else
                ivacambiadoagravado = ivaaexento
                ivacambiadoexento = ivaagravado
            End If
        Else
            ivacambiadoagravado = 0
            ivacambiadoexento = 0
        End If

        Dim descuento As Decimal
        ' CALCDESC chooses between the net discount percentage and the gross discount percentage.
        If CALCDESC = 1 Then
            descuento = des
        Else
            descuento = desbruto
        End If

        ' Discount per unit, for example price 200 at 5 percent gives 10.
        Dim porcendescuen As Decimal = precio * descuento / 100
        ' Discount for the whole line, rounded to canDecimales, for example 3 times 200 times
        ' 5/100 gives 30.
        Dim descmonto As Decimal = CType(System.Math.Round(CType((cantnetasinporencomi * precio * descuento / 100), Decimal), canDecimales), Decimal)
        Dim preciosindescto As Decimal
        ' With sedeco the per-unit discount is not subtracted. Instead sedeco is spread over the
        ' quantity box, for example 200 + 50/5 gives 210. This uses TxtMoneda3, not the quantity
        ' derived from the package count.
        If sedeco <> 0 Then
            preciosindescto = precio + (sedeco / CDec(TxtMoneda3.Text))
        Else
            preciosindescto = precio - porcendescuen
        End If

        ' The exempt or taxed amount is quantity times the undiscounted gross price, for example
        ' 36 times 2.5 gives 90. Only one of the two is nonzero.
        If TxtMoneda6.Text = "0" Then
            exenta = System.Math.Round(cantnetasinporencomi * precio, canDecimales)
            gravada = 0
            ivagravado = 0
        Else
            exenta = 0
            gravada = System.Math.Round(cantnetasinporencomi * precio, canDecimales)
            ' For a non-exempt client the net price is divided by the divisor. VAT is then
            ' quantity times that price times the rate, for example 110 / 1.1 gives 100, and 2
            ' times 100 times 10/100 gives 20.
            If ClienteExento <> 1 Then preciosindescto = preciosindescto / ivacambiadoagravado
            ivagravado = (cantnetasinporencomi * preciosindescto * ivacambiadoexento / 100)
        End If
        ' Rounding happens after VAT is computed, so VAT uses the unrounded net price.
        preciosindescto = System.Math.Round(preciosindescto, canDecimales)
        ' Blank cost boxes are set to "0" because converting an empty string to Decimal would
        ' throw.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"
        Dim cpp As Decimal = TxtMoneda18.Text
        Dim cp As Decimal = TxtMoneda31.Text

        ' When the product currency code differs from TextBox6.Tag, both costs are rescaled by
        ' TxtMoneda15 / TxtMoneda1. Only the last cost is rounded.
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim tca As Decimal = TxtMoneda15.Text
            Dim mo As Decimal = TxtMoneda1.Text
            TxtMoneda18.TextoSQL(System.Math.Round(((cpp * tca) / mo), canDecimales))
            TxtMoneda31.TextoSQL((cp * tca) / mo)
        End If

        ' The amounts are written back to the boxes, and the row fields below are read from these
        ' boxes.
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        Dim detallelote As String = ""
        ' While cmdGrabar is disabled, the package view is filtered to the next line number and
        ' this product. Otherwise the view keeps whatever filter is already set, such as the one
        ' CargarLinea applies.
        If cmdGrabar.Enabled = False Then dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
        If dtEnvase.DefaultView.Count > 0 Then
            Dim pesoneto As Decimal
            Dim i As Integer
            Dim x As Integer
            Dim pesopromedio As Decimal
            ' Builds a suffix such as "E1 = 2 x 10.5 (L= A3) - E2 = 1 x 9", adding the lot only
            ' when LOTE is not blank.
            For x = 0 To dtEnvase.DefaultView.Count - 1
                If Not detallelote.Equals("") Then detallelote = detallelote & " - "
                detallelote = detallelote & dtEnvase.DefaultView.Item(x)("NumEnvase") & " = " & dtEnvase.DefaultView.Item(x)("Cantidad") & " x " & dtEnvase.DefaultView.Item(x)("Peso")
                If dtEnvase.DefaultView.Item(x)("LOTE") <> "" Then
                    detallelote = detallelote & " (L= " & dtEnvase.DefaultView.Item(x)("LOTE") & ")"
                End If
            Next
            ' The filter is cleared once the suffix is built, so later readers see every package
            ' row.
            dtEnvase.DefaultView.RowFilter = ""
            ' The average weight is the quantity divided by the units per package, for example 36
            ' / 12 gives 3. For a 12-character code whose check returns 0, the quantity is first
            ' multiplied by the value Descripcion_Tabla returns. With no package count the average
            ' weight is 0 and is not shown.
            If cantenvase > 0 Then
                If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0 Then
                    Dim pesable As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    pesopromedio = (CDec(TxtMoneda3.Text) * pesable) / cantenvase
                Else
                    pesopromedio = CDec(TxtMoneda3.Text) / cantenvase
                End If
            Else
                pesopromedio = 0
            End If

            ' Appends the average weight, rounded to CANDECIMALESCANTIDAD decimal places.
            If pesopromedio > 0 Then detallelote = detallelote & " - PP = " & System.Math.Round(pesopromedio, CInt(CANDECIMALESCANTIDAD))
        End If
        ' EstadoDetalle 2, set by CargarLinea, means the 1-based row Me.Linea is edited in place.
        ' Both values are reset afterwards, so the next call appends a new row.
        If EstadoDetalle = 2 Then

            detVentas.Rows(Me.Linea - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(Me.Linea - 1).Item("CodigoBarra") = TextBox9.Text
            ' Name, line break, then the package detail. CargarLinea recovers the name by cutting
            ' at this line break.
            detVentas.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text & vbCrLf & detallelote
            detVentas.Rows(Me.Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Me.Linea - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Me.Linea - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Me.Linea - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1).Item("precioventaneto") = preciosindescto
            detVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            ' PorIva receives the rate, not the divisor.
            detVentas.Rows(Me.Linea - 1).Item("PorIva") = ivacambiadoexento
            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = descuento
            detVentas.Rows(Me.Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("Descuento") = descmonto
            detVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1).Item("Iva") = ivagravado

            Me.Linea = 0
            EstadoDetalle = 0
        Else

            ' The new line number is the row count plus 1. The row is added before its fields are
            ' filled, and Rows.Add appends at the end, so index item - 1 addresses it.
            Dim item As Integer = detVentas.Rows.Count + 1
            Dim dRow As DataRow = detVentas.NewRow()
            dRow("Lin") = item
            detVentas.Rows.Add(dRow)
            detVentas.Rows(item - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(item - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(item - 1).Item("Descripcion") = TextBox10.Text & vbCrLf & detallelote
            detVentas.Rows(item - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(item - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(item - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(item - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(item - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(item - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(item - 1).Item("precioventaneto") = preciosindescto
            detVentas.Rows(item - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(item - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(item - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(item - 1).Item("PorIva") = ivacambiadoexento
            detVentas.Rows(item - 1).Item("PorDesc") = descuento
            detVentas.Rows(item - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(item - 1).Item("Descuento") = descmonto
            detVentas.Rows(item - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(item - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(item - 1).Item("Iva") = ivagravado
            If sedeco <> 0 Then
                detVentas.Rows(item - 1).Item("SEDECO") = sedeco
            Else
                detVentas.Rows(item - 1).Item("SEDECO") = 0
            End If

        End If
        ' Runs after both the edit branch and the append branch.
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Defines the grid columns for the detVentas table. The description column takes the form
    ''' width minus 770 pixels.
    ''' </summary>
    Private Sub MakeDataStyle()

        'Estilo de la grilla 2
        Dim dataTableStyle As New DataGridTableStyle
        dataTableStyle.MappingName = "detVentas"
        dataTableStyle.AlternatingBackColor = Color.LightGray
        dataTableStyle.AllowSorting = False


        Dim TxtMonedaBoxColumStyle2 As New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "Lin"
        TxtMonedaBoxColumStyle2.HeaderText = "N°"
        TxtMonedaBoxColumStyle2.Width = 30
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "CodigoBarra"
        TxtMonedaBoxColumStyle2.HeaderText = "Producto"
        TxtMonedaBoxColumStyle2.Width = 100
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)


        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "Descripcion"
        TxtMonedaBoxColumStyle2.HeaderText = ""
        TxtMonedaBoxColumStyle2.Width = Me.Width - 770
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "CantidadBruta"
        TxtMonedaBoxColumStyle2.HeaderText = "Cantidad Bruta"
        TxtMonedaBoxColumStyle2.Width = 100
        TxtMonedaBoxColumStyle2.Alignment = HorizontalAlignment.Right
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "Cantidad"
        TxtMonedaBoxColumStyle2.HeaderText = "Cantidad Neta"
        TxtMonedaBoxColumStyle2.Width = 100
        TxtMonedaBoxColumStyle2.Alignment = HorizontalAlignment.Right
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "CantidadMinima"
        TxtMonedaBoxColumStyle2.HeaderText = "Mínimo"
        TxtMonedaBoxColumStyle2.Width = 80
        TxtMonedaBoxColumStyle2.Alignment = HorizontalAlignment.Right
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "Precioventabruto"
        TxtMonedaBoxColumStyle2.HeaderText = "Precio"
        TxtMonedaBoxColumStyle2.Width = 80
        TxtMonedaBoxColumStyle2.Alignment = HorizontalAlignment.Right
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "Exenta"
        TxtMonedaBoxColumStyle2.HeaderText = "Exenta"
        TxtMonedaBoxColumStyle2.Width = 80
        TxtMonedaBoxColumStyle2.Alignment = HorizontalAlignment.Right
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        TxtMonedaBoxColumStyle2 = New DataGridTextBoxColumn
        TxtMonedaBoxColumStyle2.MappingName = "Gravada"
        TxtMonedaBoxColumStyle2.HeaderText = "Gravada"
        TxtMonedaBoxColumStyle2.Width = 100
        TxtMonedaBoxColumStyle2.Alignment = HorizontalAlignment.Right
        dataTableStyle.GridColumnStyles.Add(TxtMonedaBoxColumStyle2)

        ' Rows become 40 pixels tall when either the package table or the gift table has rows, so
        ' the two-line description fits.
        If dtEnvase IsNot Nothing Then
            If dtEnvase.Rows.Count > 0 Then
                dataTableStyle.PreferredRowHeight = 40
            End If
        End If
        If dtTDJRegalo IsNot Nothing Then
            If dtTDJRegalo.Rows.Count > 0 Then
                dataTableStyle.PreferredRowHeight = 40
            End If
        End If

        dataTableStyle.SelectionBackColor = Color.PaleGreen
        ' TableStyles is cleared before adding, because a second style with the same mapping name
        ' cannot be added to the collection.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dataTableStyle)
    End Sub
    ''' <summary>
    ''' Clears the entry area and puts the cursor in the product code box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    Private Sub limpiarDetalle()
        ' The price box is editable only when MODIFICAPRECIO is not 0.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' Volcar1 is brought to the front and Volcar2 is sent behind it.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda35.Text = ""
        TxtMoneda35.Tag = ""
        TextBox9.ReadOnly = False
        TxtMoneda3.ReadOnly = False
        ' The authorization, length-12 and gift-loop flags go back to 0 for the next product.
        autorizado = 0
        banlong12 = 0
        TextBox13.Text = ""
        TextBox13.Tag = 0
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""
        vueltaregalo = 0
        Label21.Text = ""
        Label39.Text = ""
    End Sub
    ''' <summary>
    ''' Loads the 1-based row Me.Linea of detVentas into the entry boxes for editing.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Me.Linea - 1).Item("CodProducto")
        TextBox9.Text = detVentas.Rows(Me.Linea - 1).Item("CodigoBarra")
        funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, CANDECIMALESCANTIDAD, EmpCodigo, Me.Name)
        Dim codigofabrica As String = detVentas.Rows(Me.Linea - 1).Item("Descripcion")
        ' The name is the description up to the first CR or LF. Rows written by
        ' MakeDataSet_06052024 always contain vbCrLf; without it IndexOfAny returns -1 and
        ' Substring throws.
        TextBox10.Text = codigofabrica.Substring(0, codigofabrica.IndexOfAny(CType(vbCrLf, Char())))
        Dim cantbruta As Decimal = detVentas.Rows(Me.Linea - 1).Item("CantidadBruta")
        ' CantidadMinima goes back to TxtMoneda35, and CantidadEnvase goes back to its Tag,
        ' mirroring how they were saved.
        Dim cantneta As Decimal = detVentas.Rows(Me.Linea - 1).Item("CantidadMinima")
        Dim cantenvase As Decimal = detVentas.Rows(Me.Linea - 1).Item("CantidadEnvase")
        Dim cantidad As Decimal = detVentas.Rows(Me.Linea - 1).Item("Cantidad")
        Dim precio As Decimal = detVentas.Rows(Me.Linea - 1).Item("Precioventabruto")
        Dim exenta As Decimal = detVentas.Rows(Me.Linea - 1).Item("Exenta")
        Dim gravada As Decimal = detVentas.Rows(Me.Linea - 1).Item("Gravada")
        TxtMoneda33.TextoSQL(cantbruta)
        TxtMoneda35.TextoSQL(cantneta)
        TxtMoneda35.Tag = cantenvase
        TxtMoneda3.TextoSQL(cantidad)
        TxtMoneda4.TextoSQL(precio)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        ' Switches the next save into edit mode for this row.
        EstadoDetalle = 2
        eliminardetallesgrilla = 0
        ' Filters the package view and the gift view to this line and product, so the next save
        ' rebuilds the detail from this line's rows.
        dtEnvase.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & TextBox9.Tag
        dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & TextBox9.Tag
        TextBox9.ReadOnly = True
        ' A product with PESABLE 0 gets an editable quantity, unless its TDJREGALO flag is 1. The
        ' two flags stay True only while focus moves, so handlers run by that focus change see
        ' them.
        If funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 0 Then
            TxtMoneda3.ReadOnly = False
            NoForzarBajaLineaParaPoderAplicarLosDescuentos = True
            banIgnorarFocusPorStock = True

            If funcion.Validar_Tabla("ISNULL(TDJREGALO,0)", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                TxtMoneda3.ReadOnly = True
                TextBox9.Focus()
            Else
                TxtMoneda3.Focus()
            End If
            NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
            banIgnorarFocusPorStock = False
        Else
            ' For any other PESABLE value the quantity stays read-only and focus returns to the
            ' product code.
            TxtMoneda3.ReadOnly = True
            TextBox9.Focus()
        End If
    End Sub
End Class
End Namespace
