' Runs the cash-register sale form: the load handler prepares the form, then `agregarDetalle`
' turns each item typed into the detail inputs into a row of the in-memory `detVentas` table bound
' to `dgDetalle`. `MakeDataSet` does the pricing and tax arithmetic and either appends a row or
' overwrites the row that `CargarLinea` loaded for editing. The shared fields `Linea`,
' `EstadoDetalle` and `ultimaLinea` pass that choice between the two methods. The hidden
' `txtFocus` box carries a text command that its GotFocus handler acts on, so focus changes drive
' adding and clearing lines.
Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup order matters: `MakeTable` must build `detVentas` before `Nuevo` or any detail entry
    ''' uses it, and the permission checks run last so they override the state that `Nuevo` leaves.
    ''' </summary>
    Private Sub Ventas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox3)
        AsignarEventos(Panel1)

        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        IvaPredeterminado()
        Configuraciones()


        OrdenPrioridad()
        MakeTable()


        ' Marks this machine as active, keyed by company, branch, IP, the `TextBox3.Tag` code and
        ' the user. On failure the `TextBox3` selection is cleared (Tag 0) and focus goes there so
        ' the user picks again.
        If (Not (sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, TextBox3.Tag, Principal.UsuCodigo, 1))) Then
            Mensaje("Ha ocurrido un error al intentar activar esta máquina")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            Label20.Text = ""
            TextBox3.Focus()
        End If
        Dim p(3, 2) As Decimal
        cmdNuevo.Focus()
        Nuevo()

        ' `Principal.ModuloCodigo` is shared state that each permission check overwrites just
        ' before calling `Entrar_OpciondeMenu`. A result of 0 means no access, so the four price
        ' and percentage boxes become read-only.
        Principal.ModuloCodigo = "HABILITAR MODIFICAR PRECIO"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            TxtMoneda30.ReadOnly = True
            TxtMoneda29.ReadOnly = True
            TxtMoneda4.ReadOnly = True
            TxtMoneda6.ReadOnly = True
        End If

        ' The send button is shown only when the user has this menu option.
        Principal.ModuloCodigo = "ENVIAR COMPROBANTE A LA SET"
        If sentFuncion.Entrar_OpciondeMenu(Principal.UsuCodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = 0 Then
            btnEnviar.Visible = False
        Else
            btnEnviar.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Column types matter downstream: only `Lin`, `CodProducto` and `CodMoneda` are Int64 and
    ''' `Eliminado` is Int16. Every amount and percentage is stored as text, so readers such as
    ''' `CargarLinea` convert back to Decimal. The `Add` order below, not the declaration order,
    ''' sets the table's column order.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim codigo As New DataColumn("Codigo", GetType(System.String))
        Dim codProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim DescuentoLinea As New DataColumn("DescuentoLinea", GetType(System.String))
        Dim colPorcenPrecio As New DataColumn("PorcenPrecio", GetType(System.String))
        Dim exenta As New DataColumn("Exenta", GetType(System.String))
        Dim gravada As New DataColumn("Gravada", GetType(System.String))
        Dim Iva As New DataColumn("Iva", GetType(System.String))
        Dim PorIva As New DataColumn("PorIva", GetType(System.String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(System.String))
        Dim descuento As New DataColumn("Descuento", GetType(System.String))
        Dim eliminado As New DataColumn("Eliminado", GetType(System.Int16))
        Dim colUltimoCosto As New DataColumn("UltimoCosto", GetType(System.String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim preciobruto As New DataColumn("Precioventabruto", GetType(System.String))
        Dim precioneto As New DataColumn("Precioventaneto", GetType(System.String))
        Dim precioLista As New DataColumn("Precioventalista", GetType(System.String))
        Dim CostoPromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim porcencomi As New DataColumn("Porcencomi", GetType(System.String))
        Dim ActualizarStock As New DataColumn("ActualizarStock", GetType(System.String))
        detVentas.Columns.Add(Lin)
        detVentas.Columns.Add(codigo)
        detVentas.Columns.Add(descripcion)
        detVentas.Columns.Add(cantidad)
        detVentas.Columns.Add(preciobruto)
        detVentas.Columns.Add(precioneto)
        detVentas.Columns.Add(precioLista)
        detVentas.Columns.Add(exenta)
        detVentas.Columns.Add(gravada)
        detVentas.Columns.Add(eliminado)
        detVentas.Columns.Add(codProducto)
        detVentas.Columns.Add(Iva)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(CostoPromedio)
        detVentas.Columns.Add(colUltimoCosto)
        detVentas.Columns.Add(DescuentoLinea)
        detVentas.Columns.Add(colPorcenPrecio)
        detVentas.Columns.Add(descuento)
        detVentas.Columns.Add(CodMoneda)
        detVentas.Columns.Add(porcencomi)
        detVentas.Columns.Add(ActualizarStock)
    End Sub
    ''' <summary>
    ''' Converts the detail input boxes to Decimals and works out the discount and tax figures. It
    ''' then writes them into `detVentas`, overwriting row `Linea` when `EstadoDetalle` is 2 and
    ''' appending otherwise. It finishes by recalculating totals.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim cantidad, precioventalista, PrecioVenta, gravada, exenta, iva As Decimal
        Dim porcenPrecio As Decimal = TxtMoneda30.Text
        Dim descuentoDetalle As Decimal = TxtMoneda29.Text
        iva = TxtMoneda6.Text
        cantidad = TxtMoneda3.Text
        ultimocosto = TxtMoneda18.Text
        PrecioVenta = TxtMoneda28.Text
        Dim porcendescuPrecio As Decimal = TxtMoneda19.Text
        Dim descuPrecio As Decimal = TxtMoneda20.Text
        Dim porcenIva, preciolistaifv, precioventadiscontadoifv, precioventabruto, PrecioVentaNeto As Decimal
        Dim precioventaindice As Decimal = TxtMoneda4.Text
        preciolistaifv = TxtMoneda21.Text
        precioventadiscontadoifv = TxtMoneda22.Text
        PrecioVentaNeto = TxtMoneda23.Text
        porcenIva = 0
        ' `porcenIva` comes from `TxtMoneda20` only when `CALCIVA` is 1 and the gravada box is
        ' nonzero. In every other case it comes from `TxtMoneda19`.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                precioventabruto = preciolistaifv
                porcenIva = porcendescuPrecio
            Else
                precioventabruto = precioventadiscontadoifv
                porcenIva = descuPrecio
            End If
        Else
            precioventabruto = preciolistaifv
            porcenIva = porcendescuPrecio
        End If
        Dim porcendesc, descuento As Decimal
        porcendesc = descuentoDetalle
        ' The discount is capped at 100%, so the per-unit discount never exceeds the unit price.
        ' `descuentoDetalle` itself stays uncapped and is used below.
        If porcendesc > 100 Then porcendesc = 100
        ' `gravada` here holds the per-unit discount amount. Example: price 110000 and discount 10
        ' give 11000. With quantity 2, `descuento` is 22000.
        gravada = precioventaindice * porcendesc / 100
        gravada = Math.Round(gravada, 2)
        descuento = Math.Round((precioventaindice * cantidad * porcendesc / 100), 2)
        ' A line is treated as exempt when the gravada box is 0 and the discount isn't exactly
        ' 100, or when the net-price divisor is 0. The zero check also keeps the divisions in the
        ' Else branch from dividing by zero.
        If (TxtMoneda6.Text = 0 And descuentoDetalle <> 100) Or PrecioVentaNeto = 0 Then
            exenta = Math.Round((cantidad * (precioventaindice - (precioventaindice * descuentoDetalle / 100))), 2)
            iva = 0
            precioventalista = 0
            If PrecioVenta = 0 Then PrecioVenta = (precioventaindice - gravada)
        Else
            exenta = 0
            iva = Math.Round((cantidad * (precioventaindice - (precioventaindice * descuentoDetalle / 100))), 2)
            If PrecioVenta = 0 Then PrecioVenta = (precioventaindice - gravada)
            precioventalista = Math.Round((PrecioVenta / PrecioVentaNeto), 2)
            iva = Math.Round(((iva / PrecioVentaNeto) * porcenIva / 100), 2)
        End If
        ' The shared table is added to `myDataSet` only on the first line, because adding it twice
        ' would fail.
        If myDataSet.Tables.Contains("detVentas") = False Then myDataSet.Tables.Add(detVentas)
        TxtMoneda18.Text = ultimocosto
        ' Edit path: `Linea` is the 1-based row loaded by `CargarLinea`. `Exenta` and `Gravada`
        ' are copied from the `TxtMoneda5` and `TxtMoneda6` text, while `Iva`, `PorIva`, `PorDesc`
        ' and `Descuento` take the computed values.
        If (EstadoDetalle = 2) Then
            detVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = precioventalista
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = iva
            detVentas.Rows(Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1)("porcenPrecio") = TxtMoneda30.Text
            detVentas.Rows(Linea - 1)("PorIva") = porcenIva
            detVentas.Rows(Linea - 1)("PorDesc") = porcendesc
            detVentas.Rows(Linea - 1)("Descuento") = descuento
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1)("Eliminado") = 0
            ' Commission, product code and currency are looked up by barcode in `PRODUCTOS` for
            ' the current company.
            detVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            ' On the edit path this lookup uses `CODPRODUCTO` and `TextBox9.Tag`, while the append
            ' path uses `CODIGOBARRA` and `TextBox9.Text`.
            detVentas.Rows(Linea - 1)("ActualizarStock") = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            ' Saves the edited row's 0-based index for the grid selection, then resets `Linea` and
            ' `EstadoDetalle` so the next line appends.
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            ' `Lin` is one more than the current row count, so it stays 1-based and sequential
            ' only while rows are appended and never removed.
            Dim numFila As Integer = detVentas.Rows.Count + 1
            Dim fila As System.Data.DataRow
            fila = detVentas.NewRow
            fila("Lin") = numFila
            ' The row is added empty and then filled by index. `numFila - 1` is the new last row.
            detVentas.Rows.Add(fila)
            detVentas.Rows(numFila - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(numFila - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(numFila - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(numFila - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(numFila - 1)("precioventaneto") = precioventalista
            detVentas.Rows(numFila - 1)("precioventalista") = precioventalista
            detVentas.Rows(numFila - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(numFila - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(numFila - 1)("Iva") = iva
            detVentas.Rows(numFila - 1)("PorIva") = porcenIva
            detVentas.Rows(numFila - 1)("PorDesc") = porcendesc
            detVentas.Rows(numFila - 1)("Descuento") = descuento
            detVentas.Rows(numFila - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(numFila - 1)("PorcenPrecio") = TxtMoneda30.Text
            detVentas.Rows(numFila - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(numFila - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(numFila - 1)("Eliminado") = 0
            detVentas.Rows(numFila - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(numFila - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(numFila - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(numFila - 1)("ActualizarStock") = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            ' Minus one tells agregarDetalle to select the newest row.
            ultimaLinea = -1
        End If
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid style on every call. `MappingName` must equal the table name `"detVentas"`
    ''' for the style to apply. Only these nine columns are shown; the table's other columns stay
    ''' hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tableStyleForDataGrid As New DataGridTableStyle()
        tableStyleForDataGrid.MappingName = "detVentas"
        tableStyleForDataGrid.AlternatingBackColor = System.Drawing.Color.LightGray
        Dim columnSC As DataGridTextBoxColumn
        tableStyleForDataGrid.AllowSorting = False
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "Lin"
        columnSC.HeaderText = ""
        columnSC.Width = 25
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "Codigo"
        columnSC.HeaderText = "Codigo"
        columnSC.Width = 60
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "Descripcion"
        columnSC.HeaderText = "Descripción"
        columnSC.Width = 220
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "Cantidad"
        columnSC.HeaderText = "Cantidad"
        columnSC.Width = 70
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "PorcenPrecio"
        columnSC.HeaderText = "%Precio"
        columnSC.Width = 70
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "DescuentoLinea"
        columnSC.HeaderText = "Desc.(%)"
        columnSC.Width = 70
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "Precioventabruto"
        columnSC.HeaderText = "Precio"
        columnSC.Width = 80
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "Exenta"
        columnSC.HeaderText = "Exenta"
        columnSC.Width = 90
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        columnSC = New DataGridTextBoxColumn()
        columnSC.MappingName = "Gravada"
        columnSC.HeaderText = "Gravada"
        columnSC.Width = 90
        tableStyleForDataGrid.GridColumnStyles.Add(columnSC)
        tableStyleForDataGrid.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Existing styles are cleared first so only one style with this mapping name is ever
        ' registered.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tableStyleForDataGrid)
    End Sub
    ''' <summary>
    ''' Clears the detail inputs and puts the cursor back in the product code box for the next item.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Loads 1-based row `Linea` back into the detail inputs. `Linea` must be between 1 and the row
    ''' count. Stored text is converted to Decimal and written back to each box.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        TextBox9.Tag = detVentas.Rows(Linea - 1)("CodProducto")
        Dim cantidad As Decimal = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda3.Text = cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim preciobruto As Decimal
        Dim DescuentoLinea As Decimal = detVentas.Rows(Linea - 1)("DescuentoLinea")
        TxtMoneda29.Text = DescuentoLinea
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        Dim porcenPrecioLinea As Decimal = detVentas.Rows(Linea - 1)("PorcenPrecio")
        TxtMoneda30.Text = porcenPrecioLinea
        TxtMoneda30.TextoSQL(TxtMoneda30.Text)
        preciobruto = detVentas.Rows(Linea - 1)("Precioventabruto")
        TxtMoneda4.Text = preciobruto
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = detVentas.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1)("Gravada")
        MakeTotales()
        ' Setting 2 tells the next `MakeDataSet` to overwrite this row instead of appending a new
        ' one.
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Validates the detail inputs, stores the line, rebinds the grid, clears the inputs and
    ''' selects the stored row.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        ' Empty quantity or price becomes 0 so that the numeric comparisons below can run.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            ' `"nolimpia"` tells `txtFocus_GotFocus` to stop before clearing, so the user's input
            ' survives and they can fix the field.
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
        dgDetalle.DataSource = myDataSet.tables("detVentas")
        ' Once the sale has any line, `GroupBox2` and `GroupBox7` are locked. With no rows the
        ' grid is unbound and unstyled.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' ultimaLinea is minus one after an append, so the last row is selected. After an edit it holds
        ' the edited row's index.
        If ultimaLinea = -1 Then ultimaLinea = detVentas.Rows.Count - 1
        ' Moves the grid cursor to column 0 of the added or edited row.
        Dim cellgrilla As New DataGridCell(ultimaLinea, 0)
        dgDetalle.CurrentCell = cellgrilla
    End Sub
    ''' <summary>
    ''' `txtFocus.Text` acts as a command. The three Ifs are separate, not ElseIf, so one focus
    ''' event can run more than one block.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' Trace for `"linea"`: the text becomes `"agregarNuevoDetalle()"` before `agregarDetalle`
        ' runs. A failed quantity or price check changes it to `"nolimpia"` and returns here. On
        ' success the next If also matches, so the detail inputs are cleared.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        ' This block also runs when `agregarDetalle` exits on an empty product code, because that
        ' exit doesn't set `"nolimpia"`.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' After a failed validation the cursor goes back to the code box and the entered values
        ' are left in place.
        If txtFocus.Text = "nolimpia" Then

            TextBox9.Focus()
        End If
    End Sub

End Class
End Namespace
