' Builds and edits the sale detail lines held in the detVentas table. agregarDetalle validates the
' product, quantity, price and average package weight, then calls MakeDataSet, MakeDataStyle and
' limpiarDetalle in that order. MakeDataSet computes the exempt, taxed, discount and tax amounts
' and either overwrites the row at Linea or appends a new row. CargarLinea loads an existing row
' back into the inputs and sets EstadoDetalle to 2, which makes the next MakeDataSet overwrite
' that row instead of adding one. The dtEnvase default view is filtered by line and product, and
' that filter is shared by these methods and ResumenEnvase.
Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every value from the input boxes, so TxtMoneda35 and its Tag must already be set by
    ''' agregarDetalle before this runs.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Pesocomoun As Decimal
        Dim PumPeso As Decimal
        Pesocomoun = TxtMoneda35.Text
        PumPeso = TxtMoneda35.Tag
        Dim Kilo As Decimal = TxtMoneda3.Text
        ' When a minimum is set, the billed quantity becomes minimum times package count instead
        ' of TxtMoneda3. For example, 0.5 and a Tag of 4 give Kilo = 2.
        If Pesocomoun > 0 Then
            Kilo = Pesocomoun * PumPeso
        End If
        Dim PrecioVentaBruto As Decimal = TxtMoneda4.Text
        Dim PorcentajeIva As Decimal
        Dim TotalDescuento As Decimal
        Dim PrecioVentaNeto As Decimal
        Dim PrecioTotalSinIva As Decimal
        Dim PorcentajeDescuento As Decimal
        Dim Descuento As Decimal
        Dim ExentaT As Decimal
        Dim GravadaT As Decimal
        Dim Cantidad As Decimal
        Dim IvaT As Decimal
        Dim PrecioSinIva As Decimal
        Dim PreSinIva As Decimal
        Dim PreSinIvaC As Decimal
        Dim PreSinIvaComprobante As Decimal

        PreSinIvaC = TxtMoneda19.Text
        PreSinIva = TxtMoneda22.Text
        PrecioSinIva = TxtMoneda20.Text
        PreSinIvaComprobante = TxtMoneda23.Text

        Dim CostoProductoAux As Decimal
        Dim CostoProductoAux2 As Decimal
        Dim PrecioVentaProductoAux As Decimal

        Dim PorcentajeDesc As Decimal
        Dim DescGeneralProd As Decimal
        Dim PrecioVentaMinimo As Decimal
        DescGeneralProd = TxtMoneda17.Text
        PrecioVentaMinimo = TxtMoneda21.Text

        ' Chooses the price divisor (CostoProductoAux2) and the tax percent (CostoProductoAux). An
        ' exempt client gets zero for both, so the division further down is skipped and IvaT
        ' becomes 0.
        If ClienteExento = 1 Then
            CostoProductoAux2 = 0
            CostoProductoAux = 0
        Else
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    CostoProductoAux2 = PrecioSinIva
                    CostoProductoAux = PreSinIvaC
                Else
                    CostoProductoAux2 = PreSinIvaComprobante
                    CostoProductoAux = PreSinIva
                End If
            Else
                CostoProductoAux2 = PrecioSinIva
                CostoProductoAux = PreSinIvaC
            End If
        End If

        ' The discount percent comes from TxtMoneda17 when CALCDESC is 1 and from TxtMoneda21
        ' otherwise.
        If CALCDESC = 1 Then
            PorcentajeDesc = DescGeneralProd
        Else
            PorcentajeDesc = PrecioVentaMinimo
        End If
        ' Example: price 100 at 10 percent gives TotalDescuento 10 and PrecioTotalSinIva 90. With
        ' Kilo 2, Descuento is 20, rounded to canDecimales.
        TotalDescuento = PrecioVentaBruto * PorcentajeDesc / 100
        Descuento = Math.Round(((Kilo * (PrecioVentaBruto)) * PorcentajeDesc / 100), canDecimales)
        PrecioTotalSinIva = (PrecioVentaBruto) - TotalDescuento

        ' Only text exactly equal to "0" makes the line exempt. Any other text, including the
        ' empty text left by limpiarDetalle, takes the taxed branch.
        If TxtMoneda6.Text = "0" Then
            ExentaT = Math.Round(Kilo * (PrecioVentaBruto), canDecimales)
            GravadaT = 0
            IvaT = 0
        Else
            ExentaT = 0
            GravadaT = Math.Round(Kilo * (PrecioVentaBruto), canDecimales)
            If ClienteExento <> 1 Then
                ' Removes tax from the discounted unit price. For example, 90 / 1.1 is about
                ' 81.82, and with a 10 percent rate and Kilo 2, IvaT is about 16.36. A zero
                ' divisor here raises a DivideByZeroException.
                PrecioTotalSinIva = PrecioTotalSinIva / CostoProductoAux2
            End If
            IvaT = (Kilo * PrecioTotalSinIva) * CostoProductoAux / 100
        End If
        ' Rounding happens after IvaT has used the unrounded net price.
        PrecioTotalSinIva = Math.Round(PrecioTotalSinIva, canDecimales)
        ' Blank cost boxes are set to "0" so the Decimal assignments below do not fail on empty
        ' text.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"
        PreSinIva = TxtMoneda18.Text
        PreSinIvaC = TxtMoneda31.Text
        ' When the product's currency tag differs from TextBox6's, both costs are converted as
        ' cost × TxtMoneda15 / TxtMoneda1. For example, 10 × 7000 / 1 gives 70000. Only the
        ' last-cost value is rounded.
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim CodCambio As Decimal = TxtMoneda15.Text
            Dim CodCambioF As Decimal = TxtMoneda1.Text
            TxtMoneda18.TextoSQL(Math.Round(((PreSinIva * CodCambio) / CodCambioF), canDecimales))
            TxtMoneda31.TextoSQL((PreSinIvaC * CodCambio) / CodCambioF)
        End If
        ' The computed amounts are written back to the boxes because the row fields further down
        ' read TxtMoneda5 and TxtMoneda6.
        TxtMoneda5.TextoSQL(ExentaT)
        TxtMoneda6.TextoSQL(GravadaT)
        Dim var As String = ""
        ' While cmdGrabar is disabled, the package view is filtered to this line: Linea when
        ' editing, or the next row number when adding. Otherwise the filter set earlier, such as
        ' by CargarLinea, is kept.
        If cmdGrabar.Enabled = False Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & IIf(EstadoDetalle = 2, Linea, detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox9.Tag
        End If
        If dtEnvase.DefaultView.Count > 0 Then
            ' Builds a description suffix of "NumEnvase = Cantidad x Peso" entries joined by " -
            ' ".
            For i As Integer = 0 To dtEnvase.DefaultView.Count - 1
                If var.Equals("") = False Then
                    var = var & " - "
                End If
                var = var & dtEnvase.DefaultView(i)("NumEnvase") & " = " & dtEnvase.DefaultView(i)("Cantidad") & " x " & dtEnvase.DefaultView(i)("Peso")
            Next
            Dim PumPPromedio As Decimal
            If PumPeso > 0 Then
                ' The average per package is the quantity divided by the package count. For
                ' example, 12 / 4 gives PP = 3, rounded to CANDECIMALESCANTIDAD.
                PumPPromedio = CDec(TxtMoneda3.Text) / PumPeso
            Else
                PumPPromedio = 0
            End If
            If PumPPromedio > 0 Then
                var = var & " - " & " PP = " & Math.Round(PumPPromedio, CInt(CANDECIMALESCANTIDAD))
            End If
        End If
        ' The edit path overwrites row Linea - 1, which assumes row position matches the 1-based
        ' Lin. It then resets Linea and EstadoDetalle so that the next save appends.
        If EstadoDetalle = 2 Then
            detVentas.Rows((Me.Linea - 1))("CodProducto") = TextBox9.Tag
            detVentas.Rows((Me.Linea - 1))("CodigoBarra") = TextBox9.Text
            detVentas.Rows((Me.Linea - 1))("Descripcion") = TextBox10.Text & vbCrLf & var
            detVentas.Rows((Me.Linea - 1))("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows((Me.Linea - 1))("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows((Me.Linea - 1))("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows((Me.Linea - 1))("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows((Me.Linea - 1))("Cantidad") = TxtMoneda3.Text
            detVentas.Rows((Me.Linea - 1))("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows((Me.Linea - 1))("precioventaneto") = PrecioTotalSinIva
            detVentas.Rows((Me.Linea - 1))("precioventalista") = precioventalista
            detVentas.Rows((Me.Linea - 1))("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows((Me.Linea - 1))("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows((Me.Linea - 1))("PorIva") = CostoProductoAux
            detVentas.Rows((Me.Linea - 1))("PorDesc") = PorcentajeDesc
            detVentas.Rows((Me.Linea - 1))("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows((Me.Linea - 1))("Descuento") = Descuento
            detVentas.Rows((Me.Linea - 1))("Exenta") = TxtMoneda5.Text
            detVentas.Rows((Me.Linea - 1))("Gravada") = TxtMoneda6.Text
            detVentas.Rows((Me.Linea - 1))("Iva") = IvaT
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' A new row gets Lin = row count + 1. Its fields are filled by index after Add.
            Dim Lin As Integer = detVentas.Rows.Count + 1
            Dim newRow As DataRow = detVentas.NewRow
            newRow("Lin") = Lin
            detVentas.Rows.Add(newRow)
            detVentas.Rows((Lin - 1))("CodProducto") = TextBox9.Tag
            detVentas.Rows((Lin - 1))("CodigoBarra") = TextBox9.Text
            detVentas.Rows((Lin - 1))("Descripcion") = TextBox10.Text & vbCrLf & var
            detVentas.Rows((Lin - 1))("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows((Lin - 1))("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows((Lin - 1))("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows((Lin - 1))("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows((Lin - 1))("Cantidad") = TxtMoneda3.Text
            detVentas.Rows((Lin - 1))("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows((Lin - 1))("precioventaneto") = PrecioTotalSinIva
            detVentas.Rows((Lin - 1))("precioventalista") = precioventalista
            detVentas.Rows((Lin - 1))("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows((Lin - 1))("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows((Lin - 1))("PorIva") = CostoProductoAux
            detVentas.Rows((Lin - 1))("PorDesc") = PorcentajeDesc
            detVentas.Rows((Lin - 1))("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows((Lin - 1))("Descuento") = Descuento
            detVentas.Rows((Lin - 1))("Exenta") = TxtMoneda5.Text
            detVentas.Rows((Lin - 1))("Gravada") = TxtMoneda6.Text
            detVentas.Rows((Lin - 1))("Iva") = IvaT
        End If
        ' Runs after the row has been written, so it works on the updated table.
        MakeTotales()

    End Sub
    ''' <summary>
    ''' The style applies only because MappingName matches the table name "detVentas". Clearing the
    ''' styles before adding keeps a single style on the grid.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim cs As New DataGridTableStyle
        cs.MappingName = "detVentas"
        cs.AlternatingBackColor = Color.LightGray
        cs.AllowSorting = False

        Dim Numero As New DataGridTextBoxColumn
        Numero.MappingName = "Lin"
        Numero.HeaderText = "N°"
        Numero.Width = 30
        cs.GridColumnStyles.Add(Numero)

        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "CodigoBarra"
        Numero.HeaderText = "Producto"
        Numero.Width = 80
        cs.GridColumnStyles.Add(Numero)

        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "Descripcion"
        Numero.HeaderText = ""
        ' The description column takes the width left after subtracting a fixed amount from the
        ' form width.
        Numero.Width = Me.Width - 770
        cs.GridColumnStyles.Add(Numero)

        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "CantidadBruta"
        Numero.HeaderText = "Cantidad Bruta"
        Numero.Width = 100
        Numero.Alignment = HorizontalAlignment.Right
        cs.GridColumnStyles.Add(Numero)

        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "Cantidad"
        Numero.HeaderText = "Cantidad Neta"
        Numero.Width = 100
        Numero.Alignment = HorizontalAlignment.Right
        cs.GridColumnStyles.Add(Numero)

        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "CantidadMinima"
        Numero.HeaderText = "Mínimo"
        Numero.Width = 80
        Numero.Alignment = HorizontalAlignment.Right
        cs.GridColumnStyles.Add(Numero)


        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "Precioventabruto"
        Numero.HeaderText = "Precio"
        Numero.Width = 80
        Numero.Alignment = HorizontalAlignment.Right
        cs.GridColumnStyles.Add(Numero)

        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "Exenta"
        Numero.HeaderText = "Exenta"
        Numero.Width = 80
        Numero.Alignment = HorizontalAlignment.Right
        cs.GridColumnStyles.Add(Numero)

        Numero = New DataGridTextBoxColumn
        Numero.MappingName = "Gravada"
        Numero.HeaderText = "Gravada"
        Numero.Width = 100
        Numero.Alignment = HorizontalAlignment.Right
        cs.GridColumnStyles.Add(Numero)

        ' Taller rows leave room for the two-line description that MakeDataSet writes when
        ' packages exist.
        If dtEnvase.Rows.Count > 0 Then
            cs.PreferredRowHeight = 40
        End If

        cs.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cs)
    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Resets the inputs for a new line. The price box is editable only when MODIFICAPRECIO is not
    ''' 0.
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
        TxtMoneda33.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda35.Text = ""
        TxtMoneda35.Tag = ""
        ' Unlocks the product and quantity boxes that CargarLinea locks for editing.
        TextBox9.ReadOnly = False
        TxtMoneda3.ReadOnly = False
        TextBox13.Text = ""
        TextBox13.Tag = 0
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""

        Label21.Text = ""
        Label39.Text = ""


    End Sub
    ''' <summary>
    ''' Requires Me.Linea to be set to a 1-based row number before the call.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Tag = detVentas.Rows((Me.Linea - 1))("CodProducto")
        TextBox9.Text = detVentas.Rows((Me.Linea - 1))("CodigoBarra")
        Dim Descripcion As String = detVentas.Rows((Me.Linea - 1))("Descripcion")
        ' Cuts the description at the first CR or LF to drop the package suffix. MakeDataSet
        ' always inserts vbCrLf, so the break is found for rows it wrote.
        TextBox10.Text = Descripcion.Substring(0, Descripcion.IndexOfAny("" & vbCrLf & ""))

        Dim CantidadBruta As Decimal = detVentas.Rows((Me.Linea - 1))("CantidadBruta")
        Dim CantidadMinima As Decimal = detVentas.Rows((Me.Linea - 1))("CantidadMinima")
        Dim PesoComoUm As Decimal = detVentas.Rows((Me.Linea - 1))("CantidadEnvase")
        Dim Cantidad As Decimal = detVentas.Rows((Me.Linea - 1))("Cantidad")
        Dim PrecioVentaBruto As Decimal = detVentas.Rows((Me.Linea - 1))("Precioventabruto")

        Dim Exenta As Decimal = detVentas.Rows((Me.Linea - 1))("Exenta")
        Dim Gravada As Decimal = detVentas.Rows((Me.Linea - 1))("Gravada")

        TxtMoneda33.TextoSQL(CantidadBruta)
        TxtMoneda35.TextoSQL(CantidadMinima)
        TxtMoneda35.Tag = PesoComoUm
        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda4.TextoSQL(PrecioVentaBruto)

        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        TextBox9.Focus()
        ' Marks edit mode so that MakeDataSet overwrites this row instead of appending.
        EstadoDetalle = 2
        dtEnvase.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & TextBox9.Tag
        ' Product and quantity cannot change while a line is being edited.
        TextBox9.ReadOnly = True
        TxtMoneda3.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Validates the inputs, then saves the line, rebinds the grid and clears the inputs.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        ' The quantity must be positive. The price is only rejected when it is zero, so a negative
        ' price passes.
        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        Try
            Dim mipesomin As Decimal = Principal.funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            Dim mipesomax As Decimal = Principal.funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            Dim Xenv As Decimal
            ' Counts the packages in the current filtered view whose ControlarPeso is 1, summing
            ' their Cantidad.
            For i As Integer = 0 To dtEnvase.DefaultView.Count - 1
                If CInt(dtEnvase.DefaultView(i)("ControlarPeso")) = 1 Then
                    Xenv = Xenv + CDec(dtEnvase.DefaultView(i)("Cantidad"))
                End If
            Next
            TxtMoneda35.TextoSQL(mipesomin)
            ' With a minimum set but no controlled packages, the count becomes 1, so the average
            ' is the whole quantity.
            If mipesomin > 0 Then
                If Xenv = 0 Then
                    Xenv = 1
                End If
            End If
            TxtMoneda35.Tag = Xenv
            Dim XPpromedio As Decimal
            ' For example, a quantity of 12 over 4 packages gives an average of 3. With minimum 2
            ' and maximum 5 it passes. A maximum of 0 means there is no upper bound.
            XPpromedio = CDec(TxtMoneda3.Text) / Xenv
            If mipesomin > 0 Or mipesomax > 0 Then
                If XPpromedio >= mipesomin And (mipesomax = 0 Or XPpromedio <= mipesomax) Then

                Else
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                    TxtMoneda33.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0

        End Try

        ' The row must be written before the style and binding are refreshed, and the inputs are
        ' cleared last because MakeDataSet reads them.
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        limpiarDetalle()
        ' Selects the last row. Once lines exist, TextBox6 and TxtMoneda1 are made read-only,
        ' since the cost conversion in MakeDataSet compares against TextBox6.Tag and uses
        ' TxtMoneda1.
        If detVentas.Rows.Count > 0 Then
            Dim rowIndex As Integer = Me.detVentas.Rows.Count - 1
            Dim colIndex As Integer = 0
            Dim myCell As DataGridCell = New DataGridCell(rowIndex, colIndex)
            dgDetalle.CurrentCell = myCell
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' Called after the grid update, with the package view still filtered as MakeDataSet left
        ' it.
        ResumenEnvase()
    End Sub
End Class
End Namespace
