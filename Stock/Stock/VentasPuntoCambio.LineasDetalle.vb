' Builds and edits the detail lines of a sale, held in the detVentasPunto table and shown in the
' dgDetalle grid. agregarDetalle checks the entry boxes, then MakeDataSet computes the line
' amounts and either appends a row or overwrites row Linea when CargarLinea has set EstadoDetalle
' to 2. After that, MakeDataStyle restyles the grid, and MakeTotales, limpiarDetalle and
' CalcularVuelto run. txtFocus serves as a hidden state channel: in txtFocus_GotFocus its text
' decides whether a line is added, the entry cleared, or focus just returned to the code box.
' MoverLinea draws a six-piece frame around a given control.
Namespace stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the entry boxes, derives discount, net price and tax for one line, writes some results
    ''' back into the boxes, then copies the boxes into detVentasPunto, so the boxes must hold the
    ''' current line when this is called.
    ''' </summary>
    Private Sub MakeDataSet()

        'Declaro variables
        Dim gravada, exenta, Iva, descuento, porcdesc, porciva, totaliva, Totaldesc, VtaNetaSinIva As Decimal
        Dim Cantidad As Decimal
        Dim PrecioUnitario As Decimal
        Dim Costo1 As Decimal
        Dim TotalLinea As Decimal
        Dim otrosimpuestos1 As Decimal
        Dim descuentoProducto As Decimal

        'traigo los datos del detalle
        Cantidad = CType(TxtMoneda3.Text, Decimal)
        PrecioUnitario = CType(TxtMoneda4.Text, Decimal)
        descuentoProducto = CType(TxtMoneda32.Text, Decimal)
        Costo1 = CType(TxtMoneda6.Text, Decimal) 'ultimo costo
        otrosimpuestos1 = CType(TxtMoneda18.Text, Decimal)
        TotalLinea = CType(TxtMoneda33.Text, Decimal)

        ''calculos

        Dim tcambio, iva1, ixiva As Decimal
        Dim tcambioOP As Decimal
        Dim ivaporcentual, tcambioIva As Decimal


        tcambio = CType(TxtMoneda19.Text, Decimal)
        tcambioOP = CType(TxtMoneda20.Text, Decimal)

        Dim tasacambioPROD As Decimal                   'TASA CAMBIO PRODUCTO

        Dim PrecioNeto As Decimal = CType(TxtMoneda17.Text, Decimal)      'Precio unitario NETO sin iva 

        iva1 = CType(TxtMoneda21.Text, Decimal)         'porcentaje iva 1
        ivaporcentual = CType(TxtMoneda22.Text, Decimal)
        tcambioIva = CType(TxtMoneda23.Text, Decimal)

        Dim SumarIva As Boolean

        SumarIva = If(CALCIVA = 1, True, False)

        ' The rate ixiva and the divisor tasacambioPROD come from TxtMoneda22 and TxtMoneda23 only
        ' when CALCIVA is 1 and TxtMoneda6 is not zero; every other case uses TxtMoneda19 and
        ' TxtMoneda20.
        If SumarIva Then         ' si es valor agregado


            ' TxtMoneda6 is tested as it stands on entry, before it is overwritten below with the
            ' exenta amount; CargarLinea restores it from the Gravada column, which received that
            ' same box's value.
            If TxtMoneda6.Text = 0 Then         ' si el pro es exento 
                ixiva = tcambio
                tasacambioPROD = tcambioOP
            Else
                ixiva = ivaporcentual
                tasacambioPROD = tcambioIva
            End If

        Else
            ixiva = tcambio
            tasacambioPROD = tcambioOP

        End If

        porcdesc = descuentoProducto     'porcentaje de descuento 

        Dim ivaPeso, ivaDolar, ivapromedio, otrosimpuestosDolar, otrosimpuestosPeso, costobasedolar, costobasepeso As Decimal

        ' ivaPeso is the per-unit discount and ivaDolar the whole-line discount, both rounded to
        ' canDecimales: price 200, quantity 3 and 10 percent give 20 and 60.
        ivaPeso = (PrecioUnitario * porcdesc) / 100
        ivaPeso = System.Math.Round(ivaPeso, canDecimales)

        ivaDolar = (Cantidad * PrecioUnitario * porcdesc) / 100
        ivaDolar = System.Math.Round(ivaDolar, canDecimales)

        ' The split again follows TxtMoneda6: zero puts price times quantity into gravada with no
        ' tax, anything else puts it into exenta and computes Iva.
        If TxtMoneda6.Text = 0 Then

            gravada = PrecioUnitario * Cantidad
            exenta = 0
            Iva = 0
            ' VtaNetaSinIva is a fresh local, so it is zero here and always takes the discounted
            ' unit price, 180 in the example above.
            If VtaNetaSinIva = 0 Then VtaNetaSinIva = PrecioUnitario - ivaPeso

        Else

            gravada = 0
            exenta = PrecioUnitario * Cantidad

            If VtaNetaSinIva = 0 Then VtaNetaSinIva = PrecioUnitario - ivaPeso

            ' When TextBox11 holds 1, the net price is divided by tasacambioPROD and rounded
            ' before the tax is applied.
            If TextBox11.Text = 1 Then
                VtaNetaSinIva = System.Math.Round(VtaNetaSinIva / tasacambioPROD, canDecimales)
            End If

            ' Tax on the whole line from net price and the ixiva percentage: quantity 3, net 180
            ' and 10 percent give 54.
            Iva = (Cantidad * VtaNetaSinIva * ixiva) / 100
        End If

        ' When the Tags of TextBox10 and TextBox6 differ, both otrosimpuestos1 and TotalLinea are
        ' rescaled by the ratio TxtMoneda15 over TxtMoneda1.
        If TextBox10.Tag <> TextBox6.Tag Then
            otrosimpuestos1 = otrosimpuestos1 * TxtMoneda15.Text / TxtMoneda1.Text
            TotalLinea = TotalLinea * TxtMoneda15.Text / TxtMoneda1.Text
        End If

        'Agrego el detalle a la grilla
        If myDataSet.Tables.Contains("detVentasPunto") = False Then
            myDataSet.Tables.Add(detVentasPunto)

        End If

        ' Results go back into the boxes first because the row assignments below read Exenta,
        ' Gravada, UltimoCosto and Costopromedio from these boxes, not from the locals.
        TxtMoneda18.TextoSQL(otrosimpuestos1)
        TxtMoneda5.TextoSQL(gravada)
        TxtMoneda6.TextoSQL(exenta)
        TxtMoneda33.TextoSQL(TotalLinea)

        ' EstadoDetalle 2 means CargarLinea loaded row Linea (1-based) for editing; that row is
        ' overwritten in place and both values are reset to 0 so the next entry appends.
        If EstadoDetalle = 2 Then
            detVentasPunto.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentasPunto.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentasPunto.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentasPunto.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentasPunto.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda32.Text
            detVentasPunto.Rows(Linea - 1)("precioventaneto") = VtaNetaSinIva
            detVentasPunto.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentasPunto.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text 'gravada,
            detVentasPunto.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text 'exenta
            detVentasPunto.Rows(Linea - 1)("Iva") = Iva
            detVentasPunto.Rows(Linea - 1)("PorIva") = ixiva
            detVentasPunto.Rows(Linea - 1)("PorDesc") = porcdesc
            detVentasPunto.Rows(Linea - 1)("Descuento") = ivaDolar
            detVentasPunto.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text 'otrosimpuestos1
            detVentasPunto.Rows(Linea - 1)("Costopromedio") = TxtMoneda33.Text 'Total
            detVentasPunto.Rows(Linea - 1)("Eliminado") = 0

            ' Commission, product code and currency are filled from three separate
            ' sentFuncion.Validar_Tabla calls keyed by the barcode in TextBox9 and EmpCodigo.
            detVentasPunto.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9.Text, String), EmpCodigo)
            detVentasPunto.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9.Text, String), EmpCodigo)
            detVentasPunto.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9.Text, String), EmpCodigo)

            ' Moves the grid cursor onto the row just edited.
            Dim fa1 As New DataGridCell(Linea - 1, 0)
            Me.dgDetalle.CurrentCell = fa1
            Me.dgDetalle.Select(Linea - 1)

            Linea = 0
            EstadoDetalle = 0
        Else

            Dim Fila As Integer
            Dim myDataRow As DataRow

            ' Lin numbers rows from 1 as count plus one; after Rows.Add the new row sits at index
            ' Fila - 1, which the assignments below rely on.
            Fila = detVentasPunto.Rows.Count + 1
            myDataRow = detVentasPunto.NewRow()
            myDataRow("Lin") = Fila
            detVentasPunto.Rows.Add(myDataRow)

            detVentasPunto.Rows(Fila - 1)("Codigo") = TextBox9.Text
            detVentasPunto.Rows(Fila - 1)("Descripcion") = TextBox10.Text
            detVentasPunto.Rows(Fila - 1)("Cantidad") = TxtMoneda3.Text
            detVentasPunto.Rows(Fila - 1)("precioventabruto") = TxtMoneda4.Text
            detVentasPunto.Rows(Fila - 1)("precioventaneto") = VtaNetaSinIva
            detVentasPunto.Rows(Fila - 1)("precioventalista") = precioventalista
            detVentasPunto.Rows(Fila - 1)("Exenta") = TxtMoneda5.Text 'gravada,
            detVentasPunto.Rows(Fila - 1)("Gravada") = TxtMoneda6.Text 'exenta
            detVentasPunto.Rows(Fila - 1)("Iva") = Iva
            detVentasPunto.Rows(Fila - 1)("PorIva") = ixiva
            detVentasPunto.Rows(Fila - 1)("PorDesc") = porcdesc
            detVentasPunto.Rows(Fila - 1)("Descuento") = ivaDolar

            detVentasPunto.Rows(Fila - 1)("DescuentoLinea") = TxtMoneda32.Text
            detVentasPunto.Rows(Fila - 1)("UltimoCosto") = TxtMoneda18.Text 'otrosimpuestos1
            detVentasPunto.Rows(Fila - 1)("Costopromedio") = TxtMoneda33.Text 'Total
            detVentasPunto.Rows(Fila - 1)("Eliminado") = 0

            detVentasPunto.Rows(Fila - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9.Text, String), EmpCodigo)
            detVentasPunto.Rows(Fila - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9.Text, String), EmpCodigo)
            detVentasPunto.Rows(Fila - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9.Text, String), EmpCodigo)

        End If

        MakeTotales()

    End Sub
    ''' <summary>
    ''' Builds the grid style showing Lin and seven data columns of detVentasPunto; MappingName must
    ''' equal the table name for the style to apply, and columns without a style, such as Iva or
    ''' CodProducto, stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim poco As New DataGridTableStyle
        poco.MappingName = "detVentasPunto"
        poco.AlternatingBackColor = Color.LightGray

        ' Agrego la columna autonumerico

        Dim column20 As New DataGridTextBoxColumn
        column20.MappingName = "Lin"
        column20.HeaderText = ""                'nombre del encabezado
        column20.Width = 25                     'ancho de la columna 
        poco.GridColumnStyles.Add(column20)


        'agrego las demas columnas normales
        Dim column As New DataGridTextBoxColumn
        column.MappingName = "Codigo"
        column.HeaderText = "Codigo"             'nombre del encabezado
        column.Width = 90                        'ancho de la columna 
        poco.GridColumnStyles.Add(column)


        column = New DataGridTextBoxColumn
        column.MappingName = "Descripcion"
        column.HeaderText = "Descripción"        'nombre del encabezado
        column.Width = 220                       'ancho de la columna 
        poco.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Cantidad"
        column.HeaderText = "Cantidad"           'nombre del encabezado
        column.Width = 60                        'ancho de la columna 
        poco.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "DescuentoLinea"
        column.HeaderText = "Des.%"           'nombre del encabezado
        column.Width = 40                       'ancho de la columna 
        poco.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Precioventabruto"
        column.HeaderText = "Precio"           'nombre del encabezado
        column.Width = 70                        'ancho de la columna 
        poco.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Exenta"
        column.HeaderText = "Exenta"             'nombre del encabezado
        column.Width = 70                        'ancho de la columna   
        poco.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Gravada"
        column.HeaderText = "Gravada"             'nombre del encabezado
        column.Width = 70                        'ancho de la columna  
        poco.GridColumnStyles.Add(column)

        poco.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True

        ' Cleared first because agregarDetalle rebuilds the style after every line, and the grid
        ' will not hold two styles with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(poco)


    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Copies row Linea (1-based, set by the caller) back into the entry boxes and sets
    ''' EstadoDetalle to 2, so the next MakeDataSet overwrites that row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detVentasPunto.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentasPunto.Rows(Linea - 1)("Descripcion")

        Dim cantidad As Decimal
        cantidad = detVentasPunto.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = CStr(cantidad)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim precio As Decimal
        Dim descuento As Decimal
        descuento = detVentasPunto.Rows(Linea - 1)("DescuentoLinea")
        TxtMoneda32.Text = descuento
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)

        precio = detVentasPunto.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = CStr(precio)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = CStr(detVentasPunto.Rows(Linea - 1)("Exenta")) 'gravada,
        TxtMoneda6.Text = CStr(detVentasPunto.Rows(Linea - 1)("Gravada")) 'exenta

        MakeTotales()

        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Commits the current entry: it rejects an empty code or a zero quantity, then runs
    ''' MakeDataSet, restyles and rebinds the grid, clears the entry, recalculates change and
    ''' enables the payment button.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Blanks become 0 so the comparisons below and the conversions in MakeDataSet do not fail
        ' on empty text.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")

            ' "nolimpia" tells txtFocus_GotFocus to stop without clearing, so the typed line stays
            ' for correction.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()

            Exit Sub
        End If

        If TxtMoneda4.Text = 0 Then
        End If
        MakeDataSet()   'Cargo los datos en la grilla

        MakeDataStyle() 'Creo el formato de la grilla

        dgDetalle.DataSource = myDataSet.tables("detVentasPunto")   'Asocio la grilla con el DataSet 

        ' While the table has rows, GroupBox2, GroupBox7 and TextBox6 stay locked; with no rows
        ' the grid is unbound and TextBox6 is reopened.
        If detVentasPunto.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox6.Enabled = False

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox6.Enabled = True

        End If

        limpiarDetalle()

        ' Puts the grid cursor on the last row, which after an append is the new line.
        Dim lin1 As Integer = detVentasPunto.Rows.Count - 1
        Dim fa1 As New System.Windows.Forms.DataGridCell(lin1, 0)
        dgDetalle.CurrentCell = fa1

        CalcularVuelto()

        cmdAceptaFormaCobro.Enabled = True


    End Sub
    ''' <summary>
    ''' txtFocus's text says what to do on focus. For "linea" it is first set to
    ''' "agregarNuevoDetalle()"; if agregarDetalle rejects the quantity it becomes "nolimpia" and
    ''' the handler returns, otherwise the next test matches and the entry is cleared again, so an
    ''' empty code also ends with a cleared entry.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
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
        ' Both spellings only return focus to the code box, leaving the entry as typed.
        If txtFocus.Text = "nolimpiar" OrElse txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Frames control a with six line controls brought to the front and shown or hidden by Mostrar;
    ''' a is late-bound, so it must expose Location, Width and Height.
    ''' </summary>
    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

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

        ' For a control at (100,50), 80 wide: left edge x 98 from y 25 to 70, bottom at y 69,
        ' right edge x 179 from y 48, a step at x 162 to 179, top at y 25 from x 98 to 162. The
        ' left and bottom edges use fixed offsets, matching a control about 20 pixels tall.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)

        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub


End Class
End Namespace
