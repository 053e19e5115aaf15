' Builds and edits the detail lines of a point-of-sale sale, kept in the detVentasPunto table
' inside myDataSet and shown in dgDetalle. agregarDetalle validates the entry fields, then
' MakeDataSet prices the line and either appends a row or overwrites the one CargarLinea loaded,
' and MakeDataStyle rebinds the grid. EstadoDetalle and Linea are shared state: CargarLinea sets
' EstadoDetalle to 2 so the next save updates row Linea-1, and MakeDataSet resets both to 0. The
' text of txtFocus acts as a command that its GotFocus handler reads to decide whether to save,
' clear or keep the entry fields.
Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

#Region "Procedimientos"
#Region "procedimientos Detalle"
    ''' <summary>
    ''' Computes the line's discount, exempt or taxable amount and tax, writes the result into the
    ''' table, then refreshes totals through MakeTotales. A nonzero TxtMoneda6 on entry marks the
    ''' product as taxable. Example: quantity 3, price 100, discount 10% gives a unit discount of
    ''' 10, a line discount of 30 and a net price of 90. If exempt, Exenta is 300. If taxable at
    ''' 10%, Iva is 3*90*10/100 = 27. Exenta and Gravada use quantity times the gross price, not the
    ''' net price.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim PorcentajeDescuento As Decimal
        Dim Descuento As Decimal
        Dim Cantidad As Decimal
        Dim Precio As Decimal
        Dim PrecioNeto As Decimal
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim Iva As Decimal
        Dim PorcentajeDescuentoLinea As Decimal
        Dim Descuentolinea As Decimal
        Dim costoPromedio_Producto As Decimal
        Dim ultimocosto As Decimal
        Cantidad = TxtMoneda3.Text
        Precio = TxtMoneda4.Text
        PorcentajeDescuentoLinea = TxtMoneda32.Text

        Gravada = CDec(TxtMoneda6.Text)
        ultimocosto = CDec(TxtMoneda18.Text)
        costoPromedio_Producto = CDec(TxtMoneda33.Text)
        Dim PorcentajeIntervencion As Decimal = CDec(TxtMoneda19.Text)
        Dim PorcentajeIntervencionMinorista As Decimal = CDec(TxtMoneda20.Text)
        Dim PorcenCalculoPorcentajeIva, PorcenCalculoPorcentajeIntervention As Decimal
        Dim PrecioVentaMinorista As Decimal = CDec(TxtMoneda17.Text)
        Dim PorcentajeIntervencionMayorista As Decimal = CDec(TxtMoneda21.Text)
        Dim PorcentajeIvaMayorista As Decimal = CDec(TxtMoneda22.Text)
        Dim PorcentajeIvaMinorista As Decimal = CDec(TxtMoneda23.Text)
        Dim CalculoIva As Boolean = CBool(CALCIVA = 1)
        ' When CALCIVA is 1 and the product is taxable, the Iva and Mayorista percentages are
        ' used. Every other case uses the two Intervencion percentages.
        If CalculoIva = True Then
            If CDec(TxtMoneda6.Text) = 0 Then
                PorcenCalculoPorcentajeIva = PorcentajeIntervencionMinorista
                PorcenCalculoPorcentajeIntervention = PorcentajeIntervencion
            Else
                PorcenCalculoPorcentajeIva = PorcentajeIvaMinorista
                PorcenCalculoPorcentajeIntervention = PorcentajeIvaMayorista
            End If
        Else
            PorcenCalculoPorcentajeIva = PorcentajeIntervencionMinorista
            PorcenCalculoPorcentajeIntervention = PorcentajeIntervencion
        End If
        PorcentajeDescuento = PorcentajeDescuentoLinea
        ' Descuento is per unit and feeds the net price. Descuentolinea covers the whole quantity
        ' and is what gets stored in the Descuento column. Both are rounded to canDecimales.
        Descuento = Precio * PorcentajeDescuento / 100
        Descuento = Math.Round(Descuento, canDecimales)
        Descuentolinea = ((Cantidad * Precio) * PorcentajeDescuento) / 100
        Descuentolinea = Math.Round(Descuentolinea, canDecimales)
        If CDec(TxtMoneda6.Text) = 0 Then
            Exenta = Cantidad * Precio
            Gravada = 0
            Iva = 0
            If PrecioNeto = 0 Then
                PrecioNeto = (Precio - Descuento)
            End If
        Else
            Exenta = 0
            Gravada = Cantidad * Precio
            If PrecioNeto = 0 Then
                PrecioNeto = (Precio - Descuento)
            End If
            ' When TextBox11 holds 1, the net price is divided by the selected Iva factor before
            ' tax is applied. Example: 90 / 1.1 rounds to 81.82 at two decimals, and at 10% Iva
            ' becomes 3*81.82*10/100 = 24.546.
            If TextBox11.Text = 1 Then
                PrecioNeto = Math.Round(PrecioNeto / PorcenCalculoPorcentajeIva, canDecimales)
            End If
            Iva = ((Cantidad * PrecioNeto) * PorcenCalculoPorcentajeIntervention) / 100
        End If
        ' When the two tags differ, both costs are scaled by the ratio TxtMoneda15 / TxtMoneda1
        ' before they are stored. A zero in TxtMoneda1 would make this division fail.
        If TextBox10.Tag <> TextBox6.Tag Then
            ultimocosto = ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text
            costoPromedio_Producto = costoPromedio_Producto * TxtMoneda15.Text / TxtMoneda1.Text
        End If
        ' The table is attached to the dataset on the first save, so the grid can later bind to it
        ' by name.
        If myDataSet.Tables.Contains("detVentasPunto") = False Then
            myDataSet.Tables.Add(detVentasPunto)
        End If

        ' The computed values are written back through TextoSQL, and the rows below read them from
        ' the text boxes.
        TxtMoneda18.TextoSQL(ultimocosto)
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)

        TxtMoneda33.TextoSQL(costoPromedio_Producto)

        ' Edit mode overwrites the row loaded by CargarLinea. Linea is 1-based, hence the -1.
        ' Clearing Linea and EstadoDetalle here makes the next save append again.
        If EstadoDetalle = 2 Then
            detVentasPunto.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentasPunto.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentasPunto.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentasPunto.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentasPunto.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda32.Text
            detVentasPunto.Rows(Linea - 1)("precioventaneto") = PrecioNeto
            detVentasPunto.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentasPunto.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentasPunto.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentasPunto.Rows(Linea - 1)("Iva") = Iva
            detVentasPunto.Rows(Linea - 1)("PorIva") = PorcenCalculoPorcentajeIntervention
            detVentasPunto.Rows(Linea - 1)("PorDesc") = PorcentajeDescuento
            detVentasPunto.Rows(Linea - 1)("Descuento") = Descuentolinea
            detVentasPunto.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentasPunto.Rows(Linea - 1)("Costopromedio") = TxtMoneda33.Text

            detVentasPunto.Rows(Linea - 1)("Eliminado") = 0
            ' These three product fields are looked up by barcode (TextBox9) and company
            ' (EmpCodigo). Each lookup runs on every save.
            detVentasPunto.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Dim dtgConcepto As New DataGridCell(Linea - 1, 0)
            dgDetalle.CurrentCell = dtgConcepto
            dgDetalle.Select((Linea - 1))
            Linea = 0
            EstadoDetalle = 0

        Else
            Dim NewRow As DataRow
            Dim RowAfectado As Integer
            ' Lin numbers rows from 1 in insertion order. The new row's index is therefore
            ' RowAfectado-1, which assumes no rows have been removed from the middle.
            RowAfectado = detVentasPunto.Rows.Count + 1
            NewRow = detVentasPunto.NewRow()
            NewRow("Lin") = RowAfectado
            detVentasPunto.Rows.Add(NewRow)
            detVentasPunto.Rows(RowAfectado - 1)("Codigo") = TextBox9.Text
            detVentasPunto.Rows(RowAfectado - 1)("Descripcion") = TextBox10.Text
            detVentasPunto.Rows(RowAfectado - 1)("Cantidad") = TxtMoneda3.Text
            detVentasPunto.Rows(RowAfectado - 1)("precioventabruto") = TxtMoneda4.Text
            detVentasPunto.Rows(RowAfectado - 1)("precioventaneto") = PrecioNeto
            detVentasPunto.Rows(RowAfectado - 1)("precioventalista") = precioventalista
            detVentasPunto.Rows(RowAfectado - 1)("Exenta") = TxtMoneda5.Text
            detVentasPunto.Rows(RowAfectado - 1)("Gravada") = TxtMoneda6.Text
            detVentasPunto.Rows(RowAfectado - 1)("Iva") = Iva
            detVentasPunto.Rows(RowAfectado - 1)("PorIva") = PorcenCalculoPorcentajeIntervention
            detVentasPunto.Rows(RowAfectado - 1)("PorDesc") = PorcentajeDescuento
            detVentasPunto.Rows(RowAfectado - 1)("Descuento") = Descuentolinea
            detVentasPunto.Rows(RowAfectado - 1)("DescuentoLinea") = TxtMoneda32.Text
            detVentasPunto.Rows(RowAfectado - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentasPunto.Rows(RowAfectado - 1)("Costopromedio") = TxtMoneda33.Text

            detVentasPunto.Rows(RowAfectado - 1)("Eliminado") = 0
            detVentasPunto.Rows(RowAfectado - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(RowAfectado - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(RowAfectado - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        End If

        Call MakeTotales()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid's column layout for detVentasPunto and makes the grid read-only. Existing
    ''' styles are cleared first, so repeated calls after each save replace the layout instead of
    ''' stacking duplicates. Only the listed columns are shown, even though the table holds more.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dgStyle As New DataGridTableStyle
        dgStyle.MappingName = "detVentasPunto"
        dgStyle.AlternatingBackColor = Color.LightGray

        Dim lineas As New DataGridTextBoxColumn
        lineas.MappingName = "Lin"
        lineas.HeaderText = ""
        lineas.Width = 25
        dgStyle.GridColumnStyles.Add(lineas)

        Dim codigo As New DataGridTextBoxColumn
        codigo.MappingName = "Codigo"
        codigo.HeaderText = "Codigo"
        codigo.Width = 110
        dgStyle.GridColumnStyles.Add(codigo)

        Dim descripcion As New DataGridTextBoxColumn
        descripcion.MappingName = "Descripcion"
        descripcion.HeaderText = "Descripción"
        descripcion.Width = 220
        dgStyle.GridColumnStyles.Add(descripcion)

        Dim cantidad As New DataGridTextBoxColumn
        cantidad.MappingName = "Cantidad"
        cantidad.HeaderText = "Cantidad"
        cantidad.Width = 60
        dgStyle.GridColumnStyles.Add(cantidad)

        Dim descuento As New DataGridTextBoxColumn
        descuento.MappingName = "DescuentoLinea"
        descuento.HeaderText = "Des.%"
        descuento.Width = 40
        dgStyle.GridColumnStyles.Add(descuento)


        Dim precioventabruto As New DataGridTextBoxColumn
        precioventabruto.MappingName = "Precioventabruto" 'PrecioVentaBruto
        precioventabruto.HeaderText = "Precio"
        precioventabruto.Width = 70
        dgStyle.GridColumnStyles.Add(precioventabruto)

        Dim exenta As New DataGridTextBoxColumn
        exenta.MappingName = "Exenta"
        exenta.HeaderText = "Exenta"
        exenta.Width = 70
        dgStyle.GridColumnStyles.Add(exenta)

        Dim gravada As New DataGridTextBoxColumn
        gravada.MappingName = "Gravada"
        gravada.HeaderText = "Gravada"
        gravada.Width = 70
        dgStyle.GridColumnStyles.Add(gravada)

        dgStyle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dgStyle)

    End Sub

    ''' <summary>
    ''' Starts a fresh entry by clearing the detail fields and putting the cursor on the product
    ''' code box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Call limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea-1 back into the entry fields for editing. Linea must already hold a valid
    ''' 1-based line number. Values pass through Decimal and TextoSQL so they display in the boxes'
    ''' numeric format. Setting EstadoDetalle to 2 makes the next MakeDataSet update this row
    ''' instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentasPunto.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentasPunto.Rows(Linea - 1)("Descripcion")
        Dim Cantidad As Decimal = detVentasPunto.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = Cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim Precio As Decimal
        Dim Descuento As Decimal = detVentasPunto.Rows(Linea - 1)("DescuentoLinea")
        TxtMoneda32.Text = Descuento
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        Precio = detVentasPunto.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = Precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detVentasPunto.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentasPunto.Rows(Linea - 1)("Gravada")
        Call MakeTotales()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Saves the current entry as a detail line. An empty code or a zero quantity stops the save.
    ''' Blank quantity or price is treated as 0.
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
            ' Marking txtFocus with "nolimpia" tells the focus handler to keep what the user typed
            ' instead of clearing the fields.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
        End If
        ' Edit mode is captured here because MakeDataSet resets EstadoDetalle to 0.
        Dim editandoLinea As Boolean = (EstadoDetalle = 2)
        MakeDataSet()
        MakeDataStyle()
        Me.dgDetalle.DataSource = myDataSet.tables("detVentasPunto")
        ' While the sale has lines, GroupBox2, GroupBox7 and TextBox6 are locked. If there are
        ' none, the grid is unbound and TextBox6 is re-enabled.
        If detVentasPunto.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox6.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox6.Enabled = True
        End If
        Call limpiarDetalle()

        Dim fila As Integer
        ' Only newly appended lines move the grid cursor to the last row. An edit keeps the
        ' selection MakeDataSet already set.
        If Not editandoLinea Then
            fila = detVentasPunto.Rows.Count - 1
            Dim dtgConcepto As New DataGridCell(fila, 0)
            dgDetalle.CurrentCell = dtgConcepto
        End If

        Call CalcularVuelto()
        cmdAceptaFormaCobro.Enabled = True

    End Sub
#End Region
#End Region

#Region "Eventos Propios"

    ''' <summary>
    ''' The checks run in sequence and each can see the change the previous one made. "linea" is
    ''' first rewritten to "agregarNuevoDetalle()" and then the save runs. If validation replaced it
    ''' with "nolimpia", the handler stops. Otherwise the second check sees "agregarNuevoDetalle()"
    ''' and clears the fields for the next item.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As System.Object, e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            Call TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Draws an outline around control a using six line controls, brought to front and shown or
    ''' hidden by Mostrar. The outline runs from 25 pixels above the control down to its edges.
    ''' Example: a at (100,50) and 80 wide places Linea1 at (98,25), 3 by 45, and Linea2 at (98,69),
    ''' 84 by 3. Since a is an Object, Location, Width and Height are resolved at run time.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

End Class
End Namespace
