' Keeps the detail lines of a sale in the detVentas table and shows them in dgDetalle.
' agregarDetalle checks the entry boxes and then calls MakeDataSet. MakeDataSet works out the
' exempt or taxed amounts and writes one row. It overwrites the row that CargarLinea loaded
' (EstadoDetalle = 2, with Linea 1-based) or it appends a new row; MakeDataStyle then rebinds the
' grid. The text of the txtFocus box acts as a shared flag that decides whether the entry fields
' are cleared after a line is added. MoverLinea draws a six-segment outline around a given
' control.
Imports System.Data.OleDb

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        ' Each box text is converted to Decimal implicitly, so an empty or non-numeric text throws
        ' here. agregarDetalle replaces empty quantity and price with 0 before calling this.
        Dim cantidad As Decimal = TxtMoneda3.Text
        Dim precioventabruta As Decimal = TxtMoneda4.Text
        Dim precioventaneta As Decimal = 0
        Dim descuento As Decimal = 0
        Dim desclinea As Decimal = TxtMoneda29.Text
        Dim gravada As Decimal = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim costopromedio As Decimal = TxtMoneda28.Text
        Dim poriva As Decimal = TxtMoneda19.Text
        Dim porcentajedescuentolista As Decimal = TxtMoneda20.Text
        Dim porcentajedescuento1 As Decimal = TxtMoneda21.Text
        Dim porcentajedescuento2 As Decimal = TxtMoneda22.Text
        Dim porcentajedescuento3 As Decimal = TxtMoneda23.Text
        Dim montoiva As Decimal
        Dim descuentoiva As Decimal
        ' TxtMoneda6 still holds the gravada entered before this call, because it is overwritten
        ' only further down. Its old value therefore picks the divisor here and the branch below.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                montoiva = porcentajedescuentolista
            Else
                montoiva = porcentajedescuento3
                poriva = porcentajedescuento2
            End If
        Else
            montoiva = porcentajedescuentolista
        End If
        Dim porcentajedescuento As Decimal = desclinea
        ' The capped percentage feeds descuentoiva, descuento, PorDesc and the exenta and gravadas
        ' amounts.
        If porcentajedescuento > 100 Then
            porcentajedescuento = 100
        End If
        ' descuentoiva is the discount on one unit and descuento is the discount on the whole
        ' line. For example, quantity 2, price 100 and 10% give 10 and 20.
        descuentoiva = (precioventabruta * porcentajedescuento) / 100
        descuento = (cantidad * precioventabruta * porcentajedescuento) / 100
        Dim ivaneto As Decimal

        Dim exenta As Decimal
        Dim gravadas As Decimal

        ' And binds tighter than Or, so this reads (gravada = 0 And desclinea <> 100) Or montoiva
        ' = 0. A zero divisor always takes the exempt branch, which keeps the division below from
        ' dividing by zero.
        If TxtMoneda6.Text = 0 And desclinea <> 100 Or montoiva = 0 Then
            ' The unit discount is rounded to canDecimales before it is subtracted, and the
            ' product is rounded again. With canDecimales 0, quantity 2, price 100 and 10%, the
            ' exempt amount is 2 * (100 - 10) = 180.
            exenta = Math.Round(cantidad * (precioventabruta - Math.Round(((precioventabruta * porcentajedescuento) / 100), canDecimales)), canDecimales)
            gravadas = 0
            ivaneto = 0
            ' precioventaneta is still 0 at this point, so the net unit price is always gross
            ' minus the unit discount.
            If precioventaneta = 0 Then
                precioventaneta = precioventabruta - descuentoiva
            End If
        Else
            exenta = 0
            gravadas = Math.Round(cantidad * (precioventabruta - Math.Round((precioventabruta * porcentajedescuento / 100), canDecimales)), canDecimales)
            If precioventaneta = 0 Then
                precioventaneta = precioventabruta - descuentoiva
            End If
            ' The net price is divided by montoiva and rounded to 2 places. For example, a net of
            ' 90 with montoiva 1.1 gives 81.82, and at 10% the tax for 2 units is round(2 * 81.82
            ' * 10 / 100, 2) = 16.36.
            precioventaneta = Math.Round(precioventaneta / montoiva, 2)

            ivaneto = Math.Round((cantidad * precioventaneta * poriva) / 100, 2)
        End If


        ' Attaches detVentas to myDataSet the first time, so agregarDetalle can bind the grid by
        ' table name.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = ultimocosto

        ' The Exenta and Gravada columns below are read from these two boxes after these calls, so
        ' this step has to come before the row is written.
        TxtMoneda5.TextoSQL((exenta))
        TxtMoneda6.TextoSQL((gravadas))

        ' Edit mode is set by CargarLinea. Linea is 1-based, so Linea - 1 is the row index and
        ' must lie inside the table.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1)("precioventaneto") = precioventaneta
            detVentas.Rows(Me.Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1)("Iva") = ivaneto
            detVentas.Rows(Me.Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Me.Linea - 1)("PorIva") = poriva
            detVentas.Rows(Me.Linea - 1)("PorDesc") = porcentajedescuento
            detVentas.Rows(Me.Linea - 1)("Descuento") = descuento
            detVentas.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Me.Linea - 1)("Eliminado") = 0
            detVentas.Rows(Me.Linea - 1)("Porcencomi") = TxtMoneda30.Text
            ' CodProducto and CodMoneda come from PRODUCTOS for the row whose CODIGOBARRA equals
            ' the code typed in TextBox9, within the current company.
            detVentas.Rows(Me.Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("LINEAPEDIDO") = lineaPedido
            ' The edited index is kept so agregarDetalle can reselect it. Linea and EstadoDetalle
            ' are reset so the next call appends unless CargarLinea runs again.
            ultimaLinea = Me.Linea - 1
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin numbers run from 1 and follow the row count. The row is added before its fields
            ' are filled, and it is then reached at the last index NLin - 1.
            Dim NLin As Integer = detVentas.Rows.Count + 1
            Dim dtrowNew As DataRow
            dtrowNew = detVentas.NewRow
            dtrowNew("Lin") = NLin
            detVentas.Rows.Add(dtrowNew)
            detVentas.Rows(NLin - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(NLin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(NLin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(NLin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(NLin - 1)("precioventaneto") = precioventaneta
            detVentas.Rows(NLin - 1)("precioventalista") = precioventalista
            detVentas.Rows(NLin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(NLin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(NLin - 1)("Iva") = ivaneto
            detVentas.Rows(NLin - 1)("PorIva") = poriva
            detVentas.Rows(NLin - 1)("PorDesc") = porcentajedescuento
            detVentas.Rows(NLin - 1)("Descuento") = descuento
            detVentas.Rows(NLin - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(NLin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(NLin - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(NLin - 1)("Eliminado") = 0
            detVentas.Rows(NLin - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(NLin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(NLin - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(NLin - 1)("LINEAPEDIDO") = lineaPedido
            ultimaLinea = -1
        End If
        ' The totals are recalculated only after the row has been written.
        MakeTotales()
    End Sub
    Private Sub MakeDataStyle()
        ' The style applies only to the table named detVentas, and sorting is off so grid
        ' positions match the row indexes used by Linea and ultimaLinea.
        Dim ts As New DataGridTableStyle()
        ts.MappingName = "detVentas"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        Dim ColumnaStyle As DataGridTextBoxColumn
        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "Lin"
        ColumnaStyle.HeaderText = ""
        ColumnaStyle.Width = 25
        ts.GridColumnStyles.Add(ColumnaStyle)


        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "Codigo"
        ColumnaStyle.HeaderText = "Codigo"
        ColumnaStyle.Width = 100
        ts.GridColumnStyles.Add(ColumnaStyle)


        ' The description column takes up the spare width when the form is maximized: a form 1280
        ' wide gives 510. In any other state it is fixed at 200.
        If WindowState = FormWindowState.Maximized Then
            ColumnaStyle = New DataGridTextBoxColumn
            ColumnaStyle.MappingName = "Descripcion"
            ColumnaStyle.HeaderText = "Descripción"
            ColumnaStyle.Width = Width - 770
            ts.GridColumnStyles.Add(ColumnaStyle)
        Else
            ColumnaStyle = New DataGridTextBoxColumn
            ColumnaStyle.MappingName = "Descripcion"
            ColumnaStyle.HeaderText = "Descripción"
            ColumnaStyle.Width = 200
            ts.GridColumnStyles.Add(ColumnaStyle)
        End If

        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "Cantidad"
        ColumnaStyle.HeaderText = "Cantidad"
        ColumnaStyle.Width = 70
        ts.GridColumnStyles.Add(ColumnaStyle)

        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "DescuentoLinea"
        ColumnaStyle.HeaderText = "Desc.(%)"
        ColumnaStyle.Width = 70
        ts.GridColumnStyles.Add(ColumnaStyle)

        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "Porcencomi"
        ColumnaStyle.HeaderText = "Comis.(%)"
        ColumnaStyle.Width = 70
        ts.GridColumnStyles.Add(ColumnaStyle)


        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "Precioventabruto"
        ColumnaStyle.HeaderText = "Precio"
        ColumnaStyle.Width = 80
        ts.GridColumnStyles.Add(ColumnaStyle)

        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "Exenta"
        ColumnaStyle.HeaderText = "Exenta"
        ColumnaStyle.Width = 90
        ts.GridColumnStyles.Add(ColumnaStyle)

        ColumnaStyle = New DataGridTextBoxColumn
        ColumnaStyle.MappingName = "Gravada"
        ColumnaStyle.HeaderText = "Gravada"
        ColumnaStyle.Width = 90
        ts.GridColumnStyles.Add(ColumnaStyle)

        ts.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Clearing first means repeated calls from agregarDetalle replace the style instead of
        ' stacking copies.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)

    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Loads row Linea - 1 back into the entry boxes and switches to edit mode, so the next
    ''' MakeDataSet overwrites this row instead of appending. TextBox9.Tag takes the product code,
    ''' which is then used to fetch codestado.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Me.Linea - 1)("codproducto")
        TextBox9.Text = detVentas.Rows(Me.Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Me.Linea - 1)("Descripcion")
        Dim cantidad As Decimal = detVentas.Rows(Me.Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Dim descuentolinea As Decimal = (detVentas.Rows(Me.Linea - 1)("DescuentoLinea"))
        TxtMoneda29.Text = descuentolinea
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)

        TxtMoneda29.ReadOnly = False

        Dim precioventabruto As Decimal = detVentas.Rows(Me.Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = precioventabruto
        Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Me.Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Me.Linea - 1)("Gravada")

        MakeTotales()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Rejects an empty code, a zero quantity or a zero price before anything is written. Setting
    ''' txtFocus to "nolimpia" on those paths tells txtFocus_GotFocus not to clear the fields, so
    ''' the user can correct them.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
        Else
            ' Empty boxes become 0 so the numeric comparisons below, and the conversions in
            ' MakeDataSet, do not fail on empty text.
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
                    If detVentas.Rows.Count > 0 Then
                        ' Once the sale has lines, GroupBox2 and GroupBox7 are locked (0 converts
                        ' to False).
                        GroupBox2.Enabled = 0
                        GroupBox7.Enabled = 0
                    Else
                        dgDetalle.TableStyles.Clear()
                        dgDetalle.DataSource = Nothing
                    End If
                    limpiarDetalle()
                    ' After an append ultimaLinea is -1, so the newest row is selected. After an
                    ' edit, the edited row is selected.
                    If ultimaLinea = -1 Then ultimaLinea = detVentas.Rows.Count - 1
                    Dim celda As New DataGridCell(ultimaLinea, 0)
                    dgDetalle.CurrentCell = celda
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' txtFocus works as a small state machine driven by its text. "linea" adds the current line.
    ''' If agregarDetalle leaves "agregarNuevoDetalle()" in place, the next check clears the entry
    ''' fields. If agregarDetalle rewrote the text to "nolimpia", focus stays on the field that
    ''' failed.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The flag is set before agregarDetalle runs, so a successful add falls through to the
            ' clearing step below. A failed add overwrites it with "nolimpia".
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' The flag is not reset here, so it keeps steering the next GotFocus the same way.
        If txtFocus.Text = "nolimpia" Then TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' campo is late-bound, so any control with Location, Width and Height works. The segments are
    ''' brought to the front so other controls do not hide them, and Mostrar shows or hides all six.
    ''' </summary>
    Sub MoverLinea(ByVal campo As Object, ByVal Mostrar As Boolean)
        'Cargar Lineas 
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

        ' With campo at (100, 50) and 80 wide, the left side runs x 98 from y 25 to 70 and the
        ' bottom lies at y 69. The top at y 25 stops at x 162, then steps down at x 162 to y 48
        ' and continues to x 179. The right side runs down from there. The outline is a tab rising
        ' 25 px above the field, except over its rightmost 16 px.
        Linea1.SetBounds(campo.Location.X - 2, campo.Location.Y - 25, 3, 45)
        Linea2.SetBounds(campo.Location.X - 2, campo.Location.Y + 19, campo.Width + 4, 3)
        Linea3.SetBounds(campo.Location.X + campo.Width - 1, campo.Location.Y - 2, 3, campo.Height + 2)
        Linea4.SetBounds(campo.Location.X + campo.Width - 16, campo.Location.Y - 2, 15, 3)
        Linea5.SetBounds(campo.Location.X + campo.Width - 18, campo.Location.Y - 25, 3, 25)
        Linea6.SetBounds(campo.Location.X - 2, campo.Location.Y - 25, campo.Width - 16, 3)
    End Sub
End Class
End Namespace
