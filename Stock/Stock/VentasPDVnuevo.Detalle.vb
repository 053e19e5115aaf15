' Builds and edits the lines of a sale in an in-memory detVentas table that is shown in the
' dgDetalle grid. agregarDetalle checks the entry boxes. MakeDataSet then computes the discount,
' the exempt or taxed amount and the tax for the line. It either appends a row or, when
' EstadoDetalle is 2, overwrites row Linea - 1, and MakeDataStyle then rebinds the grid.
' CargarLinea copies a stored row back into the entry boxes and sets EstadoDetalle to 2, so the
' next save edits that row instead of adding one. The hidden txtFocus box carries a text token
' between focus events that decides whether to save the line, clear the entry fields or only move
' the focus.
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as Object, so Tables, Contains and Add are resolved at run time; it has to hold a
    ''' data set before MakeDataSet or agregarDetalle run.
    ''' </summary>
    Private myDataSet As Object

    ''' <summary>
    ''' The optional lineaPedido defaults to 0 and is stored unchanged in the row's LINEAPEDIDO
    ''' column.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)

        ' Each text box is converted implicitly to Decimal, so non-numeric text throws
        ' InvalidCastException before any row is touched.
        Dim Cantidad As Decimal = TxtMoneda3.Text
        Dim Precio As Decimal = TxtMoneda4.Text
        Dim TotalExenta, TotalIva, TotalDesc, TotalGravada As Decimal
        Dim precioNeto As Decimal
        Dim precioLista, Descuento As Decimal
        Dim PorcenDesc As Decimal = TxtMoneda29.Text

        ' TxtMoneda6 is both an input and an output: its value before the call chooses the exempt
        ' or taxed branch below, and it is overwritten with the new taxed total afterwards.
        TotalGravada = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        precioLista = TxtMoneda28.Text

        Dim CodMonedaOriginal, CodMonedaLocal As Decimal
        Dim PrePromedioMoneda As Decimal = TxtMoneda19.Text
        Dim CotizaMoneda As Decimal = TxtMoneda20.Text
        Dim PorIva, PorDesc, PreSinIVA, TotalSinIVA, TotalConIVA As Decimal
        TotalSinIVA = 0
        CodMonedaLocal = TxtMoneda21.Text
        CodMonedaOriginal = TxtMoneda22.Text
        TotalConIVA = TxtMoneda23.Text


        ' With CALCIVA = 1 and a nonzero TxtMoneda6, the divisor and rate come from TxtMoneda23
        ' and TxtMoneda22; in every other case they come from TxtMoneda20 and TxtMoneda19. PorIva
        ' divides the net price, and PreSinIVA is the percentage applied for the tax and saved in
        ' the PorIva column.
        If CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                PorIva = CotizaMoneda
                PreSinIVA = PrePromedioMoneda
            Else
                PorIva = TotalConIVA
                PreSinIVA = CodMonedaOriginal
            End If
        Else
            PorIva = CotizaMoneda

            PreSinIVA = PrePromedioMoneda
        End If


        PorDesc = PorcenDesc

        ' The cap applies to TotalDesc, Descuento and the stored PorDesc. Exenta and Gravada below
        ' use the capped PorDesc as well.
        If PorDesc > 100 Then
            PorDesc = 100
        End If

        ' TotalDesc is the discount per unit and Descuento is the discount for the whole line,
        ' both unrounded; e.g. Precio 1000, PorDesc 10 and Cantidad 3 give 100 and 300.
        TotalDesc = Precio * PorDesc / 100
        Descuento = Cantidad * Precio * PorDesc / (100)
        'calcular iva 
        If (TxtMoneda6.Text = 0 And PorcenDesc <> 100) Or PorIva = 0 Then 'excento
            ' The per-unit discount is rounded to canDecimales before multiplying; e.g. Precio
            ' 1000, PorDesc 10, Cantidad 3 and canDecimales 0 give 3 * (1000 - 100) = 2700.
            TotalExenta = Math.Round(Cantidad * (Precio - Math.Round((Precio * PorDesc / 100), canDecimales)), canDecimales)

            TotalGravada = 0
            TotalIva = 0
            If precioNeto = 0 Then
                precioNeto = Precio - TotalDesc
            End If

        Else
            TotalExenta = 0
            TotalGravada = Math.Round(Cantidad * (Precio - Math.Round((Precio * PorDesc / 100), canDecimales)), canDecimales)
            If precioNeto = 0 Then
                precioNeto = Precio - TotalDesc
            End If

            ' PorIva cannot be 0 here because that case took the exempt branch, so this never
            ' divides by zero. Continuing the example, a PorIva of 1.1 turns 900 into 818.18, and
            ' a PreSinIVA of 10 gives TotalIva = round(3 * 818.18 * 10 / 100, 2) = 245.45.
            precioNeto = Math.Round(precioNeto / PorIva, 2)

            TotalIva = Math.Round((Cantidad * precioNeto) * PreSinIVA / 100, 2)

        End If


        ' The table is attached to the data set on the first saved line only; later calls find it
        ' by name and skip the Add.
        If myDataSet.Tables.Contains("detVentas") = False Then

            myDataSet.Tables.Add(detVentas)


        End If


        TxtMoneda18.Text = ultimocosto

        ' The row's Exenta and Gravada columns are read back from TxtMoneda5 and TxtMoneda6 after
        ' these calls, so the two boxes must be written first.
        TxtMoneda5.TextoSQL(TotalExenta)
        TxtMoneda6.TextoSQL(TotalGravada)
        ' Edit mode, set by CargarLinea: Linea is the 1-based grid line, so row Linea - 1 is
        ' overwritten in place and its Lin number is kept.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = precioNeto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = TotalIva
            detVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1)("PorIva") = PreSinIVA
            detVentas.Rows(Linea - 1)("PorDesc") = PorDesc
            detVentas.Rows(Linea - 1)("Descuento") = Descuento
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            detVentas.Rows(Linea - 1)("Porcencomi") = TxtMoneda30.Text
            ' Product and currency codes are looked up by treating TextBox9's text as the
            ' CODIGOBARRA of PRODUCTOS for the current EmpCodigo.
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS",
                                                                                 "CODIGOBARRA", TextBox9.Text,
                                                                                 EmpCodigo)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS",
                                                                               "CODIGOBARRA", TextBox9.Text,
                                                                               EmpCodigo)
            detVentas.Rows(Linea - 1)("LINEAPEDIDO") = lineaPedido
            detVentas.Rows(Linea - 1)("codlista") = TextBox21.Tag
            detVentas.Rows(Linea - 1)("numlista") = TextBox21.Text
            detVentas.Rows(Linea - 1)("ultimocostopaquete") = UltimoCostoPaquete
            detVentas.Rows(Linea - 1)("costopppaquete") = CostoPPPaquete
            detVentas.Rows(Linea - 1)("CantPaquete") = TxtMoneda32.Text
            ' Remembers the edited row index for the grid cursor in agregarDetalle, then resets
            ' Linea and EstadoDetalle so the next save appends again.
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim fila As DataRow
            Dim lin As Integer
            ' Lin numbers are 1-based and follow the row count; Rows.Add appends at the end, so
            ' index lin - 1 addresses the new row. For example, with 4 rows the new line gets Lin
            ' 5 at index 4.
            lin = detVentas.Rows.Count + 1
            fila = detVentas.NewRow()
            fila("Lin") = lin

            detVentas.Rows.Add(fila)

            detVentas.Rows(lin - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(lin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(lin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(lin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(lin - 1)("precioventaneto") = precioNeto
            detVentas.Rows(lin - 1)("precioventalista") = precioventalista
            detVentas.Rows(lin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(lin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(lin - 1)("Iva") = TotalIva
            detVentas.Rows(lin - 1)("PorIva") = PreSinIVA
            detVentas.Rows(lin - 1)("PorDesc") = PorDesc
            detVentas.Rows(lin - 1)("Descuento") = Descuento
            detVentas.Rows(lin - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(lin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(lin - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(lin - 1)("Eliminado") = 0
            detVentas.Rows(lin - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(lin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS",
                                                                               "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(lin - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS",
                                                                             "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(lin - 1)("LINEAPEDIDO") = lineaPedido
            detVentas.Rows(lin - 1)("codlista") = TextBox21.Tag
            detVentas.Rows(lin - 1)("numlista") = TextBox21.Text
            detVentas.Rows(lin - 1)("ultimocostopaquete") = UltimoCostoPaquete
            detVentas.Rows(lin - 1)("costopppaquete") = CostoPPPaquete
            detVentas.Rows(lin - 1)("CantPaquete") = TxtMoneda32.Text
            ' Minus one tells agregarDetalle to move the cursor to the last row.
            ultimaLinea = -1
        End If
        ' MakeTotales runs in both branches, once the row is fully written.
        MakeTotales()
    End Sub
    Private Sub MakeDataStyle()

        ' Only the columns given a style here are displayed; the other detVentas columns, such as
        ' Iva or CodProducto, stay hidden in the grid.
        Dim ts1 As New DataGridTableStyle()


        ts1.MappingName = "detVentas"

        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False


        Dim colStyle As New DataGridTextBoxColumn()
        colStyle.MappingName = "Lin"
        colStyle.HeaderText = ""
        colStyle.Width = 25
        ts1.GridColumnStyles.Add(colStyle)

        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "Codigo"
        colStyle.HeaderText = "Codigo"
        colStyle.Width = 100
        ts1.GridColumnStyles.Add(colStyle)
        ' When the form is maximized, the description takes the width left by the other columns;
        ' e.g. a form 1366 wide gives 596.
        If Me.WindowState = FormWindowState.Maximized Then
            colStyle = New DataGridTextBoxColumn()
            colStyle.MappingName = "Descripcion"
            colStyle.HeaderText = "Descripción"
            colStyle.Width = Me.Width - 770
            ts1.GridColumnStyles.Add(colStyle)
        Else
            colStyle = New DataGridTextBoxColumn()
            colStyle.MappingName = "Descripcion"
            colStyle.HeaderText = "Descripción"
            colStyle.Width = 200
            ts1.GridColumnStyles.Add(colStyle)
        End If
        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "CantPaquete"
        colStyle.HeaderText = "Cant. Paquete"
        colStyle.Width = 90
        ts1.GridColumnStyles.Add(colStyle)
        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "Cantidad"
        colStyle.HeaderText = "Cantidad"
        colStyle.Width = 70
        ts1.GridColumnStyles.Add(colStyle)
        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "DescuentoLinea"
        colStyle.HeaderText = "Desc.(%)"
        colStyle.Width = 70
        ts1.GridColumnStyles.Add(colStyle)
        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "Porcencomi"
        colStyle.HeaderText = "Comis.(%)"
        colStyle.Width = 70
        ts1.GridColumnStyles.Add(colStyle)


        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "Precioventabruto"
        colStyle.HeaderText = "Precio"
        colStyle.Width = 80
        ts1.GridColumnStyles.Add(colStyle)
        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "Exenta"
        colStyle.HeaderText = "Exenta"
        colStyle.Width = 90
        ts1.GridColumnStyles.Add(colStyle)

        colStyle = New DataGridTextBoxColumn()
        colStyle.MappingName = "Gravada"
        colStyle.HeaderText = "Gravada"
        colStyle.Width = 90
        ts1.GridColumnStyles.Add(colStyle)

        ts1.SelectionBackColor = System.Drawing.Color.PaleGreen

        dgDetalle.ReadOnly = True

        ' Clearing first keeps a single style mapped to detVentas, even though agregarDetalle
        ' calls this method for every saved line.
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(ts1)


    End Sub
    ''' <summary>
    ''' Clears the entry fields through limpiarDetalle and puts the cursor in the code box, ready
    ''' for the next product.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()

        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' Copies row Linea - 1 back into the entry boxes, so Linea must already point at an existing
    ''' 1-based line.
    ''' </summary>
    Private Sub CargarLinea()


        TextBox9.Tag = detVentas.Rows(Linea - 1)("codproducto")
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")

        Dim cantidad As Decimal = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        ' A product with no STOCKPAQUETE, or a zero one, counts as 1 per package, which keeps the
        ' division below from dividing by zero; e.g. 24 units with 12 per package show 2.
        CantidadPaquete = funcion.Validar_Tabla("ISNULL(STOCKPAQUETE, 0)", "PRODUCTOS",
                                                "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        If CantidadPaquete = 0 Then
            CantidadPaquete = 1
        End If
        TxtMoneda32.Text = cantidad / CantidadPaquete
        TxtMoneda32.TextoSQL(TxtMoneda32.Text)

        Dim precioneto, precioventabruto As Decimal
        ' Despite the variable's name, this holds the stored DescuentoLinea percent. The box is
        ' then locked, so an edited line keeps its discount.
        Dim preciolistadetalle As Decimal = detVentas.Rows(Linea - 1)("DescuentoLinea")
        TxtMoneda29.Text = preciolistadetalle
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS",
                                                  "CODPRODUCTO", TextBox9.Tag, EmpCodigo)

        TxtMoneda29.ReadOnly = True
        precioventabruto = detVentas.Rows(Linea - 1)("Precioventabruto")

        TxtMoneda4.Text = precioventabruto
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")

        TextBox21.Text = detVentas.Rows(Linea - 1)("numlista")
        TextBox21.Tag = detVentas.Rows(Linea - 1)("codlista")
        ' The stored CantPaquete is what the box finally shows, replacing the value computed
        ' above.
        TxtMoneda32.Text = detVentas.Rows(Linea - 1)("CantPaquete")

        MakeTotales()
        ' Switches MakeDataSet to edit mode, so the next save overwrites this row instead of
        ' appending.
        EstadoDetalle = 2
    End Sub
    Public Sub agregarDetalle()

        ' An empty code stops here without touching txtFocus, unlike the quantity and price checks
        ' below.
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        ' A blank quantity or price becomes 0, so the zero checks below reject it.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            ' "nolimpia" tells txtFocus_GotFocus that the line was rejected, so the entry fields
            ' are kept rather than cleared.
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
                ' Once the sale has a line, GroupBox2 and GroupBox7 are disabled, so their
                ' settings cannot be changed through them while lines exist.
                If detVentas.Rows.Count > 0 Then
                    GroupBox2.Enabled = False
                    GroupBox7.Enabled = False
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

                limpiarDetalle()

                ' ultimaLinea is -1 after an append and holds the edited index after an edit, so
                ' the cursor lands on the row just saved.
                If ultimaLinea = -1 Then
                    ultimaLinea = detVentas.Rows.Count - 1
                End If
                Dim NewCell As DataGridCell = New DataGridCell(ultimaLinea, 0)
                dgDetalle.CurrentCell = NewCell
            End If
        End If
    End Sub

    ''' <summary>
    ''' txtFocus holds a text token. "linea" saves the current line and then clears the fields for a
    ''' new one, "agregarNuevoDetalle()" only clears them, and "nolimpia" only returns focus to the
    ''' code box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' Setting the token first lets the check below tell whether agregarDetalle rejected
            ' the line, because its quantity and price checks replace the token with "nolimpia".
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' On success the token is still "agregarNuevoDetalle()", so the next If also runs and
            ' clears the fields for the next product.
            If txtFocus.Text <> "agregarNuevoDetalle()" Then Exit Sub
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
