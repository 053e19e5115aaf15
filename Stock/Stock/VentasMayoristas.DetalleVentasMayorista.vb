' Handles the detail lines of a wholesale sale. agregarDetalle checks the entry fields, then
' MakeDataSet works out the discount and tax figures and either overwrites the row picked by
' CargarLinea or appends a new row to detVentas. MakeDataStyle and the grid binding then refresh
' dgDetalle. The hidden txtFocus box carries the next step as its Text, and its GotFocus handler
' chains adding a line with clearing the fields. The shared form fields Linea, EstadoDetalle and
' ultimaLinea connect editing a row with where the grid cursor goes next.
Imports System.Data
Imports System.Data.OleDb
Imports Funcion.Funcion
Imports stock.Principal
Imports sent

Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the entry boxes as Decimal, so any box that is not numeric raises a conversion error
    ''' before the table is touched. The quantity box goes into precioventabruto and the unit price
    ''' box into precioventaneto, and the formulas below use them in that sense.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim precioventabruto As Decimal = TxtMoneda3.Text
        Dim precioventaneto As Decimal = TxtMoneda4.Text
        Dim exenta, gravada, iva, montoGravada, precioventalista, costopromedio, MontoDescuento, porcescuento As Decimal
        Dim porDescuento As Decimal = TxtMoneda29.Text
        Dim porcPrecio As Decimal = TxtMoneda30.Text
        montoGravada = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        costopromedio = TxtMoneda28.Text
        Dim pordesc6, pordesc5 As Decimal
        Dim pordesc4 As Decimal = TxtMoneda19.Text
        Dim pordesc3 As Decimal = TxtMoneda20.Text
        Dim costoListaIva, porcIva, Descuento, pordesc7 As Decimal
        Dim pordesc As Decimal = TxtMoneda17.Text
        pordesc7 = TxtMoneda21.Text
        pordesc6 = TxtMoneda22.Text
        pordesc5 = TxtMoneda23.Text
        ' With CALCIVA = 1, the divisor and rate come from boxes 23 and 22 when Gravada is
        ' non-zero, and from boxes 20 and 19 otherwise; any other CALCIVA value always uses boxes
        ' 20 and 19.
        If CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                porcIva = pordesc3
                costoListaIva = pordesc4
            Else
                porcIva = pordesc5
                costoListaIva = pordesc6
            End If
        Else
            porcIva = pordesc3
            costoListaIva = pordesc4
        End If
        Descuento = porDescuento
        ' The cap stops the per-unit discount from exceeding the unit price, so MontoDescuento is
        ' never larger than precioventaneto.
        If Descuento > 100 Then Descuento = 100
        MontoDescuento = precioventaneto * Descuento / 100
        MontoDescuento = Math.Round(MontoDescuento, 2)

        ' This is the whole-line discount, quantity times price times percent. For example, 3
        ' units at 10 with a 10% discount gives MontoDescuento 1.00 and porcescuento 3.00.
        porcescuento = Math.Round((precioventabruto * precioventaneto * Descuento / 100), 2)
        ' And binds tighter than Or, so this reads (Gravada = 0 And discount <> 100) Or porcIva =
        ' 0. A zero divisor therefore always takes the exempt branch, which keeps the divisions in
        ' the Else branch from dividing by zero.
        If TxtMoneda6.Text = 0 And porDescuento <> 100 Or porcIva = 0 Then
            ' Here the line amount uses porDescuento as entered, not the capped Descuento.
            exenta = Math.Round(precioventabruto * (precioventaneto - (precioventaneto * porDescuento) / 100), 2)
            gravada = 0
            iva = 0
            ' The local precioventalista is still zero here, so it is always set to the unit price
            ' less the per-unit discount.
            If precioventalista = 0 Then
                precioventalista = (precioventaneto - MontoDescuento)
            End If
        Else
            exenta = 0
            gravada = Math.Round(precioventabruto * (precioventaneto - (precioventaneto * porDescuento) / 100), 2)
            If precioventalista = 0 Then
                precioventalista = (precioventaneto - MontoDescuento)
            End If
            ' This strips the divisor out of the net unit price. For example, a price of 110 with
            ' divisor 1.1 gives 100.
            precioventalista = Math.Round((precioventalista) / porcIva, 2)
            ' For example, Gravada 110, divisor 1.1 and rate 10 give 110 / 1.1 * 10 / 100 = 10.00.
            iva = Math.Round((montoGravada / porcIva * costoListaIva) / 100, 2)
        End If

        ' The table is attached to myDataSet on the first call only, because adding the same table
        ' again would throw.
        If (myDataSet.Tables.Contains("detVentas") = False) Then
            myDataSet.Tables.Add(detVentas)
        End If
        TxtMoneda18.Text = ultimocosto
        ' EstadoDetalle = 2 is set by CargarLinea. Linea is 1-based, so the row at index Linea - 1
        ' is overwritten in place.
        If EstadoDetalle = 2 Then
            detVentas.Rows.Item(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows.Item(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows.Item(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows.Item(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            ' The column precioventaneto gets the local computed price, while precioventalista
            ' gets the form field of the same name.
            detVentas.Rows.Item(Linea - 1)("precioventaneto") = precioventalista
            detVentas.Rows.Item(Linea - 1)("precioventalista") = Me.precioventalista
            detVentas.Rows.Item(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows.Item(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows.Item(Linea - 1)("Iva") = iva
            detVentas.Rows.Item(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows.Item(Linea - 1)("PorcenPrecio") = TxtMoneda30.Text
            detVentas.Rows.Item(Linea - 1)("PorIva") = costoListaIva
            detVentas.Rows.Item(Linea - 1)("PorDesc") = Descuento
            detVentas.Rows.Item(Linea - 1)("Descuento") = porcescuento
            detVentas.Rows.Item(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows.Item(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows.Item(Linea - 1)("Eliminado") = 0
            ' Each of the three lookups passes the PRODUCTOS column, the table, the key column
            ' CODIGOBARRA, the code typed in TextBox9 and EmpCodigo.
            detVentas.Rows.Item(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows.Item(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows.Item(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            ' Keeps the edited row index for agregarDetalle to place the grid cursor, and clears
            ' the edit state so the next entry appends.
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim dRow As DataRow
            ' Lin is 1-based and the new row is added at the end, so Lin - 1 is its index.
            Dim Lin As Integer = detVentas.Rows.Count + 1
            dRow = detVentas.NewRow()
            dRow("Lin") = Lin
            detVentas.Rows.Add(dRow)
            detVentas.Rows.Item(Lin - 1)("Codigo") = TextBox9.Text
            detVentas.Rows.Item(Lin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows.Item(Lin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows.Item(Lin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows.Item(Lin - 1)("precioventaneto") = precioventalista
            detVentas.Rows.Item(Lin - 1)("precioventalista") = Me.precioventalista
            detVentas.Rows.Item(Lin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows.Item(Lin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows.Item(Lin - 1)("Iva") = iva
            detVentas.Rows.Item(Lin - 1)("PorIva") = costoListaIva
            detVentas.Rows.Item(Lin - 1)("PorDesc") = Descuento
            detVentas.Rows.Item(Lin - 1)("Descuento") = porcescuento
            detVentas.Rows.Item(Lin - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows.Item(Lin - 1)("PorcenPrecio") = TxtMoneda30.Text
            detVentas.Rows.Item(Lin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows.Item(Lin - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows.Item(Lin - 1)("Eliminado") = 0
            detVentas.Rows.Item(Lin - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows.Item(Lin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows.Item(Lin - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            ' Zero tells agregarDetalle to move the cursor to the last row.
            ultimaLinea = 0
        End If

        MakeTotales()
    End Sub

    ''' <summary>
    ''' Only the nine mapped columns appear in the grid; the other detVentas columns stay hidden.
    ''' The grid is read-only, so rows change only through the entry fields.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dts As New DataGridTableStyle

        dts.MappingName = "detVentas"

        dts.AlternatingBackColor = Color.LightGray
        dts.AllowSorting = False
        'carga de columnas
        Dim tcs As DataGridTextBoxColumn
        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "Lin"
        tcs.HeaderText = ""
        tcs.Width = 25
        dts.GridColumnStyles.Add(tcs)
        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "Codigo"
        tcs.HeaderText = "Codigo"
        tcs.Width = 60
        dts.GridColumnStyles.Add(tcs)
        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "Descripcion"
        tcs.HeaderText = "Descripción"
        tcs.Width = 220
        dts.GridColumnStyles.Add(tcs)

        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "Cantidad"
        tcs.HeaderText = "Cantidad"
        tcs.Width = 70
        dts.GridColumnStyles.Add(tcs)

        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "PorcenPrecio"

        tcs.HeaderText = "%Precio"
        tcs.Width = 70
        dts.GridColumnStyles.Add(tcs)

        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "DescuentoLinea"

        tcs.HeaderText = "Desc.(%)"
        tcs.Width = 70
        dts.GridColumnStyles.Add(tcs)

        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "Precioventabruto"
        tcs.HeaderText = "Precio"
        tcs.Width = 80
        dts.GridColumnStyles.Add(tcs)

        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "Exenta"
        tcs.HeaderText = "Exenta"
        tcs.Width = 90
        dts.GridColumnStyles.Add(tcs)


        tcs = New DataGridTextBoxColumn
        tcs.MappingName = "Gravada"
        tcs.HeaderText = "Gravada"
        tcs.Width = 90
        dts.GridColumnStyles.Add(tcs)

        dts.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first keeps repeated calls, one per added line, from adding a second style with
        ' the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dts)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Requires Linea to be between 1 and the row count. Loads that row back into the entry boxes,
    ''' keeps CodProducto in TextBox9.Tag and sets EstadoDetalle to 2, so the next MakeDataSet
    ''' replaces this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detVentas.Rows.Item(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows.Item(Linea - 1)("Descripcion")
        TextBox9.Tag = detVentas.Rows.Item(Linea - 1)("CodProducto")
        Dim Pacantidad As Decimal = detVentas.Rows.Item(Linea - 1)("Cantidad")
        TxtMoneda3.Text = Pacantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim pacostoBruto As Decimal
        Dim descuento As Decimal = detVentas.Rows.Item(Linea - 1)("DescuentoLinea")
        TxtMoneda29.Text = descuento
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Dim porcenPrecio As Decimal = detVentas.Rows.Item(Linea - 1)("porcenPrecio")
        TxtMoneda30.Text = porcenPrecio
        TxtMoneda30.TextoSQL(TxtMoneda30.Text)
        pacostoBruto = detVentas.Rows.Item(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = pacostoBruto
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows.Item(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows.Item(Linea - 1)("Gravada")
        MakeTotales()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' An empty quantity or price counts as zero and is rejected. On rejection, txtFocus is set to
    ''' "nolimpia" so txtFocus_GotFocus stops before clearing the fields.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
        Else
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

            If TxtMoneda3.Text = 0 Then
                Mensaje("Ingrese la cantidad")
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            Else
                If TxtMoneda4.Text = 0 Then
                    Mensaje("Ingrese el Precio de venta")
                    txtFocus.Text = "nolimpia"
                    TxtMoneda4.Focus()
                Else
                    MakeDataSet()
                    MakeDataStyle()
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    ' Once any detail row exists, the two group boxes are disabled so they cannot
                    ' change while lines are loaded.
                    If detVentas.Rows.Count > 0 Then
                        GroupBox2.Enabled = False
                        GroupBox7.Enabled = False
                    Else
                        dgDetalle.TableStyles.Clear()
                        dgDetalle.DataSource = Nothing
                    End If

                    limpiarDetalle()
                    ' Zero means a row was appended, so the cursor goes to the last row; otherwise
                    ' it returns to the row just edited.
                    If ultimaLinea = 0 Then ultimaLinea = detVentas.Rows.Count - 1
                    Dim cell As New DataGridCell(ultimaLinea, 0)
                    dgDetalle.CurrentCell = cell
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' txtFocus acts as a state signal through its Text. "linea" first switches it to
    ''' "agregarNuevoDetalle()" and only then calls agregarDetalle, so a successful add falls
    ''' through to the second If and clears the fields. A failed add overwrites it with "nolimpia"
    ''' and leaves the typed values in place.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" OrElse txtFocus.Text = "nolimpia" Then TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Draws six thin controls as an outline around a, which is late-bound and must expose
    ''' Location, Width and Height, with a tab rising 25 px above its left part. For example, a at
    ''' (100, 50) with width 80 gives a left side at x 98 from y 25 to 70, a bottom at y 69, a right
    ''' side at x 179 from y 48, a 15 px step at y 48, and a top at y 25 from x 98 to 162.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Bringing the lines to the front keeps them drawn over the controls they frame.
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
        Linea3.SetBounds(((a.Location.X + a.Width) - 1), a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(((a.Location.X + a.Width) - 16), a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(((a.Location.X + a.Width) - 18), a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

End Class
End Namespace
