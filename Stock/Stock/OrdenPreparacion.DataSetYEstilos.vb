' Builds and edits the in-memory detail rows of a preparation order and sets up the grids that
' show them. MakeDataSet copies the entry controls into a detPreparar row. It derives the prepared
' and pending quantities from database totals, then mirrors the row into detPrepararDetVentas at
' the same index. MakeDataSetDetVenta does the same for DetEntregaVentas without derived values.
' Both read the shared Linea and EstadoDetalle fields: EstadoDetalle = 2 overwrites row Linea - 1
' and then resets both fields to 0, while any other value appends a row numbered Count + 1.
Namespace stock
Partial Public Class OrdenPreparacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 1-based number of the row being edited, read only when EstadoDetalle is 2. Linea - 1 indexes
    ''' the target tables, so it must lie between 1 and their row count.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Edit flag shared by both data-building methods: 2 means overwrite row Linea and any other
    ''' value means append. Each method sets it back to 0 after an edit, so the caller must set it
    ''' again before every edit.
    ''' </summary>
    Dim EstadoDetalle As Integer
    Dim CantidadEntregada As Integer
    Dim CantidadVendida As Integer
    ''' <summary>
    ''' Written into the CodUsuario column of detPreparar on both add and edit, but never copied to
    ''' the mirror table.
    ''' </summary>
    Dim CODUSUARIODEP As Integer
    ''' <summary>
    ''' Stored on each detPreparar row. During an edit with a negative quantity to prepare, it
    ''' replaces the order quantity when the database reports 0 for the product.
    ''' </summary>
    Dim ULCANTIDAD As Decimal

    ''' <summary>
    ''' TextBox12 and TextBox28 supply CodPreparada, TextBox26 the preparation date, TextBox27 the
    ''' deposit name with its code in Tag, and TxtMoneda9 the sold quantity for deliveries.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetVentas As System.Windows.Forms.DataGrid

    ''' <summary>
    ''' Adds both tables to myDataSet on the first call only, because adding a table already in a
    ''' DataSet raises an error. TextBox1 must hold a whole order number and the TxtMoneda fields
    ''' must parse with CDec, or the conversion throws partway through the update.
    ''' </summary>
    Private Sub MakeDataSet()
        If myDataSet.Tables.Contains("detPreparar") = False Then
            myDataSet.Tables.Add(detPreparar)
        End If
        If myDataSet.Tables.Contains("detPrepararDetVentas") = False Then
            myDataSet.Tables.Add(detPrepararDetVentas)
        End If
        If EstadoDetalle = 2 Then

            detPreparar.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detPreparar.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPreparar.Rows(Linea - 1)("CodPreparada") = TextBox12.Text
            ' Looks up the product code for the barcode in TextBox9 within the current company.
            ' The CLng calls below need this lookup to return a number.
            detPreparar.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPreparar.Rows(Linea - 1)("CantidadVendida") = TxtMoneda3.Text
            detPreparar.Rows(Linea - 1)("CantidadApreparar") = TxtMoneda13.Text
            detPreparar.Rows(Linea - 1)("CantidadPreparada") = TxtMoneda11.Text
            detPreparar.Rows(Linea - 1)("PendientePreparar") = TxtMoneda12.Text
            detPreparar.Rows(Linea - 1)("CantidadEntregada") = TxtMoneda2.Text
            detPreparar.Rows(Linea - 1)("PendienteEntregar") = TxtMoneda4.Text
            detPreparar.Rows(Linea - 1)("Deposito") = TextBox32.Text
            detPreparar.Rows(Linea - 1)("CodUsuario") = CODUSUARIODEP
            detPreparar.Rows(Linea - 1)("ULCANTIDAD") = ULCANTIDAD
            detPreparar.Rows(Linea - 1)("TotalPrep") = CheckBox1.Checked
            Dim CANTIDADA As Decimal = CDec(TxtMoneda11.Text)
            Dim CANTIDAD As Decimal = CDec(TxtMoneda3.Text)
            Dim Total As String
            ' When less than the sold quantity has been prepared, the total is queried with the
            ' additional TextBox29 value. Otherwise the order-wide total for the product is used.
            If CANTIDADA < CANTIDAD Then
                Total = sentOrdenPreparacion.Producto_TotalOrdenP(CLng(TextBox1.Text), TextBox29.Text.Trim, CLng(detPreparar.Rows(Linea - 1)("CodProducto")), Principal.EmpCodigo)
            Else
                Total = sentOrdenPreparacion.Producto_TotalOrden(CLng(TextBox1.Text), CLng(detPreparar.Rows(Linea - 1)("CodProducto")), Principal.EmpCodigo)
            End If
            ' The query result uses a dot as decimal separator, and swapping it for a comma lets
            ' CDec read it under a comma-decimal culture, for example "12.5" becomes "12,5".
            TxtMoneda19.Text = Total.Replace(".", ",")
            Total = sentOrdenPreparacion.Producto_EnOrden(CLng(TextBox1.Text), TextBox29.Text.Trim, CLng(detPreparar.Rows(Linea - 1)("CodProducto")), Principal.EmpCodigo)
            Dim Consulta As Decimal = CDec((Total.Replace(".", ",")))
            ' This local shadows the CantidadVendida field. It holds the total just written to
            ' TxtMoneda19, not the sold quantity in TxtMoneda3.
            Dim CantidadVendida As Decimal = CDec(TxtMoneda19.Text)
            Dim CANTIDAPREPARADHOY As Decimal = CDec(TxtMoneda13.Text)
            Dim PENDIENTEPREPARAR As Decimal = CDec(TxtMoneda12.Text)
            ' The sign of today's quantity to prepare chooses the branch. Positive example: total
            ' 10, today 3 and pending 5 give CanTotalPrep 13, Cantidad 3 and pendiente 2.
            If CDbl(TxtMoneda13.Text) > 0 Then
                detPreparar.Rows(Linea - 1)("CanTotalPrep") = CantidadVendida + CANTIDAPREPARADHOY
                detPreparar.Rows(Linea - 1)("Cantidad") = CANTIDAPREPARADHOY
                detPreparar.Rows(Linea - 1)("pendiente") = PENDIENTEPREPARAR - CANTIDAPREPARADHOY
            ElseIf CDbl(TxtMoneda13.Text) = 0 Then
                detPreparar.Rows(Linea - 1)("CanTotalPrep") = 0
                detPreparar.Rows(Linea - 1)("Cantidad") = 0
                detPreparar.Rows(Linea - 1)("pendiente") = CANTIDAPREPARADHOY
            Else
                CANTIDAPREPARADHOY = CANTIDAPREPARADHOY * -1
                ' Example with today -2, total 10, pending 5, Consulta 0 and ULCANTIDAD 4:
                ' CanTotalPrep 8, Cantidad 2, pendiente 7.
                If Consulta = 0 Then
                    Consulta = ULCANTIDAD
                    detPreparar.Rows(Linea - 1)("CanTotalPrep") = CantidadVendida - CANTIDAPREPARADHOY
                    detPreparar.Rows(Linea - 1)("Cantidad") = Consulta - CANTIDAPREPARADHOY
                    detPreparar.Rows(Linea - 1)("pendiente") = PENDIENTEPREPARAR + CANTIDAPREPARADHOY
                Else
                    detPreparar.Rows(Linea - 1)("CanTotalPrep") = CantidadVendida - CANTIDAPREPARADHOY
                    detPreparar.Rows(Linea - 1)("Cantidad") = Consulta - CANTIDAPREPARADHOY
                    detPreparar.Rows(Linea - 1)("pendiente") = CANTIDAPREPARADHOY
                End If
            End If
            ' Mirrors the edited row into detPrepararDetVentas at the same index. This relies on
            ' both tables gaining rows together in the append branch. The user, total and pending
            ' columns stay only in detPreparar.
            detPrepararDetVentas.Rows(Linea - 1)("Codigo") = detPreparar.Rows(Linea - 1)("Codigo")
            detPrepararDetVentas.Rows(Linea - 1)("Descripcion") = detPreparar.Rows(Linea - 1)("Descripcion")
            detPrepararDetVentas.Rows(Linea - 1)("CodPreparada") = detPreparar.Rows(Linea - 1)("CodPreparada")
            detPrepararDetVentas.Rows(Linea - 1)("CodProducto") = detPreparar.Rows(Linea - 1)("CodProducto")
            detPrepararDetVentas.Rows(Linea - 1)("CantidadVendida") = detPreparar.Rows(Linea - 1)("CantidadVendida")
            detPrepararDetVentas.Rows(Linea - 1)("CantidadPreparada") = detPreparar.Rows(Linea - 1)("CantidadPreparada")
            detPrepararDetVentas.Rows(Linea - 1)("PendientePreparar") = detPreparar.Rows(Linea - 1)("PendientePreparar")
            detPrepararDetVentas.Rows(Linea - 1)("CantidadEntregada") = detPreparar.Rows(Linea - 1)("CantidadEntregada")
            detPrepararDetVentas.Rows(Linea - 1)("PendienteEntregar") = detPreparar.Rows(Linea - 1)("PendienteEntregar")
            detPrepararDetVentas.Rows(Linea - 1)("CantidadApreparar") = detPreparar.Rows(Linea - 1)("CantidadApreparar")
            detPrepararDetVentas.Rows(Linea - 1)("Deposito") = detPreparar.Rows(Linea - 1)("Deposito")
            Linea = 0
            EstadoDetalle = 0
        Else
            ' The new row gets number Count + 1 and lands at index Count, so iRow - 1 addresses it
            ' once Rows.Add has run. Lin values match the index only as long as no rows are
            ' removed.
            Dim iRow As Integer = detPreparar.Rows.Count + 1
            Dim myRow As DataRow
            myRow = detPreparar.NewRow
            Dim myRow1 As DataRow
            myRow1 = detPrepararDetVentas.NewRow
            myRow("Lin") = iRow
            detPreparar.Rows.Add(myRow)
            detPreparar.Rows.Item(iRow - 1)("Codigo") = TextBox9.Text
            detPreparar.Rows.Item(iRow - 1)("Descripcion") = TextBox10.Text
            detPreparar.Rows.Item(iRow - 1)("CodPreparada") = TextBox12.Text
            detPreparar.Rows.Item(iRow - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPreparar.Rows.Item(iRow - 1)("CantidadVendida") = TxtMoneda3.Text
            detPreparar.Rows.Item(iRow - 1)("CantidadApreparar") = TxtMoneda13.Text
            detPreparar.Rows.Item(iRow - 1)("CantidadPreparada") = TxtMoneda11.Text
            detPreparar.Rows.Item(iRow - 1)("PendientePreparar") = TxtMoneda12.Text
            detPreparar.Rows.Item(iRow - 1)("CantidadEntregada") = TxtMoneda4.Text
            detPreparar.Rows.Item(iRow - 1)("PendienteEntregar") = TxtMoneda2.Text
            detPreparar.Rows.Item(iRow - 1)("Deposito") = TextBox32.Text
            detPreparar.Rows.Item(iRow - 1)("CodUsuario") = CODUSUARIODEP
            detPreparar.Rows.Item(iRow - 1)("TotalPrep") = CheckBox1.Checked
            ' A new line starts with nothing prepared today: Cantidad is 0 and pendiente equals
            ' the full pending amount from TxtMoneda12.
            detPreparar.Rows.Item(iRow - 1)("CanTotalPrep") = TxtMoneda19.Text
            detPreparar.Rows.Item(iRow - 1)("Cantidad") = 0
            detPreparar.Rows.Item(iRow - 1)("pendiente") = TxtMoneda12.Text
            detPreparar.Rows.Item(iRow - 1)("ULCANTIDAD") = ULCANTIDAD
            Dim Consulta As String
            ' Fetches the delivered total for this product in the order and shows it in TxtMoneda1
            ' with a comma as decimal separator.
            Consulta = sentOrdenPreparacion.Producto_TotalEnt(CLng(TextBox1.Text), CLng(detPreparar.Rows.Item(iRow - 1)("CodProducto")), Principal.EmpCodigo)
            TxtMoneda1.Text = Consulta.Replace(".", ",")
            myRow1("Lin") = iRow
            detPrepararDetVentas.Rows.Add(myRow1)
            detPrepararDetVentas.Rows.Item(iRow - 1)("Codigo") = detPreparar.Rows.Item(iRow - 1)("Codigo")
            detPrepararDetVentas.Rows.Item(iRow - 1)("Descripcion") = detPreparar.Rows.Item(iRow - 1)("Descripcion")
            detPrepararDetVentas.Rows.Item(iRow - 1)("CodPreparada") = detPreparar.Rows.Item(iRow - 1)("CodPreparada")
            detPrepararDetVentas.Rows.Item(iRow - 1)("CodProducto") = detPreparar.Rows.Item(iRow - 1)("CodProducto")
            detPrepararDetVentas.Rows.Item(iRow - 1)("CantidadVendida") = detPreparar.Rows.Item(iRow - 1)("CantidadVendida")
            detPrepararDetVentas.Rows.Item(iRow - 1)("CantidadPreparada") = detPreparar.Rows.Item(iRow - 1)("CantidadPreparada")
            detPrepararDetVentas.Rows.Item(iRow - 1)("CantidadEntregada") = detPreparar.Rows.Item(iRow - 1)("CantidadEntregada")
            detPrepararDetVentas.Rows.Item(iRow - 1)("PendienteEntregar") = detPreparar.Rows.Item(iRow - 1)("PendienteEntregar")
            detPrepararDetVentas.Rows.Item(iRow - 1)("PendientePreparar") = detPreparar.Rows.Item(iRow - 1)("PendientePreparar")
            detPrepararDetVentas.Rows.Item(iRow - 1)("CantidadApreparar") = detPreparar.Rows.Item(iRow - 1)("CantidadApreparar")
            detPrepararDetVentas.Rows.Item(iRow - 1)("Deposito") = detPreparar.Rows.Item(iRow - 1)("Deposito")
        End If
    End Sub
    ''' <summary>
    ''' Follows the same add-or-edit pattern for DetEntregaVentas, copying delivery fields straight
    ''' from the controls. It consumes and resets the same Linea and EstadoDetalle, so an edit flag
    ''' is cleared by whichever method runs first.
    ''' </summary>
    Private Sub MakeDataSetDetVenta()
        If myDataSet.Tables.Contains("DetEntregaVentas") = False Then
            myDataSet.Tables.Add(DetEntregaVentas)
        End If
        If EstadoDetalle = 2 Then
            DetEntregaVentas.Rows(Linea - 1)("CodPreparada") = TextBox28.Text
            ' CodDeposito comes from the Tag of TextBox27, the code kept alongside the deposit
            ' name shown in its Text.
            DetEntregaVentas.Rows(Linea - 1)("CodDeposito") = TextBox27.Tag
            DetEntregaVentas.Rows(Linea - 1)("Deposito") = TextBox27.Text
            DetEntregaVentas.Rows(Linea - 1)("NumOrPreparacion") = TextBox34.Text
            DetEntregaVentas.Rows(Linea - 1)("FechaPreparacion") = TextBox26.Text
            DetEntregaVentas.Rows(Linea - 1)("CantidadVendida") = TxtMoneda9.Text
            DetEntregaVentas.Rows(Linea - 1)("CantidadPreparada") = TxtMoneda17.Text
            DetEntregaVentas.Rows(Linea - 1)("CantidadApreparar") = TxtMoneda18.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim iRow As Integer = DetEntregaVentas.Rows.Count + 1
            Dim myRow As DataRow
            myRow = DetEntregaVentas.NewRow
            myRow("Lin") = iRow
            DetEntregaVentas.Rows.Add(myRow)
            DetEntregaVentas.Rows.Item(iRow - 1)("CodPreparada") = TextBox28.Text
            DetEntregaVentas.Rows.Item(iRow - 1)("CodDeposito") = TextBox27.Tag
            DetEntregaVentas.Rows.Item(iRow - 1)("Deposito") = TextBox27.Text
            DetEntregaVentas.Rows.Item(iRow - 1)("NumOrPreparacion") = TextBox34.Text
            DetEntregaVentas.Rows.Item(iRow - 1)("FechaPreparacion") = TextBox26.Text
            DetEntregaVentas.Rows.Item(iRow - 1)("CantidadVendida") = TxtMoneda9.Text
            DetEntregaVentas.Rows.Item(iRow - 1)("CantidadPreparada") = TxtMoneda17.Text
            DetEntregaVentas.Rows.Item(iRow - 1)("CantidadApreparar") = TxtMoneda18.Text
        End If

    End Sub
    ''' <summary>
    ''' A DataGrid applies a table style only when its MappingName equals the bound table's name, so
    ''' this layout takes effect only while dgDetalle shows detPreparar. Columns left out of the
    ''' style, such as CodProducto, CodUsuario and Deposito, stay in the table but are hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim myDataGridTableStyle As New DataGridTableStyle
        myDataGridTableStyle.MappingName = "detPreparar"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        Dim myDataColumn As DataGridTextBoxColumn
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "Lin"
        myDataColumn.HeaderText = "Linea"
        myDataColumn.Width = 35
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "Codigo"
        myDataColumn.HeaderText = "Codigo"
        myDataColumn.Width = 65
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "Descripcion"
        myDataColumn.HeaderText = "Descripción"
        myDataColumn.Width = 170
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadVendida"
        myDataColumn.HeaderText = "Cant.Venta"
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataColumn.Width = 65
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadPreparada"
        myDataColumn.HeaderText = "Cant.Preparada"
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataColumn.Width = 65
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "PendientePreparar"
        myDataColumn.HeaderText = "Pend.Preparar"
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataColumn.Width = 65
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadEntregada"
        myDataColumn.HeaderText = "Cant.Entregada"
        myDataColumn.Width = 65
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "PendienteEntregar"
        myDataColumn.HeaderText = "Pend.Entregar"
        myDataColumn.Width = 65
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadApreparar"
        myDataColumn.HeaderText = "Cant.A.Preparar"
        myDataColumn.Width = 65
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        Dim ColumnBool As DataGridBoolColumn
        ColumnBool = New DataGridBoolColumn()
        ColumnBool.MappingName = "TotalPrep"
        ColumnBool.HeaderText = "Prep.Produc."
        ColumnBool.Width = 65
        ColumnBool.Alignment = HorizontalAlignment.Center
        ' The prepared-product flag shows as a read-only checkbox. The grid itself is also
        ' read-only, so changes go through the entry controls and MakeDataSet.
        ColumnBool.ReadOnly = True
        myDataGridTableStyle.GridColumnStyles.Add(ColumnBool)
        myDataGridTableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first lets the method run more than once, since adding a second style with the
        ' same MappingName raises an ArgumentException.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataGridTableStyle)
    End Sub
    ''' <summary>
    ''' Same layout for dgDetVentas bound to detPrepararDetVentas, with a blank-headed line column
    ''' and a Deposito column. It has no checkbox because MakeDataSet never copies TotalPrep into
    ''' the mirror table.
    ''' </summary>
    Private Sub MakeDataStyleDetVentas()
        Dim myDataGridTableStyle As New DataGridTableStyle
        myDataGridTableStyle.MappingName = "detPrepararDetVentas"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        Dim myDataColumn As DataGridTextBoxColumn
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "Lin"
        myDataColumn.HeaderText = ""
        myDataColumn.Width = 20
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "Codigo"
        myDataColumn.HeaderText = "Codigo"
        myDataColumn.Width = 60
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "Descripcion"
        myDataColumn.HeaderText = "Descripción"
        myDataColumn.Width = 166
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadVendida"
        myDataColumn.HeaderText = "Cant.Venta"
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataColumn.Width = 60
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadPreparada"
        myDataColumn.HeaderText = "Cant.Preparada"
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataColumn.Width = 60
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "PendientePreparar"
        myDataColumn.HeaderText = "Pend.Preparar"
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataColumn.Width = 60
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadEntregada"
        myDataColumn.HeaderText = "Cant.Entregada"
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataColumn.Width = 60
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "PendienteEntregar"
        myDataColumn.HeaderText = "Pend.Entregar"
        myDataColumn.Width = 60
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "CantidadApreparar"
        myDataColumn.HeaderText = "Cant.A.Preparar"
        myDataColumn.Width = 60
        myDataColumn.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataColumn = New DataGridTextBoxColumn()
        myDataColumn.MappingName = "Deposito"
        myDataColumn.HeaderText = "Deposito"
        myDataColumn.Width = 60
        myDataGridTableStyle.GridColumnStyles.Add(myDataColumn)
        myDataGridTableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetVentas.ReadOnly = True
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.TableStyles.Add(myDataGridTableStyle)
    End Sub
End Class
End Namespace
