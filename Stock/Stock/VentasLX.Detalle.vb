' Builds and maintains the sale's detail lines in the detVentas table shown in dgDetalle.
' agregarDetalle validates the entry controls and, for branch 002, checks for a transfer document
' range. It then calls MakeDataSet, which computes exempt, taxed, net and IVA amounts and writes
' them to a new or edited row, and rebinds the grid. CargarLinea loads row Linea back into the
' controls and sets EstadoDetalle to 2, so the next MakeDataSet overwrites that row instead of
' appending. The text of txtFocus works as a flag that decides, on focus, whether to add the line,
' clear the entry or keep what was typed.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Turns the entry controls into one detVentas row and then refreshes totals. lineaPedido is
    ''' stored as-is in LINEAPEDIDO and defaults to 0. All text boxes are converted to Decimal
    ''' implicitly, so they must hold numeric text by this point; agregarDetalle turns empty
    ''' quantity and price into 0 first.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        Dim percanti As Decimal = TxtMoneda3.Text
        Dim preci As Decimal = TxtMoneda4.Text
        Dim Exen As Decimal
        Dim grava As Decimal
        Dim totalitem As Decimal
        Dim iva As Decimal
        Dim descunit As Decimal
        Dim descuento As Decimal
        Dim porclinea As Decimal = TxtMoneda29.Text
        Dim antesg As Decimal = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim costop As Decimal = TxtMoneda28.Text
        Dim pordesc As Decimal
        'lista
        Dim comis1 As Decimal = TxtMoneda19.Text
        Dim comis2 As Decimal = TxtMoneda20.Text
        Dim lista As Decimal = TxtMoneda17.Text
        'costo
        Dim descosto As Decimal = TxtMoneda21.Text
        Dim comison As Decimal = TxtMoneda22.Text
        Dim comisot As Decimal = TxtMoneda23.Text
        Dim comis As Decimal, Por As Decimal

        ' With CALCIVA = 1, the IVA rate and divisor follow the current Gravada box: a zero value
        ' picks the TxtMoneda19/20 pair, and any other value picks TxtMoneda22/23. Otherwise the
        ' TxtMoneda19/20 pair is always used.
        If CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                Por = comis2
                comis = comis1
            Else
                Por = comisot
                comis = comison
            End If
        Else
            Por = comis2
            comis = comis1
        End If

        ' Each branch reads a text box into pordesc and then immediately overwrites it, so the
        ' discount actually comes from lista when CALCDESC = 1 and from descosto otherwise.
        ' porclinea gets the same value.
        If CALCDESC = 1 Then
            pordesc = TxtMoneda17.Text
            pordesc = lista
            porclinea = lista
        Else
            pordesc = TxtMoneda29.Text
            pordesc = descosto
            porclinea = descosto
        End If

        ' Only pordesc is capped at 100; porclinea keeps the uncapped value, and the Exenta and
        ' Gravada amounts use porclinea.
        If pordesc > 100 Then pordesc = 100

        descunit = (preci * pordesc) / 100
        descuento = ((percanti * preci) * pordesc) / 100

        ' VB evaluates And before Or, so this reads (Gravada is zero And discount is not 100) Or
        ' Por is 0. Sending Por = 0 down the exempt branch keeps the later division by Por from
        ' ever dividing by zero.
        If TxtMoneda6.Text = 0 And porclinea <> 100 Or Por = 0 Then
            Exen = Math.Round(percanti * (preci - Math.Round((preci * porclinea) / 100, canDecimales)), canDecimales)
            grava = 0
            iva = 0
            ' totalitem is always 0 here because it was never assigned earlier, so the net unit
            ' price is always preci minus the unit discount.
            If totalitem = 0 Then
                totalitem = preci - descunit
            End If

        Else
            Exen = 0
            ' Example with preci 110, quantity 2, discount 10, canDecimales 0, Por 1.1 and comis
            ' 10. Gravada = round(2 * (110 - 11)) = 198. totalitem = round(99 / 1.1, 2) = 90. iva
            ' = round(2 * 90 * 10 / 100, 2) = 18.
            grava = Math.Round(percanti * (preci - Math.Round((preci * porclinea) / 100, canDecimales)), canDecimales)
            If totalitem = 0 Then
                totalitem = preci - descunit
            End If
            totalitem = Math.Round(totalitem / Por, 2)
            iva = Math.Round(((percanti * totalitem) * comis) / 100, 2)
        End If

        ' The shared detVentas table is attached to myDataSet on the first line only.
        ' agregarDetalle later binds the grid to it by that name.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = ultimocosto

        ' These two boxes must be refreshed before the row is written, because the Exenta and
        ' Gravada columns are copied from their text rather than from Exen and grava.
        TxtMoneda5.TextoSQL(Exen)
        TxtMoneda6.TextoSQL(grava)

        ' EstadoDetalle = 2 is set by CargarLinea. In that case row Linea - 1 is overwritten in
        ' place and its Lin number is kept. Resetting Linea and EstadoDetalle afterwards makes the
        ' next call append again. ultimaLinea keeps the edited row so the grid cursor returns to
        ' it.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("CantidadPendiente") = pendiente
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = totalitem
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = iva
            detVentas.Rows(Linea - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = comis
            detVentas.Rows(Linea - 1).Item("PorDesc") = pordesc
            detVentas.Rows(Linea - 1).Item("Descuento") = descuento
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Linea - 1).Item("Porcencomi") = TxtMoneda30.Text
            ' CodProducto and CodMoneda are looked up in PRODUCTOS by the barcode in TextBox9,
            ' scoped to EmpCodigo, once per saved line.
            detVentas.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            detVentas.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            detVentas.Rows(Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            detVentas.Rows(Linea - 1).Item("Suc") = TextBox27.Text
            detVentas.Rows(Linea - 1).Item("CantAuto") = TxtMoneda38.Text
            detVentas.Rows(Linea - 1).Item("AutoPor") = TextBox30.Text
            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim nuevaFila As DataRow
            ' Lin is numbered as count + 1 before the add, so a table with 3 rows gives the new
            ' row Lin 4, stored at index 3.
            Dim filas As Integer = detVentas.Rows.Count + 1
            nuevaFila = detVentas.NewRow
            nuevaFila("Lin") = filas
            detVentas.Rows.Add(nuevaFila)
            detVentas.Rows(filas - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(filas - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(filas - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(filas - 1).Item("CantidadPendiente") = pendiente
            detVentas.Rows(filas - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(filas - 1).Item("precioventaneto") = totalitem
            detVentas.Rows(filas - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(filas - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(filas - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(filas - 1).Item("Iva") = iva
            detVentas.Rows(filas - 1).Item("PorIva") = comis
            detVentas.Rows(filas - 1).Item("PorDesc") = pordesc
            detVentas.Rows(filas - 1).Item("Descuento") = descuento
            detVentas.Rows(filas - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(filas - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(filas - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(filas - 1).Item("Eliminado") = 0
            detVentas.Rows(filas - 1).Item("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(filas - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            detVentas.Rows(filas - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            detVentas.Rows(filas - 1).Item("LINEAPEDIDO") = lineaPedido
            detVentas.Rows(filas - 1).Item("suc") = TextBox27.Text
            detVentas.Rows(filas - 1).Item("CantAuto") = TxtMoneda38.Text
            detVentas.Rows(filas - 1).Item("AutoPor") = TextBox30.Text
            ' Minus one tells agregarDetalle to put the grid cursor on the last row.
            ultimaLinea = -1
        End If
        ' Totals are recomputed after every insert or edit, so they always include the row just
        ' written.
        MakeTotales()
    End Sub


    ''' <summary>
    ''' Rebuilds the grid's table style for detVentas. Only the columns added here are displayed, in
    ''' this order; the other detVentas columns stay hidden. Clearing TableStyles before adding
    ''' leaves a single style on each call, since agregarDetalle calls this every time a line is
    ''' added.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TS As New DataGridTableStyle()

        TS.MappingName = "detVentas"
        TS.AlternatingBackColor = Color.LightGray
        TS.AllowSorting = False

        Dim TColumns As DataGridTextBoxColumn
        TColumns = New DataGridTextBoxColumn()
        TColumns.MappingName = "Lin"
        TColumns.HeaderText = ""
        TColumns.Width = 25
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Suc"
        TColumns.HeaderText = "Suc"
        TColumns.Width = 50
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Codigo"
        TColumns.HeaderText = "Codigo"
        TColumns.Width = 100
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Descripcion"
        TColumns.HeaderText = "Descripción"
        TColumns.Width = 220
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Cantidad"
        TColumns.HeaderText = "Cantidad"
        TColumns.Width = 70
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "DescuentoLinea"
        TColumns.HeaderText = "Desc.(%)"
        TColumns.Width = 45
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Porcencomi"
        TColumns.HeaderText = "Comis.(%)"
        TColumns.Width = 45
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Precioventabruto"
        TColumns.HeaderText = "Precio"
        TColumns.Width = 75
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Exenta"
        TColumns.HeaderText = "Exenta"
        TColumns.Width = 85
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "Gravada"
        TColumns.HeaderText = "Gravada"
        TColumns.Width = 90
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "CantAuto"
        TColumns.HeaderText = "CantAuto"
        TColumns.Width = 50
        TS.GridColumnStyles.Add(TColumns)

        TColumns = New DataGridTextBoxColumn
        TColumns.MappingName = "AutoPor"
        TColumns.HeaderText = "AutoPor"
        TColumns.Width = 50
        TS.GridColumnStyles.Add(TColumns)

        TS.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        'Add the DataGridTableStyle instances to the GridTableStylesCollection of the DataGrid.
        dgDetalle.TableStyles.Add(TS)
    End Sub

    ''' <summary>
    ''' Clears the entry controls and resets the branch choice to RadioButton5 (branch 001),
    ''' re-enabling both branch buttons.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        Me.TextBox9.Focus()
        RadioButton5.Enabled = True
        RadioButton6.Enabled = True
        RadioButton5.Checked = True
    End Sub

    ''' <summary>
    ''' Loads the 1-based row Linea into the entry controls for editing. Linea must point to an
    ''' existing row or the indexer throws. Setting EstadoDetalle to 2 at the end makes the next
    ''' MakeDataSet overwrite this row.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("codproducto")
        Me.TextBox9.Text = detVentas.Rows(Linea - 1).Item("Codigo")
        Me.TextBox10.Text = detVentas.Rows(Linea - 1).Item("Descripcion")
        Dim percanti As Decimal
        percanti = detVentas.Rows(Linea - 1).Item("Cantidad")
        Me.TxtMoneda3.Text = percanti
        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Dim preci As Decimal
        Dim dl As Decimal
        dl = detVentas.Rows(Linea - 1).Item("DescuentoLinea")
        Me.TxtMoneda29.Text = dl
        Me.TxtMoneda29.TextoSQL(Me.TxtMoneda29.Text)
        ' codestado is fetched from PRODUCTOS using the codproducto stored in TextBox9.Tag just
        ' above, so the Tag must be set first.
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        TxtMoneda29.ReadOnly = False
        preci = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        Me.TxtMoneda4.Text = preci
        Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
        Me.TxtMoneda5.Text = detVentas.Rows(Linea - 1).Item("Exenta")
        Me.TxtMoneda6.Text = detVentas.Rows(Linea - 1).Item("Gravada")

        ' Only "001" and "002" are recognised. For any other Suc value the branch controls keep
        ' their previous state. The Tag value 18 for "002" matches the CODSUCURSAL used for the
        ' transfer check in agregarDetalle.
        If detVentas.Rows(Linea - 1).Item("Suc") = "001" Then
            RadioButton5.Checked = True
            TextBox27.Text = "001"
            TextBox27.Tag = 17
        ElseIf detVentas.Rows(Linea - 1).Item("Suc") = "002" Then
            RadioButton6.Checked = True
            TextBox27.Text = "002"
            TextBox27.Tag = 18
            TextBox27.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If
        MakeTotales()
        EstadoDetalle = 2
    End Sub

    Public Sub HabilitarCliente(ByVal _estado As Boolean)
        TextBox2.Enabled = _estado
    End Sub

    ''' <summary>
    ''' Validates the entry and adds or updates the line. On a validation failure it exits early.
    ''' Setting txtFocus to "nolimpia" makes txtFocus_GotFocus keep the typed values; the empty-code
    ''' case does not set it, so the entry is cleared afterwards.
    ''' </summary>
    Public Sub agregarDetalle()
        If Me.TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If Me.TxtMoneda3.Text = "" Then
            Me.TxtMoneda3.Text = 0
        End If
        If Me.TxtMoneda4.Text = "" Then
            Me.TxtMoneda4.Text = 0
        End If
        ' Empty quantity or price were replaced with 0 above, so a blank field and an explicit
        ' zero produce the same prompt.
        If Me.TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            Me.txtFocus.Text = "nolimpia"
            Me.TxtMoneda3.Focus()
            Exit Sub
        End If
        If Me.TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            Me.txtFocus.Text = "nolimpia"
            Me.TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Branch 002 lines need an ULTIMO value in DETPC for sucursal 18, comprobante 13 and this
        ' machine's IP. The condition text ends in "IP", and the machine address is passed as the
        ' value to match. That value goes into nrotran.
        If RadioButton6.Checked = True Then

            If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC",
            "CODSUCURSAL = " & 18 &
            " AND CODCOMPROBANTE = " & 13 &
            " AND IP", Principal.IpMaquina, EmpCodigo) = True Then
                nrotran = funcion.Descripcion_Tabla("ULTIMO", "DETPC",
                "CODSUCURSAL = " & 18 &
                " AND CODCOMPROBANTE = " & 13 &
                " AND IP", Principal.IpMaquina, EmpCodigo)

                Mensaje("Esta linea generara una Transferencia!!!")

            Else
                ' The line is not added after this message. nrotran is left empty.
                nrotran = ""
                men = "Esta linea generará una transferencia y necesita un rango de comprobante para generarla"
                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                Me.txtFocus.Text = "nolimpia"
                TextBox9.Focus()
                Exit Sub
            End If

        End If

        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detVentas")

        ' Once any line exists, GroupBox2 and GroupBox7 are disabled so their inputs cannot change
        ' under existing lines.
        If detVentas.Rows.Count > 0 Then
            Me.GroupBox2.Enabled = False
            Me.GroupBox7.Enabled = False

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' -1 is left by MakeDataSet after an append, so the cursor goes to the last row. After an
        ' edit, ultimaLinea already holds the edited row's index.
        If ultimaLinea = -1 Then
            ultimaLinea = detVentas.Rows.Count - 1
        End If
        Dim CurrentCell As New DataGridCell(ultimaLinea, 0)
        Me.dgDetalle.CurrentCell = CurrentCell
    End Sub

    ''' <summary>
    ''' Dispatches on the text of txtFocus. "linea" adds the line and, unless validation set
    ''' "nolimpia", falls through with "agregarNuevoDetalle()" to clear the entry for the next line.
    ''' "nolimpia" only returns focus to the code box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If Me.txtFocus.Text = "linea" Then
            Me.txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' On a failed validation, exiting here leaves focus on the field agregarDetalle chose,
            ' such as quantity or price, instead of moving it to the code box.
            If Me.txtFocus.Text = "nolimpia" Then Exit Sub
            Me.TextBox9.Focus()
        End If
        If Me.txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If
        If Me.txtFocus.Text = "nolimpia" Then
            'no limpiar
            Me.TextBox9.Focus()
        End If
    End Sub
End Class
End Namespace
