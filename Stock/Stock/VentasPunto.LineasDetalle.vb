' Turns the line-entry boxes of this form into rows of the detVentasPunto table and shows that
' table in dgDetalle. agregarDetalle validates the entry. MakeDataSet then computes the discount,
' the exempt or taxed amounts and the tax, and either appends a row or overwrites the row loaded
' by CargarLinea; MakeDataStyle restyles the grid. Linea and EstadoDetalle carry the edit state
' from CargarLinea to MakeDataSet. The Text of txtFocus works as a command string that
' txtFocus_GotFocus reads to decide whether to add a line, clear the entry or keep it. MoverLinea
' draws a frame of six line controls around a given control.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Funcion.Funcion
Imports TxtMoneda

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every amount from the entry boxes with CDec, so each box must hold text convertible to
    ''' Decimal or the conversion throws. The result goes into a new row or into row Linea - 1,
    ''' depending on EstadoDetalle, and MakeTotales runs last so the totals include the change.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim preuni As Decimal = CDec(TxtMoneda4.Text)
        Dim porcdesc As Decimal
        Dim desclinea As Decimal = CDec(TxtMoneda32.Text)
        Dim desc As Decimal
        Dim descunitario As Decimal
        Dim exenta As Decimal
        Dim precioneto As Decimal
        Dim Gravada As Decimal = CDec(TxtMoneda6.Text)
        Dim iva As Decimal
        Dim porciva As Decimal
        Dim ultimocosto As Decimal = CDec(TxtMoneda18.Text)
        Dim Porcenrevendedor As Decimal = CDec(TxtMoneda33.Text)
        Dim preciodolar As Decimal
        Dim preciodolar10 As Decimal = CDec(TxtMoneda19.Text)
        Dim preciodolar5 As Decimal = CDec(TxtMoneda20.Text)
        Dim preciopesos10 As Decimal = CDec(TxtMoneda17.Text)
        Dim preciopesos5 As Decimal = CDec(TxtMoneda21.Text)
        Dim preciopesos0 As Decimal = CDec(TxtMoneda22.Text)
        Dim preciodolar0 As Decimal = CDec(TxtMoneda23.Text)

        ' preciodolar (the divisor used further down) and porciva (the tax rate) come from
        ' different boxes. When CALCIVA is 1 and the taxed amount is nonzero, TxtMoneda23 and
        ' TxtMoneda22 are used; in every other case TxtMoneda20 and TxtMoneda19 are used.
        Dim diez As Boolean = CALCIVA = 1
        If diez = True Then
            ' With Option Strict Off this compares the text as a number, so a text of 0 counts as
            ' an exempt line.
            Dim exen As Boolean = TxtMoneda6.Text = 0
            If exen = True Then
                preciodolar = preciodolar5
                porciva = preciodolar10
            Else
                preciodolar = preciodolar0
                porciva = preciopesos0
            End If
        Else
            preciodolar = preciodolar5
            porciva = preciodolar10
        End If

        porcdesc = desclinea
        ' Discount per unit, rounded to canDecimales; for preuni 1000 and 10 percent, 1000 * 10 /
        ' 100 = 100.
        descunitario = (preuni * porcdesc) / 100
        descunitario = Round(descunitario, canDecimales)

        ' The whole-line discount comes from the unrounded product, not from cantidad *
        ' descunitario; with cantidad 3 it gives 300.
        desc = (cantidad * preuni * porcdesc) / 100
        desc = Round(desc, canDecimales)

        ' A zero taxed amount puts the gross line total in exenta with no tax; otherwise the gross
        ' total goes in Gravada and tax is charged. precioneto is still 0 here because it is a
        ' fresh local, so both branches set it to preuni - descunitario.
        Dim exen1 As Boolean = TxtMoneda6.Text = 0
        If exen1 = True Then
            exenta = cantidad * preuni
            Gravada = 0
            iva = 0
            If precioneto = 0 Then precioneto = preuni - descunitario
        Else
            exenta = 0
            Gravada = cantidad * preuni
            If precioneto = 0 Then precioneto = preuni - descunitario
            Dim PorDescPro As Boolean = TextBox11.Text = 1
            ' When TextBox11 holds 1, the net price is divided by preciodolar and rounded; a zero
            ' preciodolar makes the Decimal division throw.
            If PorDescPro = True Then precioneto = Round(precioneto / preciodolar, canDecimales)
            ' Tax is computed on the net price: cantidad 3, net 900 and porciva 10 give 3 * 900 *
            ' 10 / 100 = 270.
            iva = (cantidad * precioneto * porciva) / 100
        End If

        ' When the two Tags differ, the cost and the TxtMoneda33 value are rescaled by TxtMoneda15
        ' / TxtMoneda1 in Double arithmetic, for example 100 * 2 / 4 = 50. A zero TxtMoneda1
        ' yields Infinity or NaN, and the implicit conversion back to Decimal then throws.
        Dim entrad As Boolean = TextBox10.Tag <> TextBox6.Tag
        If entrad = True Then
            ultimocosto = CDbl(ultimocosto) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)
            Porcenrevendedor = CDbl(Porcenrevendedor) * CDbl(TxtMoneda15.Text) / CDbl(TxtMoneda1.Text)
        End If

        ' True when the table is not yet in myDataSet, so the table is added only once and later
        ' calls reuse it.
        Dim hayDataSet As Boolean = myDataSet.Tables.Contains("detVentasPunto") = False
        If hayDataSet = True Then
            myDataSet.Tables.Add(detVentasPunto)
        End If


        ' The row writes below read TxtMoneda18, 5, 6 and 33 back from their Text, so the computed
        ' values are passed to these boxes first; doing this after the row writes would store the
        ' values as typed.
        TxtMoneda18.TextoSQL(ultimocosto)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(Gravada)
        TxtMoneda33.TextoSQL(Porcenrevendedor)


        ' EstadoDetalle 2 is set by CargarLinea and means row Linea - 1 (Linea is 1-based) is
        ' overwritten. Afterwards that row is selected, and both values are reset to 0 so the next
        ' entry appends.
        Dim EstadoDet As Boolean = EstadoDetalle = 2
        If EstadoDet = True Then
            detVentasPunto.Rows(Linea - 1)!Codigo = TextBox9.Text
            detVentasPunto.Rows(Linea - 1)!Descripcion = TextBox10.Text
            detVentasPunto.Rows(Linea - 1)!Cantidad = TxtMoneda3.Text
            detVentasPunto.Rows(Linea - 1)!precioventabruto = TxtMoneda4.Text
            detVentasPunto.Rows(Linea - 1)!DescuentoLinea = TxtMoneda32.Text
            detVentasPunto.Rows(Linea - 1)!precioventaneto = precioneto
            detVentasPunto.Rows(Linea - 1)!precioventalista = precioventalista
            detVentasPunto.Rows(Linea - 1)!Exenta = TxtMoneda5.Text
            detVentasPunto.Rows(Linea - 1)!Gravada = TxtMoneda6.Text
            detVentasPunto.Rows(Linea - 1)!Iva = iva
            detVentasPunto.Rows(Linea - 1)!PorIva = porciva
            detVentasPunto.Rows(Linea - 1)!PorDesc = porcdesc
            detVentasPunto.Rows(Linea - 1)!Descuento = desc
            detVentasPunto.Rows(Linea - 1)!UltimoCosto = TxtMoneda18.Text
            detVentasPunto.Rows(Linea - 1)!Costopromedio = TxtMoneda33.Text
            detVentasPunto.Rows(Linea - 1)!Eliminado = 0
            ' Each of the three product fields is looked up in PRODUCTOS by barcode TextBox9 and
            ' EmpCodigo, with one call per column.
            detVentasPunto.Rows(Linea - 1)!Porcencomi = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(Linea - 1)!CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(Linea - 1)!CodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            Dim celda As New DataGridCell(Linea - 1, 0)
            dgDetalle.CurrentCell = celda
            dgDetalle.Select(Linea - 1)
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Appending: Lin is Count + 1, and because the row is added at the end, index
            ' nuevaLinea - 1 addresses it; for an empty table Lin is 1 and the index is 0.
            Dim fila As System.Data.DataRow
            Dim nuevaLinea As Integer = detVentasPunto.Rows.Count + 1
            fila = detVentasPunto.NewRow()
            fila("Lin") = nuevaLinea
            detVentasPunto.Rows.Add(fila)
            detVentasPunto.Rows(nuevaLinea - 1)!Codigo = TextBox9.Text
            detVentasPunto.Rows(nuevaLinea - 1)!Descripcion = TextBox10.Text
            detVentasPunto.Rows(nuevaLinea - 1)!Cantidad = TxtMoneda3.Text
            detVentasPunto.Rows(nuevaLinea - 1)!precioventabruto = TxtMoneda4.Text
            detVentasPunto.Rows(nuevaLinea - 1)!precioventaneto = precioneto
            detVentasPunto.Rows(nuevaLinea - 1)!precioventalista = precioventalista
            detVentasPunto.Rows(nuevaLinea - 1)!Exenta = TxtMoneda5.Text
            detVentasPunto.Rows(nuevaLinea - 1)!Gravada = TxtMoneda6.Text
            detVentasPunto.Rows(nuevaLinea - 1)!Iva = iva
            detVentasPunto.Rows(nuevaLinea - 1)!PorIva = porciva
            detVentasPunto.Rows(nuevaLinea - 1)!PorDesc = porcdesc
            detVentasPunto.Rows(nuevaLinea - 1)!Descuento = desc
            detVentasPunto.Rows(nuevaLinea - 1)!DescuentoLinea = TxtMoneda32.Text
            detVentasPunto.Rows(nuevaLinea - 1)!UltimoCosto = TxtMoneda18.Text
            detVentasPunto.Rows(nuevaLinea - 1)!Costopromedio = TxtMoneda33.Text
            detVentasPunto.Rows(nuevaLinea - 1)!Eliminado = 0
            detVentasPunto.Rows(nuevaLinea - 1)!Porcencomi = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(nuevaLinea - 1)!CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentasPunto.Rows(nuevaLinea - 1)!CodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If

        MakeTotales()

    End Sub

    ''' <summary>
    ''' The table style applies only because its MappingName matches the table name. Only the
    ''' columns added here are shown, so Iva, Descuento and the other computed fields stay hidden.
    ''' Columns appear in the order they are added, which puts DescuentoLinea before
    ''' Precioventabruto.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tsquilates As New DataGridTableStyle
        tsquilates.MappingName = "detVentasPunto"
        tsquilates.AlternatingBackColor = Color.LightGray

        Dim toDetVentasPuntoGridColumnStyle As New _
        DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle.MappingName = "Lin"
        toDetVentasPuntoGridColumnStyle.HeaderText = ""
        toDetVentasPuntoGridColumnStyle.Width = 25
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle)

        Dim toDetVentasPuntoGridColumnStyle1 As New _
        DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle1.MappingName = "Codigo"
        toDetVentasPuntoGridColumnStyle1.HeaderText = "Codigo"
        toDetVentasPuntoGridColumnStyle1.Width = 90
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle1)

        Dim toDetVentasPuntoGridColumnStyle2 As New _
        DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle2.MappingName = "Descripcion"
        toDetVentasPuntoGridColumnStyle2.HeaderText = "Descripción"
        toDetVentasPuntoGridColumnStyle2.Width = 220
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle2)

        Dim toDetVentasPuntoGridColumnStyle3 As New _
           DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle3.MappingName = "Cantidad"
        toDetVentasPuntoGridColumnStyle3.HeaderText = "Cantidad"
        toDetVentasPuntoGridColumnStyle3.Width = 60
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle3)

        Dim toDetVentasPuntoGridColumnStyle9 As New _
           DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle9.MappingName = "DescuentoLinea"
        toDetVentasPuntoGridColumnStyle9.HeaderText = "Des.%"
        toDetVentasPuntoGridColumnStyle9.Width = 40
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle9)

        Dim toDetVentasPuntoGridColumnStyle4 As New _
           DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle4.MappingName = "Precioventabruto"
        toDetVentasPuntoGridColumnStyle4.HeaderText = "Precio"
        toDetVentasPuntoGridColumnStyle4.Width = 70
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle4)

        Dim toDetVentasPuntoGridColumnStyle5 As New _
           DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle5.MappingName = "Exenta"
        toDetVentasPuntoGridColumnStyle5.HeaderText = "Exenta"
        toDetVentasPuntoGridColumnStyle5.Width = 70
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle5)

        Dim toDetVentasPuntoGridColumnStyle6 As New _
           DataGridTextBoxColumn
        toDetVentasPuntoGridColumnStyle6.MappingName = "Gravada"
        toDetVentasPuntoGridColumnStyle6.HeaderText = "Gravada"
        toDetVentasPuntoGridColumnStyle6.Width = 70
        tsquilates.GridColumnStyles.Add(toDetVentasPuntoGridColumnStyle6)


        tsquilates.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first keeps exactly one style for this mapping name across repeated calls.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsquilates)
    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea - 1 back into the entry boxes, so Linea must already hold a valid 1-based
    ''' index. Setting EstadoDetalle to 2 makes the next MakeDataSet overwrite this row instead of
    ''' appending a new one.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentasPunto.Rows(Linea - 1)!Codigo
        TextBox10.Text = detVentasPunto.Rows(Linea - 1)!Descripcion
        Dim cantidad As Decimal = CDec(detVentasPunto.Rows(Linea - 1)!Cantidad)
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim preuni As Decimal
        Dim desclinea As Decimal = CDec(detVentasPunto.Rows(Linea - 1)!DescuentoLinea)
        TxtMoneda32.Text = desclinea
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
        preuni = CDec(detVentasPunto.Rows(Linea - 1)!Precioventabruto)
        TxtMoneda4.Text = preuni
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentasPunto.Rows(Linea - 1)!Exenta
        TxtMoneda6.Text = detVentasPunto.Rows(Linea - 1)!Gravada

        Call MakeTotales()

        EstadoDetalle = 2

    End Sub

    ''' <summary>
    ''' Commits the current entry as a line: an empty code is rejected, an empty quantity or price
    ''' is treated as 0, and a zero quantity is rejected.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        Dim cantidad As Boolean = TxtMoneda3.Text = 0
        If cantidad = True Then
            Mensaje("Ingrese la cantidad")
            ' nolimpiar tells txtFocus_GotFocus to stop before clearing the entry, so the typed
            ' values stay on screen for correction.
            txtFocus.Text = "nolimpiar"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detVentasPunto")

        ' True when the table has rows. In that case GroupBox2, GroupBox7 and TextBox6 (whose Tag
        ' MakeDataSet compares) are locked; an empty table instead unbinds the grid and unlocks
        ' TextBox6.
        Dim tablaVacia As Boolean = detVentasPunto.Rows.Count > 0
        If tablaVacia = True Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox6.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox6.Enabled = True
        End If

        Call limpiarDetalle()

        ' Moves the grid cursor to the last row, at index Count - 1.
        Dim i As Integer = detVentasPunto.Rows.Count - 1
        Dim celda As New DataGridCell(i, 0)
        dgDetalle.CurrentCell = celda

        CalcularVuelto()
        cmdAceptaFormaCobro.Enabled = True


    End Sub

    ''' <summary>
    ''' Dispatches on txtFocus.Text. For linea, the text is first set to agregarNuevoDetalle() and
    ''' then agregarDetalle runs; unless validation changed the text to nolimpiar, the second check
    ''' also matches, so a committed line is followed by clearing the entry. An empty code leaves
    ''' the text unchanged, so the entry is cleared too. With nolimpiar the method only refocuses
    ''' TextBox9.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        Dim CargaLinea As Boolean = txtFocus.Text = "linea"
        If CargaLinea = True Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            If txtFocus.Text = "nolimpiar" Then Exit Sub
            TextBox9.Focus()
        End If
        Dim agrega As Boolean = txtFocus.Text = "agregarNuevoDetalle()"
        If agrega = True Then
            Call agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        Dim noLimpiar As Boolean = txtFocus.Text = "nolimpiar"
        If noLimpiar = True Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Draws a tab-shaped outline around objeto with six line controls brought to the front; objeto
    ''' is late bound, so it must have Location, Width and Height. For X 100, Y 50, Width 200: the
    ''' left edge runs from y 25 to 70, the top from x 98 to 282 at y 25, a drop at x 282 down to y
    ''' 50, a step right to x 299, the right edge down to y 70, and the bottom at y 69.
    ''' </summary>
    Public Sub MoverLinea(ByVal objeto As Object, ByVal Mostrar As Boolean)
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
        ' The left and bottom edges use fixed offsets (45 px tall, bottom at Y + 19), while the
        ' right edge follows objeto.Height.
        Linea1.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(objeto.Location.X - 2, objeto.Location.Y + 19, objeto.Width + 4, 3)
        Linea3.SetBounds(objeto.Location.X + objeto.Width - 1, objeto.Location.Y - 2, 3, objeto.Height + 2)
        Linea4.SetBounds(objeto.Location.X + objeto.Width - 16, objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(objeto.Location.X + objeto.Width - 18, objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(objeto.Location.X - 2, objeto.Location.Y - 25, objeto.Width - 16, 3)
    End Sub

End Class
End Namespace
