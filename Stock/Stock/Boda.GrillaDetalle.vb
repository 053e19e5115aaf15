' Keeps the line items of a Boda document in an in-memory DataTable, detBoda, and shows them in
' the dgDetalle grid. Entries are typed into the detail boxes and checked by agregarDetalle, which
' then calls MakeDataSet. MakeDataSet works out discount, exempt or taxed amounts, IVA and
' converted costs, and either appends a row or overwrites the row that CargarLinea loaded for
' editing. The shared fields Linea and EstadoDetalle connect loading, saving and deleting. After
' each change the grid is restyled, rebound and pointed at the last row, and MakeTotales is
' called.
Imports Microsoft.VisualBasic

Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Read by MakeDataSet as the 5% IVA percentage. Its companion TxtMoneda23 holds the divisor
    ''' for that rate.
    ''' </summary>
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Read by MakeDataSet as the divisor that takes a 5% IVA-inclusive price back to its net
    ''' value.
    ''' </summary>
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' 1-based position of the detail row being edited or deleted, so row index Linea - 1. Zero
    ''' means no row is chosen, and EliminarDetalle then offers to clear the whole detail.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' 2 means CargarLinea has loaded row Linea into the entry boxes, so the next MakeDataSet
    ''' overwrites that row instead of appending one. Any other value appends.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Builds the empty detBoda schema. Most amounts are stored as strings. Only Lin and CodCliente
    ''' are Long and Enviado is Boolean, so numeric work elsewhere goes through CDec.
    ''' </summary>
    Private Sub MakeTable()
        detBoda = New DataTable("detBoda")
        Dim dtCol1 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim dtCol2 As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim dtCol2a As DataColumn = New DataColumn("CodigoBarra", GetType(String))
        Dim dtCol3 As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim dtCol3a As DataColumn = New DataColumn("CodMonedaProducto", GetType(String))
        Dim dtCol4 As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim dtCol5 As DataColumn = New DataColumn("Precioventabruto", GetType(String))
        Dim dtCol6 As DataColumn = New DataColumn("Precioventaneto", GetType(String))
        Dim dtCol6a As DataColumn = New DataColumn("Precioventalista", GetType(String))
        Dim dtCol7 As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim dtCol7a As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim dtCol8 As DataColumn = New DataColumn("PorIva", GetType(String))
        Dim dtCol9 As DataColumn = New DataColumn("PorDesc", GetType(String))
        Dim dtCol9a As DataColumn = New DataColumn("Porcencomi", GetType(String))
        Dim dtCol10 As DataColumn = New DataColumn("Descuento", GetType(String))
        Dim dtCol11 As DataColumn = New DataColumn("Exenta", GetType(String))
        Dim dtCol12 As DataColumn = New DataColumn("Gravada", GetType(String))
        Dim dtCol13 As DataColumn = New DataColumn("Iva", GetType(String))
        Dim dtCol14 As Object = New DataColumn("Enviado", GetType(Boolean))
        Dim dtCol16 As DataColumn = New DataColumn("CodCliente", GetType(Long))
        Dim dtCol17 As DataColumn = New DataColumn("NumCliente", GetType(String))
        Dim dtCol18 As DataColumn = New DataColumn("DesCliente", GetType(String))
        detBoda.Columns.Add(dtCol1)
        detBoda.Columns.Add(dtCol2)
        detBoda.Columns.Add(dtCol2a)
        detBoda.Columns.Add(dtCol3)
        detBoda.Columns.Add(dtCol3a)
        detBoda.Columns.Add(dtCol4)
        detBoda.Columns.Add(dtCol5)
        detBoda.Columns.Add(dtCol6)
        detBoda.Columns.Add(dtCol6a)
        detBoda.Columns.Add(dtCol7)
        detBoda.Columns.Add(dtCol7a)
        detBoda.Columns.Add(dtCol8)
        detBoda.Columns.Add(dtCol9)
        detBoda.Columns.Add(dtCol9a)
        detBoda.Columns.Add(dtCol10)
        detBoda.Columns.Add(dtCol11)
        detBoda.Columns.Add(dtCol12)
        detBoda.Columns.Add(dtCol13)
        detBoda.Columns.Add(dtCol14)
        detBoda.Columns.Add(dtCol16)
        detBoda.Columns.Add(dtCol17)
        detBoda.Columns.Add(dtCol18)
    End Sub
    ''' <summary>
    ''' Turns the detail entry boxes into one detBoda row and then calls MakeTotales. Example:
    ''' Cantidad 2, Precio 110, discount 10 gives Descuento1 11, Descuento2 22 and PrecioNeto 99.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Cantidad As Decimal
        Cantidad = CDec(TxtMoneda3.Text)
        Dim Precio As Decimal
        Precio = CDec(TxtMoneda4.Text)
        Dim Exenta As Decimal
        Dim pExenta As Decimal
        Dim pGrabada As Decimal
        Dim Iva As Decimal
        Dim Descuento As Decimal
        Dim Gravada As Decimal
        Dim PrecioNeto As Decimal

        Dim ProductoPorIva10 As Decimal
        Dim ProductoPorIva5 As Decimal
        Dim ProductoPorIva10EC As Decimal
        Dim ProductoPorIva5EC As Decimal


        ProductoPorIva10 = CDec(TxtMoneda19.Text)
        ProductoPorIva5 = CDec(TxtMoneda22.Text)
        ProductoPorIva10EC = CDec(TxtMoneda20.Text)
        ProductoPorIva5EC = CDec(TxtMoneda23.Text)

        Dim ProductoPorDesc10 As Decimal
        Dim ProductoPorDesc5 As Decimal

        ProductoPorDesc10 = CDec(TxtMoneda17.Text)
        ProductoPorDesc5 = CDec(TxtMoneda21.Text)

        ' Exempt clients get both IVA factors set to zero. CALCIVA = 1 picks the 10% or 5% pair
        ' from the exempt/taxed selector, and any other CALCIVA value always uses the 10% pair.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                ' At this point TxtMoneda6 still holds the user's selector. It is overwritten with
                ' the computed Gravada further down.
                If TxtMoneda6.Text = "0" Then
                    pGrabada = ProductoPorIva10EC
                    pExenta = ProductoPorIva10
                Else
                    pGrabada = ProductoPorIva5EC
                    pExenta = ProductoPorIva5
                End If
            Else
                pGrabada = ProductoPorIva10EC
                pExenta = ProductoPorIva10
            End If
        Else
            pGrabada = 0
            pExenta = 0
        End If

        If CALCDESC = 1 Then
            Descuento = ProductoPorDesc10
        Else
            Descuento = ProductoPorDesc5
        End If

        Dim Descuento1 As Decimal
        ' Per-unit discount, left unrounded. Descuento2 below is the rounded discount for the
        ' whole line.
        Descuento1 = Precio * Descuento / 100

        Dim Descuento2 As Decimal
        Descuento2 = Math.Round(Cantidad * Precio * Descuento / 100, canDecimales)

        PrecioNeto = Precio - Descuento1

        If TxtMoneda6.Text = "0" Then
            Exenta = Math.Round(Cantidad * Precio, canDecimales)
            Gravada = 0
            Iva = 0
        Else
            Exenta = 0
            ' Gravada is based on the gross price times quantity. The discounted net price only
            ' feeds the IVA figure.
            Gravada = Math.Round(Cantidad * Precio, canDecimales)
            If ClienteExento <> 1 Then
                ' Strips IVA out of the price. With PrecioNeto 99 and divisor 1.1 this gives 90,
                ' and a 10% rate then gives Iva = 2 * 90 * 10 / 100 = 18. Exempt clients skip the
                ' division because their divisor was set to 0.
                PrecioNeto = PrecioNeto / pGrabada
            End If
            Iva = Cantidad * PrecioNeto * pExenta / 100
        End If

        PrecioNeto = Math.Round(PrecioNeto, canDecimales)

        ' Blank cost boxes become "0" so the CDec calls below can convert them.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"
        Dim Ultimocosto As Decimal
        Ultimocosto = CDec(TxtMoneda18.Text)
        Dim Costopromedio As Decimal
        Costopromedio = CDec(TxtMoneda31.Text)

        Dim Cotuscosto As Decimal
        Dim Cotupromedio As Decimal


        ' Costs are converted only when the product's currency tag differs from the document's.
        ' Example: cost 100 with product rate 7000 and document rate 1 becomes 700000, rounded to
        ' canDecimales.
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim cotizacionproducto As Decimal
            cotizacionproducto = CDec(TxtMoneda15.Text)
            Dim cotizacionalcambio As Decimal
            cotizacionalcambio = CDec(TxtMoneda1.Text)
            Cotuscosto = Math.Round(Ultimocosto * cotizacionproducto / cotizacionalcambio, canDecimales)
            Cotupromedio = Math.Round(Costopromedio * cotizacionproducto / cotizacionalcambio, canDecimales)
            TxtMoneda18.TextoSQL(CStr(Cotuscosto))
            TxtMoneda31.TextoSQL(CStr(Cotupromedio))
        End If

        ' The computed amounts are written back into TxtMoneda5 and TxtMoneda6, and the row then
        ' copies them from those boxes.
        TxtMoneda5.TextoSQL(CStr(Exenta))
        TxtMoneda6.TextoSQL(CStr(Gravada))
        Dim iLin As Integer
        If EstadoDetalle = 2 Then
            ' Lower-case keys such as precioventabruto still resolve, because DataTable column
            ' lookup ignores case when names are unique.
            detBoda.Rows.Item(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detBoda.Rows.Item(Linea - 1).Item("CodigoBarra") = TextBox9.Text
            detBoda.Rows.Item(Linea - 1).Item("Descripcion") = TextBox10.Text
            detBoda.Rows.Item(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detBoda.Rows.Item(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detBoda.Rows.Item(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detBoda.Rows.Item(Linea - 1).Item("precioventaneto") = PrecioNeto
            detBoda.Rows.Item(Linea - 1).Item("precioventalista") = precioventalista
            detBoda.Rows.Item(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detBoda.Rows.Item(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detBoda.Rows.Item(Linea - 1).Item("PorIva") = pExenta
            detBoda.Rows.Item(Linea - 1).Item("PorDesc") = Descuento
            ' Porcencomi is looked up through funcion.Validar_Tabla with the product code and
            ' EmpCodigo on each save, both for edits and for new rows.
            detBoda.Rows.Item(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), CStr(EmpCodigo))
            detBoda.Rows.Item(Linea - 1).Item("Descuento") = Descuento2
            detBoda.Rows.Item(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detBoda.Rows.Item(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detBoda.Rows.Item(Linea - 1).Item("Iva") = Iva
            detBoda.Rows.Item(Linea - 1).Item("Enviado") = CheckBox3.Checked
            detBoda.Rows.Item(Linea - 1).Item("CodCliente") = TextBox19.Tag
            detBoda.Rows.Item(Linea - 1).Item("NumCliente") = TextBox19.Text
            detBoda.Rows.Item(Linea - 1).Item("DesCliente") = TextBox20.Text
            ' Clears the edit state, so the next save appends unless CargarLinea runs again.
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin continues the current count. The new row is appended last, so index iLin - 1
            ' addresses it.
            iLin = detBoda.Rows.Count + 1

            Dim row As DataRow = detBoda.NewRow()
            row("Lin") = iLin
            detBoda.Rows.Add(row)
            detBoda.Rows.Item(iLin - 1).Item("CodProducto") = TextBox9.Tag
            detBoda.Rows.Item(iLin - 1).Item("CodigoBarra") = TextBox9.Text
            detBoda.Rows.Item(iLin - 1).Item("Descripcion") = TextBox10.Text
            detBoda.Rows.Item(iLin - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detBoda.Rows.Item(iLin - 1).Item("Cantidad") = TxtMoneda3.Text
            detBoda.Rows.Item(iLin - 1).Item("precioventabruto") = TxtMoneda4.Text
            detBoda.Rows.Item(iLin - 1).Item("precioventaneto") = PrecioNeto
            detBoda.Rows.Item(iLin - 1).Item("precioventalista") = precioventalista
            detBoda.Rows.Item(iLin - 1).Item("Costopromedio") = TxtMoneda31.Text
            detBoda.Rows.Item(iLin - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detBoda.Rows.Item(iLin - 1).Item("PorIva") = pExenta
            detBoda.Rows.Item(iLin - 1).Item("PorDesc") = Descuento
            detBoda.Rows.Item(iLin - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), CStr(EmpCodigo))
            detBoda.Rows.Item(iLin - 1).Item("Descuento") = Descuento2
            detBoda.Rows.Item(iLin - 1).Item("Exenta") = TxtMoneda5.Text
            detBoda.Rows.Item(iLin - 1).Item("Gravada") = TxtMoneda6.Text
            detBoda.Rows.Item(iLin - 1).Item("Iva") = Iva
            detBoda.Rows.Item(iLin - 1).Item("Enviado") = CheckBox3.Checked
            detBoda.Rows.Item(iLin - 1).Item("CodCliente") = TextBox19.Tag
            detBoda.Rows.Item(iLin - 1).Item("NumCliente") = TextBox19.Text
            detBoda.Rows.Item(iLin - 1).Item("DesCliente") = TextBox20.Text
        End If

        MakeTotales()
    End Sub
    ''' <summary>
    ''' Builds the grid's table style. Only these ten columns are shown, and the other detBoda
    ''' columns stay hidden. Sorting is off, so grid rows keep the order of Lin.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim DETFormat As New DataGridTableStyle
        DETFormat.MappingName = "detBoda"
        DETFormat.AlternatingBackColor = Color.LightGray
        DETFormat.AllowSorting = False

        Dim LinColStyle As New DataGridTextBoxColumn
        LinColStyle.MappingName = "Lin"
        LinColStyle.HeaderText = "N°"
        LinColStyle.Width = 30
        DETFormat.GridColumnStyles.Add(LinColStyle)

        Dim CodBarraColStyle As New DataGridTextBoxColumn
        CodBarraColStyle.MappingName = "CodigoBarra"
        CodBarraColStyle.HeaderText = "Producto"
        CodBarraColStyle.Width = 150
        DETFormat.GridColumnStyles.Add(CodBarraColStyle)

        Dim DesProdColStyle As New DataGridTextBoxColumn
        DesProdColStyle.MappingName = "Descripcion"
        DesProdColStyle.HeaderText = ""
        ' The other nine columns take 700 pixels, so on a 1000-pixel form the description gets
        ' 280.
        DesProdColStyle.Width = Me.Width - 720
        DETFormat.GridColumnStyles.Add(DesProdColStyle)

        Dim CantidadColStyle As New DataGridTextBoxColumn
        CantidadColStyle.MappingName = "Cantidad"
        CantidadColStyle.HeaderText = "Cantidad"
        CantidadColStyle.Width = 50
        CantidadColStyle.Alignment = HorizontalAlignment.Right
        DETFormat.GridColumnStyles.Add(CantidadColStyle)

        Dim PrecioColStyle As New DataGridTextBoxColumn
        PrecioColStyle.MappingName = "Precioventabruto"
        PrecioColStyle.HeaderText = "Precio"
        PrecioColStyle.Width = 80
        PrecioColStyle.Alignment = HorizontalAlignment.Right
        DETFormat.GridColumnStyles.Add(PrecioColStyle)

        Dim ExentaColStyle As New DataGridTextBoxColumn
        ExentaColStyle.MappingName = "Exenta"
        ExentaColStyle.HeaderText = "Exenta"
        ExentaColStyle.Width = 80
        ExentaColStyle.Alignment = HorizontalAlignment.Right
        DETFormat.GridColumnStyles.Add(ExentaColStyle)

        Dim GravadaColStyle As New DataGridTextBoxColumn
        GravadaColStyle.MappingName = "Gravada"
        GravadaColStyle.HeaderText = "Gravada"
        GravadaColStyle.Width = 80
        GravadaColStyle.Alignment = HorizontalAlignment.Right
        DETFormat.GridColumnStyles.Add(GravadaColStyle)

        Dim EnviarColStyle As New DataGridBoolColumn()

        With EnviarColStyle
            .MappingName = "Enviado"
            .HeaderText = "Enviado"
            .Width = 80
            .Alignment = HorizontalAlignment.Center
            ' The grid is read-only as a whole. Rows change only through the entry boxes.
            .ReadOnly = True
        End With
        DETFormat.GridColumnStyles.Add(EnviarColStyle)

        Dim NumCliColStyle As New DataGridTextBoxColumn
        NumCliColStyle.MappingName = "Numcliente"
        NumCliColStyle.HeaderText = "Cod. Cliente"
        NumCliColStyle.Width = 70
        DETFormat.GridColumnStyles.Add(NumCliColStyle)

        Dim DesCliColStyle As New DataGridTextBoxColumn
        DesCliColStyle.MappingName = "Descliente"
        DesCliColStyle.HeaderText = "Descripcion"
        DesCliColStyle.Width = 80
        DETFormat.GridColumnStyles.Add(DesCliColStyle)

        DETFormat.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True

        ' Clears the old style first. This method runs on every save, and the grid's style
        ' collection does not accept two styles with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(DETFormat)

    End Sub
    ''' <summary>
    ''' Clears the entry boxes and puts the cursor on the product box, ready for a fresh line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    Private Sub limpiarDetalle()
        ' The price box can be typed into only when MODIFICAPRECIO is nonzero.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        CheckBox3.Checked = False
        ' The client code is reset to 0 alongside the visible client fields.
        TextBox19.Tag = 0
        TextBox19.Text = ""
        TextBox20.Text = ""
    End Sub
    ''' <summary>
    ''' Copies row Linea - 1 back into the entry boxes and marks it as being edited. Linea must be
    ''' between 1 and the row count. Amounts pass through CDec and TextoSQL before they are shown.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detBoda.Rows.Item(Linea - 1).Item("CodProducto")
        TextBox9.Text = detBoda.Rows.Item(Linea - 1).Item("CodigoBarra")
        TextBox10.Text = detBoda.Rows.Item(Linea - 1).Item("Descripcion")
        Dim Cantidad As Decimal
        Cantidad = CDec(detBoda.Rows.Item(Linea - 1).Item("Cantidad"))
        Dim Precio As Decimal
        Precio = CDec(detBoda.Rows.Item(Linea - 1).Item("Precioventabruto"))
        Dim Exenta As Decimal
        Exenta = CDec(detBoda.Rows.Item(Linea - 1).Item("Exenta"))
        Dim Gravada As Decimal
        Gravada = CDec(detBoda.Rows.Item(Linea - 1).Item("Gravada"))

        TxtMoneda3.TextoSQL(CStr(Cantidad))
        TxtMoneda4.TextoSQL(CStr(Precio))
        TxtMoneda5.TextoSQL(CStr(Exenta))
        TxtMoneda6.TextoSQL(CStr(Gravada))
        CheckBox3.Checked = CBool(detBoda.Rows.Item(Linea - 1).Item("Enviado"))
        TextBox19.Tag = detBoda.Rows.Item(Linea - 1).Item("CodCliente")
        TextBox19.Text = detBoda.Rows.Item(Linea - 1).Item("NumCliente")
        TextBox20.Text = detBoda.Rows.Item(Linea - 1).Item("DesCliente")

        TextBox9.Focus()
        ' Makes the next MakeDataSet overwrite this row instead of adding one.
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks the entry boxes and then saves, restyles, rebinds and clears them. It returns early,
    ''' without saving, if the product is empty, the quantity is not above zero, or the price is
    ''' zero. A negative price is accepted.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' Blank quantity and price become 0 so CDec can convert them. The checks below then turn a
        ' blank into the matching prompt.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' txtFocus.Text is set to "nolimpia" before focus goes back to the rejected field.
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

        MakeDataSet()
        MakeDataStyle()

        dgDetalle.DataSource = detBoda

        limpiarDetalle()

        ' Selects the last row so the newest line is visible.
        Dim RowLast As System.Int32 = detBoda.Rows.Count()
        If RowLast > 0 Then
            RowLast = RowLast - 1
            Dim newCell As New System.Windows.Forms.DataGridCell(RowLast, 0)
            dgDetalle.CurrentCell = newCell

            ' Once a row exists, the document currency box and the exchange-rate box are locked,
            ' since each row's costs were converted using them. EliminarDetalle unlocks them when
            ' the detail empties.
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub
    ''' <summary>
    ''' With a row chosen (Linea not 0) it asks to delete that row, and otherwise it asks to clear
    ''' the whole detail. Both confirmations end in rebinding the grid, unless the whole detail was
    ''' cleared.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim Resp As MsgBoxResult

        If Linea <> 0 Then
            Resp = MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")

            If Resp = MsgBoxResult.Yes Then
                Dim DestP As Integer
                Dim Detallep As New DataSet
                ' The index is saved before Linea is reset, so the edit state is cleared whatever
                ' the delete does.
                DestP = Linea - 1
                Linea = 0
                Try
                    ' A failing delete is caught and reported, and the steps below still run.
                    detBoda.Rows(DestP).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                Dim y As Integer
                ' Renumbers Lin as 1..n, so numbering stays gapless after a deletion and new rows
                ' keep continuing from the count.
                For y = 0 To detBoda.Rows.Count - 1
                    detBoda.Rows(y).Item("Lin") = y + 1
                Next

                EstadoDetalle = 0
                MakeTotales()
                ' The currency box is enabled and unlocked only when no rows remain.
                If detBoda.Rows.Count = 0 Then TextBox6.Enabled = True Else TextBox6.Enabled = False
                If detBoda.Rows.Count = 0 Then
                    TextBox6.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                End If
            Else
                Linea = 0
                EstadoDetalle = 0
                ' On "No", the selection and edit state are dropped and the row stays as it is.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' Runs after both the Yes and the No answer in the single-row case.
            agregarNuevoDetalle()
        Else
            Resp = MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")
            If Resp = MsgBoxResult.Yes Then
                ' Clearing everything unbinds the grid and moves focus to TextBox2. It exits
                ' early, so the rebinding below is skipped. If the user declines, it falls through
                ' to that rebinding.
                detBoda.Rows.Clear()
                TextBox6.Enabled = True
                TextBox6.ReadOnly = False
                TxtMoneda1.ReadOnly = False
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                TextBox2.Focus()
                Exit Sub
            End If
        End If

        ' Rebinds after a change. The grid is unbound when empty, and otherwise the selection goes
        ' to the last row.
        If detBoda.Rows.Count <> 0 Then
            dgDetalle.DataSource = detBoda
            Dim RowLast As System.Int32 = detBoda.Rows.Count()
            RowLast = RowLast - 1
            Dim newCell As New System.Windows.Forms.DataGridCell(RowLast, 0)
            dgDetalle.CurrentCell = newCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub
End Class
End Namespace
