' Turns the entry boxes for one detail line into a row of the detPresupuestoVentas table held in
' myDataSet and shows that table in the dgDetalle grid. It works out the discount, the exempt or
' taxed amount and the tax for the row. A GotFocus on txtFocus carrying "linea" runs
' agregarDetalle, which checks the inputs, calls MakeDataSet to write the row, then MakeDataStyle,
' then binds the grid. CargarLinea loads an existing row back into the boxes and sets
' EstadoDetalle to 2. The next MakeDataSet then overwrites row Linea - 1 instead of appending. The
' shared state is the Linea and EstadoDetalle fields, the table itself, and the text of txtFocus.
Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Each input box is converted implicitly from its text to Decimal, so a box that is blank or
    ''' not numeric makes this throw. agregarDetalle turns a blank quantity or price into 0 before
    ''' calling this.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim cant As Decimal = TxtMoneda3.Text
        Dim precio As Decimal = TxtMoneda4.Text
        Dim preciobrutodscto As Decimal
        Dim ivadscto As Decimal
        Dim iva As Decimal = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim preciocosto As Decimal = TxtMoneda28.Text
        Dim pordscto As Decimal = TxtMoneda29.Text
        Dim Pcivalparam As Decimal
        Dim Pgravdadparam As Decimal
        Dim Pcivalparamiva As Decimal
        Dim Pgravdadparamiva As Decimal
        Dim Pporciva As Decimal = TxtMoneda19.Text
        Dim Pgravada As Decimal = TxtMoneda20.Text
        Dim Pcivalparamexento As Decimal = TxtMoneda17.Text
        Dim Pportesiva As Decimal = TxtMoneda21.Text
        Dim Ptotal As Decimal = TxtMoneda22.Text
        Dim PtotExenta As Decimal = TxtMoneda23.Text
        ' With CALCIVA = 1 and a nonzero taxed box, the divisor and tax rate come from TxtMoneda23
        ' and TxtMoneda22. In every other case they come from TxtMoneda20 and TxtMoneda19.
        If CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                Pgravdadparamiva = Pgravada
                Pcivalparamiva = Pporciva
            Else
                Pgravdadparamiva = PtotExenta
                Pcivalparamiva = Ptotal
            End If
        Else
            Pgravdadparamiva = Pgravada
            Pcivalparamiva = Pporciva
        End If
        Dim pordc As Decimal = pordscto
        ' Caps the percentage at 100 so the discounted price never goes negative. Negative
        ' percentages are not clamped.
        If pordc > 100 Then
            pordc = 100
        End If

        Dim dscto As Decimal                                                        ' pordsctor original (por linea)
        dscto = (precio * pordc) / 100

        dscto = Math.Round(dscto, 2)
        ' Discount amount for the whole line. For example, cant 2, precio 100 and pordc 10 give
        ' dscto 10 per unit and total 20.
        Dim total As Decimal = Math.Round(((cant * precio * pordc) / 100), 2)       ' descuento en efectivo (por linea)

        If (TxtMoneda6.Text = 0 And pordc <> 100) Or Pgravdadparamiva = 0 Then
            Pcivalparam = Math.Round(cant * (precio - ((precio * pordc) / 100)), 2)
            Pgravdadparam = 0
            ivadscto = 0
            If preciobrutodscto = 0 Then
                preciobrutodscto = precio - dscto
            End If
        Else
            Pcivalparam = 0
            ' With the example above the taxed amount is 2 * (100 - 10) = 180.
            Pgravdadparam = Math.Round(cant * (precio - ((precio * pordc) / 100)), 2)
            If preciobrutodscto = 0 Then
                preciobrutodscto = precio - dscto
            End If
            ' Removes tax from the discounted unit price. With divisor 1.1 and rate 10, 90 / 1.1
            ' rounds to 81.82, and the tax is 2 * 81.82 * 10 / 100 = 16.364, which rounds to
            ' 16.36.
            preciobrutodscto = Math.Round(preciobrutodscto / Pgravdadparamiva, 2)
            ivadscto = Math.Round(((cant * preciobrutodscto * Pcivalparamiva) / 100), 2)
        End If

        ' Adds the table to the dataset only once, so repeated calls keep reusing the same table.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then
            myDataSet.Tables.Add(detPresupuestoVentas)
        End If

        TxtMoneda18.Text = ultimocosto
        ' The computed amounts are written back into the boxes before the row is filled, because
        ' the Exenta and Gravada columns below are read from those boxes.
        TxtMoneda5.TextoSQL(Pcivalparam)
        TxtMoneda6.TextoSQL(Pgravdadparam)

        ' Edit mode set by CargarLinea: row Linea - 1 is overwritten in place, so Linea must be a
        ' 1-based index that is still in range.
        If EstadoDetalle = 2 Then
            detPresupuestoVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventaneto") = preciobrutodscto
            detPresupuestoVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1)("Iva") = ivadscto
            detPresupuestoVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detPresupuestoVentas.Rows(Linea - 1)("PorIva") = Pcivalparamiva
            detPresupuestoVentas.Rows(Linea - 1)("PorDesc") = pordc
            detPresupuestoVentas.Rows(Linea - 1)("Descuento") = total
            detPresupuestoVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detPresupuestoVentas.Rows(Linea - 1)("Eliminado") = 0
            ' Commission, product code and currency are each looked up separately through
            ' sentFuncion.Validar_Tabla in PRODUCTOS, matched by CODIGOBARRA against the code box
            ' and by EmpCodigo.
            detPresupuestoVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            ' Leaves edit mode so the next line is appended rather than overwriting this one
            ' again.
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' This local shadows the Linea field. The new line number is one past the current row
            ' count, and it is set in Lin before the row is added.
            Dim Linea As Integer = detPresupuestoVentas.Rows.Count + 1
            Dim r As DataRow = detPresupuestoVentas.NewRow
            r("Lin") = Linea
            detPresupuestoVentas.Rows.Add(r)
            detPresupuestoVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventaneto") = preciobrutodscto
            detPresupuestoVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1)("Iva") = ivadscto
            detPresupuestoVentas.Rows(Linea - 1)("PorIva") = Pcivalparamiva
            detPresupuestoVentas.Rows(Linea - 1)("PorDesc") = pordc
            detPresupuestoVentas.Rows(Linea - 1)("Descuento") = total
            detPresupuestoVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detPresupuestoVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detPresupuestoVentas.Rows(Linea - 1)("Eliminado") = 0
            detPresupuestoVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detPresupuestoVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If
        ' Recomputes the totals now that the table has changed.
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim DataTableStyle As New DataGridTableStyle
        Dim Column As DataGridTextBoxColumn
        ' The style applies only because this name equals the table name bound to the grid.
        DataTableStyle.MappingName = "detPresupuestoVentas"
        DataTableStyle.AlternatingBackColor = Color.LightGray
        DataTableStyle.AllowSorting = False
        Column = New DataGridTextBoxColumn
        Column.MappingName = "Lin"
        Column.HeaderText = ""
        Column.Width = 25
        DataTableStyle.GridColumnStyles.Add(Column)
        Column = New DataGridTextBoxColumn
        Column.MappingName = "Codigo"
        Column.HeaderText = "Codigo"
        Column.Width = 90
        DataTableStyle.GridColumnStyles.Add(Column)
        Column = New DataGridTextBoxColumn
        Column.MappingName = "Descripcion"
        Column.HeaderText = "Descripción"
        Column.Width = 220
        DataTableStyle.GridColumnStyles.Add(Column)
        Column = New DataGridTextBoxColumn
        Column.MappingName = "Cantidad"
        Column.HeaderText = "Cantidad"
        Column.Width = 70
        DataTableStyle.GridColumnStyles.Add(Column)
        Column = New DataGridTextBoxColumn
        Column.MappingName = "DescuentoLinea"
        Column.HeaderText = "Desc.(%)"
        Column.Width = 70
        DataTableStyle.GridColumnStyles.Add(Column)
        Column = New DataGridTextBoxColumn
        Column.MappingName = "Precioventabruto"
        Column.HeaderText = "Precio"
        Column.Width = 70
        DataTableStyle.GridColumnStyles.Add(Column)
        Column = New DataGridTextBoxColumn
        Column.MappingName = "Exenta"
        Column.HeaderText = "Exenta"
        Column.Width = 70
        DataTableStyle.GridColumnStyles.Add(Column)
        Column = New DataGridTextBoxColumn
        Column.MappingName = "Gravada"
        Column.HeaderText = "Gravada"
        Column.Width = 90
        DataTableStyle.GridColumnStyles.Add(Column)
        DataTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first keeps repeated calls from piling up duplicate styles for the same mapping
        ' name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(DataTableStyle)


    End Sub


    ''' <summary>
    ''' Starts a fresh line by clearing the entry boxes and putting the cursor back on the code box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea - 1 back into the entry boxes. EstadoDetalle = 2 marks that row to be
    ''' replaced the next time the line is saved.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detPresupuestoVentas.Rows(Me.Linea - 1)("Codigo")
        TextBox10.Text = detPresupuestoVentas.Rows(Me.Linea - 1)("Descripcion")
        Dim cantidad As Decimal = detPresupuestoVentas.Rows(Me.Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        ' Each value is first assigned as text and then passed through TextoSQL from the box's own
        ' text.
        TxtMoneda3.TextoSQL((TxtMoneda3.Text))
        Dim PrecioVenta As Decimal
        Dim totalDescuento As Decimal = detPresupuestoVentas.Rows(Me.Linea - 1)("DescuentoLinea")
        TxtMoneda29.Text = totalDescuento
        TxtMoneda29.TextoSQL((TxtMoneda29.Text))
        PrecioVenta = detPresupuestoVentas.Rows(Me.Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = PrecioVenta
        TxtMoneda4.TextoSQL((TxtMoneda4.Text))
        TxtMoneda5.Text = detPresupuestoVentas.Rows(Me.Linea - 1)("Exenta")
        TxtMoneda6.Text = detPresupuestoVentas.Rows(Me.Linea - 1)("Gravada")
        MakeTotales()

        EstadoDetalle = 2
    End Sub


    ''' <summary>
    ''' Stops before any table change if the code is blank or the quantity or price is zero. For the
    ''' zero cases it writes "nolimpia" into txtFocus so the GotFocus handler does not clear the
    ''' boxes.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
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
        dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")

        ' Once the detail has rows, GroupBox2 and GroupBox7 are disabled.
        If detPresupuestoVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' Moves the grid cursor to the last row, even after an in-place edit of an earlier row.
        Dim RowA As Integer = detPresupuestoVentas.Rows.Count - 1
        Dim CellA As New DataGridCell(RowA, 0)
        dgDetalle.CurrentCell = CellA

    End Sub

    ''' <summary>
    ''' txtFocus acts as a hidden state carrier: its text tells this handler what to do whenever it
    ''' gets focus.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The marker is set before the call, so a successful add is seen by the next If and
            ' also clears the boxes. A failed check replaces it with "nolimpia" and the handler
            ' exits here.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        ' This handler never resets the marker, so later focus events with the same text repeat
        ' the action.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Frames a control with six line controls, shown or hidden by Mostrar. Objeto is late-bound
    ''' and must expose Location, Width and Height. The frame reaches 25 pixels above the control.
    ''' </summary>
    Public Sub MoverLinea(ByVal Objeto As Object, ByVal Mostrar As Boolean)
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
        ' For a control at (100, 50) with width 80, Linea1 is 3 by 45 at (98, 25) and Linea2 is 84
        ' by 3 at (98, 69).
        Linea1.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)
        Linea2.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)
        Linea3.SetBounds(Objeto.Location.X + Objeto.Width - 1, Objeto.Location.Y - 2, 3, Objeto.Height + 2)
        ' Linea4, Linea5 and Linea6 form a notch near the right edge: a 15-pixel top segment, a
        ' 25-pixel riser, and a top bar that stops 16 pixels short of that edge.
        Linea4.SetBounds(Objeto.Location.X + Objeto.Width - 16, Objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(Objeto.Location.X + Objeto.Width - 18, Objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width - 16, 3)
    End Sub

End Class

End Namespace
