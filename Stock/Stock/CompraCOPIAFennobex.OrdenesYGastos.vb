' Manages three detail lists of a purchase on a Windows form (purchase orders, extra purchase
' expenses and sale-price percentages), each kept as a DataTable inside myDataSet2 and shown in
' its own DataGrid. For orders and expenses, the input boxes feed a Make...DataSet method that
' either appends a row or, when the matching EstadoDetalle field is 2, overwrites the row at
' Linea_3 or Linea_4, which hold 1-based row positions with 0 meaning no row. A Make...Style
' method then rebuilds the grid's column style, the grid is rebound with its last row selected,
' and the inputs are reset for the next entry. Loading a row back into the inputs switches to edit
' mode, and deleting renumbers the Lin column so it stays equal to row position plus one. Expense
' entry also looks up the default currency, its decimals and its two exchange rates for the chosen
' date.
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    '//***** Introduccion al Proyecto *****
    ' Variable: mydataset2
    ' Objetivo: Cargar los datos de la compra
    ' Tipo Objecto: Dataset

    ' Variable: detPaganza
    ' Objetivo: Cargar los datos de la Paganza
    ' Tipo Objecto: Datatable

    ' Variable: detOrdenCompra
    ' Objetivo: Cargar los datos de la Orden de Compra
    ' Tipo Objecto: Datatable

    ' Variable: detGastoCompra
    ' Objetivo: Cargar los datos de los Gastos extras en la compra
    ' Tipo Objecto: Datatable

    ' Variable: detPorcentajePrecio
    ' Objetivo: Cargar los datos de los Porcentaje a aumentar para los
    '           precios de venta
    ' Tipo Objecto: Datatable

    '//***** Variables Propias de la Compra *****
    ' Variable: Linea, Linea_3, Linea_4
    ' Objetivo: Posicion de la Linea en el DataGrid 
    '           de los diferentes Detallles 
    ' Tipo Objecto: Integer


    ' Variable: EstadoDetalle3, EstadoDetalle4
    ' Objetivo: Determina si los datos se ingresan en el dataset 
    '           por Insert o Update 
    ' Tipo Objecto: Integer

    ' Variable: codmoneda
    ' Objetivo: Guarda el codigo de la moneda predeterminada del
    '           sistema 
    ' Tipo Objecto: Long

    ' Variable: decimales
    ' Objetivo: Guarda la cantidad de decimales que se asigna al producto 
    ' Tipo Objecto: Interger

    ' Variable: candecimales
    ' Objetivo: Guarda la cantidad de decimales que se asigna a 
    '           los importes 
    ' Tipo Objecto: Interger


    Private Sub MostrarDataGrid(Optional ByVal tipo As Integer = 0)
        ' Rebinds one grid chosen by tipo (0 instalments, 1 orders, 2 expenses, 3 percentages);
        ' any other value changes nothing, and any exception is caught with no further action.
        Try

            Dim i As Integer

            If tipo = 0 Then
                ' Clearing the source first makes the grid drop its old binding before it is bound
                ' to the table again.
                Me.DgCuotas.DataSource = Nothing
                If detPaganza.Rows.Count <> 0 Then
                    Me.DgCuotas.DataSource = Me.myDataSet2.Tables("detPaganza")
                    i = detPaganza.Rows.Count - 1
                    ' Puts the cursor on the last row, the one most recently appended; with 3 rows
                    ' this is row index 2, column 0.
                    Dim dgCurrent As New DataGridCell(i, 0)
                    Me.DgCuotas.CurrentCell = dgCurrent
                Else
                    ' With no rows, the style is removed too, so the grid shows no column headers.
                    Me.DgCuotas.TableStyles.Clear()
                    Me.DgCuotas.DataSource = Nothing
                End If
            End If

            If tipo = 1 Then
                Me.dgOrdenCompra.DataSource = Nothing
                If detOrdenCompra.Rows.Count <> 0 Then
                    Me.dgOrdenCompra.DataSource = Me.myDataSet2.Tables("detOrdenCompra")
                    i = detOrdenCompra.Rows.Count - 1
                    Dim dgCurrent As New DataGridCell(i, 0)
                    Me.dgOrdenCompra.CurrentCell = dgCurrent
                Else
                    Me.dgOrdenCompra.TableStyles.Clear()
                    Me.dgOrdenCompra.DataSource = Nothing
                End If
            End If

            If tipo = 2 Then
                Me.dgGastoCompra.DataSource = Nothing
                If detGastoCompra.Rows.Count <> 0 Then
                    Me.dgGastoCompra.DataSource = Me.myDataSet2.Tables("detGastoCompra")
                    i = detGastoCompra.Rows.Count - 1
                    Dim dgCurrent As New DataGridCell(i, 0)
                    Me.dgGastoCompra.CurrentCell = dgCurrent
                Else
                    Me.dgGastoCompra.TableStyles.Clear()
                    Me.dgGastoCompra.DataSource = Nothing
                End If
            End If

            If tipo = 3 Then
                Me.dgPorcentajePrecio.DataSource = Nothing
                If detPorcentajePrecio.Rows.Count <> 0 Then
                    Me.dgPorcentajePrecio.DataSource = Me.myDataSet2.Tables("detPorcentajePrecio")
                    i = detPorcentajePrecio.Rows.Count - 1
                    Dim dgCurrent As New DataGridCell(i, 0)
                    Me.dgPorcentajePrecio.CurrentCell = dgCurrent
                Else
                    Me.dgPorcentajePrecio.TableStyles.Clear()
                    Me.dgPorcentajePrecio.DataSource = Nothing
                End If
            End If

        Catch ex As Exception

        Finally

        End Try

    End Sub

#Region "Procedimiento relacionado con Ordden de Compra"

    Private Sub LimpiarOrdenCompra()
        TextBox14.Text = ""
        TextBox15.Text = ""

        ' Only the rows are cleared; the table stays in myDataSet2, so the next appended order
        ' gets Lin 1 again because the count is back to 0.
        detOrdenCompra.Rows.Clear()
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.DataSource = Nothing
    End Sub

#End Region

#Region "Procedimiento relacionado con Gasto de Compra"

    Private Sub LimpiarGastoCompra()
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""
        ' As with orders, the table itself stays registered in the dataset and only its rows go.
        detGastoCompra.Rows.Clear()
        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.DataSource = Nothing
    End Sub

#End Region

#Region "Procedimiento relacionado con Porcentaje de Precio"

    Private Sub LimpiarPorcentajePrecio()
        TextBox18.Text = ""
        Label48.Text = ""
        TxtMoneda22.Text = ""

        ' The percentage table keeps its place in the dataset; only its rows and the grid binding
        ' are reset.
        detPorcentajePrecio.Rows.Clear()
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.DataSource = Nothing
    End Sub

#End Region


#Region "Procedimiento Relacionados con todos los Gastos que se ingresan en la compra"


    ''' <summary>
    ''' Fills the expense currency boxes with the company's default currency and then loads its
    ''' decimals and exchange rates; the calls must run in this order because decimalMonedaGasto
    ''' reads TextBox17.Text and MonedaCotizacionGasto reads TextBox17.Tag, both set by these
    ''' bindings.
    ''' </summary>
    Private Sub MonedaPredeterminadaGasto()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are removed first because adding a second binding to the same
            ' property of a control raises an error.
            TextBox17.DataBindings.Clear()
            Label45.DataBindings.Clear()
            ' The paths expect the returned DataSet to hold a table named Table; each control
            ' takes its value from that table's current row, normally the first.
            Label45.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox17.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox17.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag()
            Call DecimalCotizacion()

            Call decimalMonedaGasto()
            Call MonedaCotizacionGasto()
        Catch
            ' If the lookup or any later step fails, the currency is left blank with Tag 0 so
            ' nothing from an earlier entry remains.
            TextBox17.Tag = 0
            TextBox17.Text = ""
            Label45.Text = ""
        End Try

    End Sub

    ''' <summary>
    ''' Loads the two purchase exchange rates of the currency in TextBox17.Tag for the date in
    ''' Fecha1.
    ''' </summary>
    Private Sub MonedaCotizacionGasto()
        Try
            Dim ds As New DataSet
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, Fecha1.FechaCadena)
            TxtMoneda18.DataBindings.Clear()
            TxtMoneda19.DataBindings.Clear()
            ' Adding the binding copies the first row's rate into Text; clearing the bindings
            ' right after leaves that value in the box as plain text that the user can edit
            ' without it being pushed back to the dataset.
            TxtMoneda18.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Compra"))
            TxtMoneda19.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2Compra"))
            TxtMoneda18.DataBindings.Clear()
            TxtMoneda19.DataBindings.Clear()
            TxtMoneda18.TextoSQL(Me.TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)
        Catch
            TxtMoneda18.Text = ""
            TxtMoneda19.Text = ""
        Finally
            ' Runs on success and failure alike; because the Catch empties both boxes, a failed
            ' lookup always ends in this warning, as does a missing rate for that date.
            If Me.TxtMoneda18.Text.Length = 0 Or TxtMoneda19.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the currency's decimals by the number shown in TextBox17.Text; a currency with 0
    ''' decimals makes the amount box take whole numbers, any other value applies the system-wide
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub decimalMonedaGasto()

        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox17.Text, EmpCodigo)

        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda21.TxtMonedaDecimales = candecimales

    End Sub

    ''' <summary>
    ''' Builds the empty schema of the order list; it must run before MakeDataSetOrdenCompra, which
    ''' uses detOrdenCompra without creating it.
    ''' </summary>
    Private Function MakeTableOrdenCompra()

        detOrdenCompra = New DataTable("detOrdenCompra")

        ' Lin holds the 1-based line number that Linea_3 refers to; the Tag values go into the
        ' code columns and the visible text into Comprobante and Numero.
        Dim LinCompra As New DataColumn("Lin", GetType(System.Int64))
        Dim CodOrdenCompra As New DataColumn("CodOrdenCompra", GetType(System.Int64))
        Dim CodTipoComprobante As New DataColumn("CodComprobante", GetType(System.Int64))
        Dim TipoComprobante As New DataColumn("Comprobante", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.Int64))

        detOrdenCompra.Columns.Add(LinCompra)
        detOrdenCompra.Columns.Add(CodOrdenCompra)
        detOrdenCompra.Columns.Add(CodTipoComprobante)
        detOrdenCompra.Columns.Add(TipoComprobante)
        detOrdenCompra.Columns.Add(Numero)
    End Function

    ''' <summary>
    ''' Writes the order inputs into detOrdenCompra, registering the table in myDataSet2 on first
    ''' use so the grid can bind to it by name.
    ''' </summary>
    Private Function MakeDataSetOrdenCompra()

        If Me.myDataSet2.Tables.Contains("detOrdenCompra") = False Then
            myDataSet2.Tables.Add(detOrdenCompra)
        End If

        ' EstadoDetalle3 is 2 only after CargarLineaOrdenCompra loaded a row; then that row is
        ' overwritten in place and both markers go back to 0 so the next save appends.
        If EstadoDetalle3 = 2 Then

            detOrdenCompra.Rows(Linea_3 - 1).Item("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(Linea_3 - 1).Item("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(Linea_3 - 1).Item("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(Linea_3 - 1).Item("Numero") = TextBox15.Text
            Linea_3 = 0
            EstadoDetalle3 = 0

        Else

            Dim rowCompra As DataRow
            Dim i As Integer

            ' New line number is the current count plus one; with 2 rows the new row gets Lin 3
            ' and is then filled at index 2.
            i = detOrdenCompra.Rows.Count + 1
            rowCompra = detOrdenCompra.NewRow
            rowCompra.Item("Lin") = i
            detOrdenCompra.Rows.Add(rowCompra)

            detOrdenCompra.Rows(i - 1).Item("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(i - 1).Item("CodOrdenCompra") = TextBox15.Tag
            detOrdenCompra.Rows(i - 1).Item("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(i - 1).Item("Numero") = TextBox15.Text

        End If

    End Function

    ''' <summary>
    ''' Rebuilds the grid's look for the order table; only the columns added here are shown, so the
    ''' code columns stay hidden.
    ''' </summary>
    Private Function MakeDataStyleOrdenCompra()


        Dim TableStyle As New DataGridTableStyle
        Dim TextColumn As DataGridTextBoxColumn

        ' The mapping name must equal the DataTable's name or the grid ignores this style.
        TableStyle.MappingName = "detOrdenCompra"
        TableStyle.AlternatingBackColor = Color.LightGray

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Lin"
        TextColumn.HeaderText = "Línea"
        ' Width 0 keeps Lin in the style but invisible to the user.
        TextColumn.Width = 0
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Comprobante"
        TextColumn.HeaderText = "Comprobante"
        TextColumn.Width = 100
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Numero"
        TextColumn.HeaderText = "Número"
        TextColumn.Width = 100
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        TableStyle.SelectionBackColor = Color.PaleGreen
        Me.dgOrdenCompra.ReadOnly = True


        ' Clearing first keeps exactly one style for this mapping name, since the collection does
        ' not accept two with the same name.
        Me.dgOrdenCompra.TableStyles.Clear()
        Me.dgOrdenCompra.TableStyles.Add(TableStyle)

    End Function


    Public Sub AgregarNuevaOrden()
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox14.Focus()
    End Sub

    ''' <summary>
    ''' Checks that a supplier, a voucher type and an order number are present, stopping at the
    ''' first one missing with the focus on it, then saves the line, refreshes the grid and resets
    ''' the inputs.
    ''' </summary>
    Public Sub AgregarOrdenCompra()

        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Proveedor", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox14.Text = "" Then
            Mensaje("Ingrese un tipo de Comprobante", WinPopup1)
            TextBox14.Focus()
            Exit Sub
        End If

        If TextBox15.Text = "" Then
            Mensaje("Ingrese una Orden de Compra", WinPopup1)
            TextBox15.Focus()
            Exit Sub
        End If


        Call MakeDataSetOrdenCompra()
        Call MakeDataStyleOrdenCompra()

        Me.dgOrdenCompra.DataSource = Me.myDataSet2.Tables("detOrdenCompra")
        Dim i As Integer
        ' The cursor goes to the last row even when an existing row was just edited.
        i = detOrdenCompra.Rows.Count - 1
        Dim dgCurrent As New DataGridCell(i, 0)
        Me.dgOrdenCompra.CurrentCell = dgCurrent

        Call AgregarNuevaOrden()

    End Sub

    ''' <summary>
    ''' Deletes the row at Linea_3 after the user confirms; with Linea_3 at 0 no dialog is shown and
    ''' only the grid and inputs are refreshed.
    ''' </summary>
    Private Sub EliminarOrdenCompra()

        If Linea_3 <> 0 Then
            Dim EliminarItem As New frmMensaje

            EliminarItem.lblMensaje.Text = "Desea eliminar esta Orden de Compra?"
            EliminarItem.ShowDialog()

            If EliminarItem.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim dtsConsuta As DataSet
                dtsConsuta = New DataSet
                Dim Linea As Integer

                Linea = Linea_3 - 1
                ' The selection is cleared before the delete so it is gone even if the delete
                ' fails.
                Linea_3 = 0
                Try
                    detOrdenCompra.Rows(Linea).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                For Linea = 0 To detOrdenCompra.Rows.Count - 1
                    detOrdenCompra.Rows(Linea).Item("Lin") = Linea + 1
                Next

                EstadoDetalle3 = 0

            Else
                ' When the user declines, the highlighted row is just deselected and the data
                ' stays as it was.
                Me.dgOrdenCompra.UnSelect(Me.dgOrdenCompra.CurrentRowIndex)
            End If

            EliminarItem.Dispose()
        End If

        ' The grid is refreshed in both branches; an empty table also loses its style so no
        ' headers remain.
        If detOrdenCompra.Rows.Count <> 0 Then
            Me.dgOrdenCompra.DataSource = Me.myDataSet2.Tables("detOrdenCompra")
            Dim i As Integer
            i = detOrdenCompra.Rows.Count - 1
            Dim dgCurrent As New DataGridCell(i, 0)
            Me.dgOrdenCompra.CurrentCell = dgCurrent
        Else
            Me.dgOrdenCompra.TableStyles.Clear()
            Me.dgOrdenCompra.DataSource = Nothing
        End If

        Call AgregarNuevaOrden()
    End Sub

    ''' <summary>
    ''' Copies the row at Linea_3 back into the inputs, Tags included, and sets edit mode so the
    ''' next AgregarOrdenCompra overwrites this row instead of appending.
    ''' </summary>
    Private Sub CargarLineaOrdenCompra()
        TextBox14.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("CodComprobante")
        TextBox15.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("CodOrdenCompra")
        TextBox14.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Comprobante")
        TextBox15.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Numero")

        TextBox14.Focus()
        EstadoDetalle3 = 2
    End Sub


#End Region


#Region "Procedimientos relacionados con los Gastos de la Compra"


    ''' <summary>
    ''' Builds the empty schema of the expense list; it must run before MakeDataSetGastoCompra.
    ''' </summary>
    Private Function MakeTableGastoCompra()

        detGastoCompra = New DataTable("detGastoCompra")

        ' This local named Linea_4 is only a column object; the form's Linea_4 row position is not
        ' changed here.
        Dim Linea_4 As New DataColumn("Lin", GetType(System.Int64))
        Dim CodGasto As New DataColumn("CodGasto", GetType(System.Int64))
        Dim Gasto As New DataColumn("Gasto", GetType(System.String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Moneda As New DataColumn("Moneda", GetType(System.String))
        ' Rates and amount are stored as the text of their boxes, not as numbers;
        ' CargarLineaGastoCompra converts them back to Decimal.
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(System.String))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.String))

        detGastoCompra.Columns.Add(Linea_4)
        detGastoCompra.Columns.Add(CodGasto)
        detGastoCompra.Columns.Add(Gasto)
        detGastoCompra.Columns.Add(CodMoneda)
        detGastoCompra.Columns.Add(Moneda)
        detGastoCompra.Columns.Add(Cotizacion1)
        detGastoCompra.Columns.Add(Cotizacion2)
        detGastoCompra.Columns.Add(Importe)

    End Function

    ''' <summary>
    ''' Writes the expense inputs into detGastoCompra, registering the table in myDataSet2 on first
    ''' use.
    ''' </summary>
    Private Function MakeDataSetGastoCompra()
        If Me.myDataSet2.Tables.Contains("detGastoCompra") = False Then
            myDataSet2.Tables.Add(detGastoCompra)
        End If

        ' EstadoDetalle4 is 2 only after CargarLineaGastoCompra loaded a row; that row is updated
        ' in place and both markers are reset so the next save appends.
        If EstadoDetalle4 = 2 Then

            detGastoCompra.Rows(Linea_4 - 1).Item("CodGasto") = TextBox16.Tag
            detGastoCompra.Rows(Linea_4 - 1).Item("Gasto") = TextBox16.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("CodMoneda") = TextBox17.Tag
            detGastoCompra.Rows(Linea_4 - 1).Item("Moneda") = TextBox17.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion1") = TxtMoneda18.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion2") = TxtMoneda19.Text
            detGastoCompra.Rows(Linea_4 - 1).Item("Importe") = TxtMoneda21.Text

            Linea_4 = 0
            EstadoDetalle4 = 0

        Else

            Dim rowCompra As DataRow
            Dim i As Integer

            ' Same numbering as for orders: with 4 rows the new one gets Lin 5 at index 4.
            i = detGastoCompra.Rows.Count + 1
            rowCompra = detGastoCompra.NewRow
            rowCompra.Item("Lin") = i
            detGastoCompra.Rows.Add(rowCompra)

            detGastoCompra.Rows(i - 1).Item("CodGasto") = TextBox16.Tag
            detGastoCompra.Rows(i - 1).Item("Gasto") = TextBox16.Text
            detGastoCompra.Rows(i - 1).Item("CodMoneda") = TextBox17.Tag
            detGastoCompra.Rows(i - 1).Item("Moneda") = TextBox17.Text
            detGastoCompra.Rows(i - 1).Item("Cotizacion1") = TxtMoneda18.Text
            detGastoCompra.Rows(i - 1).Item("Cotizacion2") = TxtMoneda19.Text
            detGastoCompra.Rows(i - 1).Item("Importe") = TxtMoneda21.Text

        End If
    End Function

    ''' <summary>
    ''' Only the line, expense, currency, first rate and amount are given column styles, so codes
    ''' and the second rate stay in the table without being shown.
    ''' </summary>
    Private Function MakeDataStyleGastoCompra()


        Dim TableStyle As New DataGridTableStyle
        Dim TextColumn As DataGridTextBoxColumn

        TableStyle.MappingName = "detGastoCompra"
        TableStyle.AlternatingBackColor = Color.LightGray

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Lin"
        TextColumn.HeaderText = "Línea"
        TextColumn.Width = 0
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Gasto"
        TextColumn.HeaderText = "Gasto"
        TextColumn.Width = 50
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Moneda"
        TextColumn.HeaderText = "Moneda"
        TextColumn.Width = 60
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Cotizacion1"
        TextColumn.HeaderText = "Cotizacion"
        TextColumn.Width = 60
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        '//----------------------------
        TextColumn = New DataGridTextBoxColumn
        TextColumn.MappingName = "Importe"
        TextColumn.HeaderText = "Importe"
        TextColumn.Width = 60
        TableStyle.GridColumnStyles.Add(TextColumn)
        '//----------------------------

        TableStyle.SelectionBackColor = Color.PaleGreen
        Me.dgGastoCompra.ReadOnly = True


        ' Clearing before adding keeps a single style for the mapping name across repeated saves.
        Me.dgGastoCompra.TableStyles.Clear()
        Me.dgGastoCompra.TableStyles.Add(TableStyle)

    End Function

    ''' <summary>
    ''' Resets the expense inputs and reloads the default currency with its rates, so each new
    ''' expense starts in that currency.
    ''' </summary>
    Public Sub AgregarNuevoGasto()
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""
        Call MonedaPredeterminadaGasto()
        TextBox16.Focus()
    End Sub

    ''' <summary>
    ''' Validates the expense in order (type, currency, both rates non-zero, amount non-zero), stops
    ''' at the first failure with the focus on that box, then saves, refreshes and resets.
    ''' </summary>
    Public Sub AgregarGastoCompra()


        Dim i As Integer

        If TextBox16.Text = "" Then
            Mensaje("Ingrese un tipo de Gasto", WinPopup1)
            TextBox16.Focus()
            Exit Sub
        End If

        If TextBox17.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox17.Focus()
            Exit Sub
        End If

        If TxtMoneda18.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda18.Focus()
            Exit Sub
        End If

        ' The rate is read with the current culture, so for example "0,75" is taken as a
        ' valid rate; text that cannot be read gives 0 and is rejected here.
        Dim decCotizacion As Decimal
        Decimal.TryParse(TxtMoneda18.Text, decCotizacion)
        If decCotizacion = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda18.Focus()
            Exit Sub
        End If

        If TxtMoneda19.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda19.Focus()
            Exit Sub
        End If

        Decimal.TryParse(TxtMoneda19.Text, decCotizacion)
        If decCotizacion = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda19.Focus()
            Exit Sub
        End If
        ' The amount also must not be blank or zero before it is saved.
        If TxtMoneda21.Text = "" Then
            Mensaje("Ingrese un Importe", WinPopup1)
            TxtMoneda21.Focus()
            Exit Sub
        End If

        ' Val reads only the leading number with a period as decimal point, so "12.5abc" gives
        ' 12.5 and text starting with a letter gives 0, which is rejected.
        If Val(TxtMoneda21.Text) = 0 Then
            Mensaje("El Importe no puede ser 0", WinPopup1)
            TxtMoneda21.Focus()
            Exit Sub
        End If
        ' The duplicate check runs only when appending, so an edited row is not rejected for
        ' matching its own expense type.
        If EstadoDetalle4 <> 2 Then
            For i = 0 To detGastoCompra.Rows.Count - 1
                ' Column names are looked up without regard to case, so "GASTO" finds the Gasto
                ' column; the text values are compared exactly.
                If detGastoCompra.Rows(i).Item("GASTO") = TextBox16.Text Then
                    Mensaje("Este tipo de Gasto ya ha sido ingresado", WinPopup1)
                    ' On a duplicate the inputs are reset to a fresh entry and nothing is saved.
                    Call AgregarNuevoGasto()
                    Exit Sub
                End If
            Next
        End If
        Call MakeDataSetGastoCompra()
        Call MakeDataStyleGastoCompra()

        Me.dgGastoCompra.DataSource = Me.myDataSet2.Tables("detGastoCompra")

        i = detGastoCompra.Rows.Count - 1
        Dim dgCurrent As New DataGridCell(i, 0)
        Me.dgGastoCompra.CurrentCell = dgCurrent

        Call AgregarNuevoGasto()

    End Sub

    ''' <summary>
    ''' Deletes the row at Linea_4 after confirmation; with Linea_4 at 0 the grid and inputs are
    ''' only refreshed.
    ''' </summary>
    Private Sub EliminarGastoCompra()
        If Linea_4 <> 0 Then
            Dim EliminarItem As New frmMensaje

            EliminarItem.lblMensaje.Text = "Desea eliminar este Gasto?"
            EliminarItem.ShowDialog()

            If EliminarItem.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim dtsConsuta As DataSet
                dtsConsuta = New DataSet
                Dim Linea As Integer

                Linea = Linea_4 - 1
                ' Cleared before the delete so no stale position remains whatever the delete does.
                Linea_4 = 0
                Try
                    detGastoCompra.Rows(Linea).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                ' Renumbers Lin so it keeps matching row position plus one for later edits and
                ' deletes.
                For Linea = 0 To detGastoCompra.Rows.Count - 1
                    detGastoCompra.Rows(Linea).Item("Lin") = Linea + 1
                Next

                EstadoDetalle4 = 0

            Else
                Me.dgGastoCompra.UnSelect(Me.dgGastoCompra.CurrentRowIndex)
            End If

            EliminarItem.Dispose()
        End If


        ' With no rows left, the style and binding are dropped so the grid is empty.
        If detGastoCompra.Rows.Count <> 0 Then
            Me.dgGastoCompra.DataSource = Me.myDataSet2.Tables("detGastoCompra")
            Dim i As Integer
            i = detGastoCompra.Rows.Count - 1
            Dim dgCurrent As New DataGridCell(i, 0)
            Me.dgGastoCompra.CurrentCell = dgCurrent
        Else
            Me.dgGastoCompra.TableStyles.Clear()
            Me.dgGastoCompra.DataSource = Nothing
        End If

        Call AgregarNuevoGasto()
    End Sub

    ''' <summary>
    ''' Reloads the row at Linea_4 into the inputs, fetching the expense and currency descriptions
    ''' again by their codes, and switches to edit mode.
    ''' </summary>
    Private Sub CargarLineaGastoCompra()

        TextBox16.Tag = detGastoCompra.Rows(Linea_4 - 1).Item("CodGasto")
        TextBox16.Text = detGastoCompra.Rows(Linea_4 - 1).Item("Gasto")
        Label41.Text = funcion.Descripcion_Tabla("DESGASTO", "GASTOCOMPRA", "CODGASTO", TextBox16.Tag, EmpCodigo)
        TextBox17.Tag = detGastoCompra.Rows(Linea_4 - 1).Item("CodMoneda")
        TextBox17.Text = detGastoCompra.Rows(Linea_4 - 1).Item("Moneda")
        Label45.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox17.Tag, EmpCodigo)
        Dim decImporte1, decImporte2, decImporte As Decimal
        ' The stored texts are converted to Decimal with the current culture; a value that is not
        ' a number there raises an error, which this method does not catch.
        decImporte1 = detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion1")
        decImporte2 = detGastoCompra.Rows(Linea_4 - 1).Item("Cotizacion2")
        decImporte = detGastoCompra.Rows(Linea_4 - 1).Item("Importe")
        TxtMoneda18.TextoSQL(decImporte1)
        TxtMoneda19.TextoSQL(decImporte2)
        TxtMoneda21.TextoSQL(decImporte)

        TextBox16.Focus()
        ' Marks edit mode so the next AgregarGastoCompra overwrites this row and skips the
        ' duplicate check.
        EstadoDetalle4 = 2
    End Sub

#End Region

End Class
End Namespace
