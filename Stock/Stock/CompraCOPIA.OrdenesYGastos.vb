' Partial form code that keeps three in-memory detail lists for a purchase: linked purchase
' orders, purchase expenses, and price percentages, each a DataTable in myDataSet2 shown in a
' DataGrid. For orders and expenses, MakeTable builds the table, and each add goes through
' validation, then MakeDataSet (insert or update), then MakeDataStyle, then rebinding the grid,
' then clearing the inputs. Linea_3/Linea_4 hold the selected 1-based line and
' EstadoDetalle3/EstadoDetalle4 = 2 marks edit mode, set when a line is loaded. That state decides
' whether the next add updates that row or appends a new one. For expenses, the default currency
' and its quote are filled in from lookups each time the inputs are reset.
Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

#Region "TABLAS GRIDS**"
    ''' <summary>
    ''' Rebinds one detail grid chosen by tipo (0 installments, 1 orders, 2 expenses, 3 price
    ''' percentages) and puts the cursor on the last row, or clears it when its table is empty. Any
    ''' other tipo does nothing, and every exception is swallowed.
    ''' </summary>
    Private Sub MostrarDataGrid(Optional ByVal tipo As Integer = 0)
        Try

            If tipo = 0 Then 'Tabla Detalle Cuotas 
                ' Setting the source to Nothing first makes the grid pick up rows that were added
                ' or removed since the last bind.
                DgCuotas.DataSource = Nothing
                If detPaganza.Rows.Count <> 0 Then
                    DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
                    ' The current cell goes to the last row, e.g. 4 rows gives cell (3, 0), so the
                    ' newest line is selected.
                    Dim tmNumRegistro As Integer = detPaganza.Rows.Count - 1
                    Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
                    DgCuotas.CurrentCell = mydatagrid
                Else
                    ' With no rows, the table style is removed too, so the empty grid shows no
                    ' columns.
                    DgCuotas.TableStyles.Clear()
                    DgCuotas.DataSource = Nothing
                End If
            End If

            If tipo = 1 Then 'Tabla Detalle Orden Compra
                Me.dgOrdenCompra.DataSource = Nothing
                If detOrdenCompra.Rows.Count <> 0 Then
                    dgOrdenCompra.DataSource = myDataSet2.Tables("detOrdenCompra")
                    Dim tmNumRegistro As Integer = detOrdenCompra.Rows.Count - 1
                    Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
                    dgOrdenCompra.CurrentCell = mydatagrid
                Else
                    dgOrdenCompra.TableStyles.Clear()
                    dgOrdenCompra.DataSource = Nothing
                End If
            End If

            If tipo = 2 Then 'Tabla Detalle Gasto Compra
                Me.dgGastoCompra.DataSource = Nothing
                If detGastoCompra.Rows.Count <> 0 Then
                    dgGastoCompra.DataSource = myDataSet2.Tables("detGastoCompra")
                    Dim tmNumRegistro As Integer = detGastoCompra.Rows.Count - 1
                    Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
                    dgGastoCompra.CurrentCell = mydatagrid
                Else
                    dgGastoCompra.TableStyles.Clear()
                    dgGastoCompra.DataSource = Nothing
                End If
            End If

            If tipo = 3 Then 'Tabla Detalle Porcentaje Precio
                Me.dgPorcentajePrecio.DataSource = Nothing
                If detPorcentajePrecio.Rows.Count <> 0 Then
                    dgPorcentajePrecio.DataSource = myDataSet2.Tables("detPorcentajePrecio")
                    Dim tmNumRegistro As Integer = detPorcentajePrecio.Rows.Count - 1
                    Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
                    dgPorcentajePrecio.CurrentCell = mydatagrid
                Else
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing
                End If
            End If

        Catch ex As Exception

        Finally

        End Try
    End Sub

#End Region

#Region "LIMPIAR DETALLE***"

    'ORDEN COMPRA
    Private Sub LimpiarOrdenCompra()

        TextBox14.Text = ""
        TextBox15.Text = ""

        ' Only the rows are removed; the DataTable stays in myDataSet2, so later adds reuse it
        ' under the same name.
        detOrdenCompra.Rows.Clear()
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.DataSource = Nothing

    End Sub

    'GASTOS
    Private Sub LimpiarGastoCompra()

        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""

        detGastoCompra.Rows.Clear()
        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.DataSource = Nothing

    End Sub

    'PORCENTAJE PRECIO
    Private Sub LimpiarPorcentajePrecio()

        TextBox18.Text = ""
        Label48.Text = ""
        TxtMoneda22.Text = ""

        detPorcentajePrecio.Rows.Clear()
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.DataSource = Nothing

    End Sub


#End Region

#Region "MONEDAS***"
    ''' <summary>
    ''' Fills the expense currency inputs with the company's default currency, then refreshes the
    ''' decimal settings and the quote. It runs on every expense reset.
    ''' </summary>
    Private Sub MonedaPredeterminadaGasto()
        Dim Moneda As New DataSet
        Try
            'VALORES PREDETERMINADOS 
            Moneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are cleared before adding new ones, because adding a second binding for
            ' the same property would throw on the repeated calls made by AgregarNuevoGasto.
            TextBox17.DataBindings.Clear()
            Label45.DataBindings.Clear()
            Label45.DataBindings.Add(New Binding("Text", Moneda, "Table.DESMONEDA"))
            TextBox17.DataBindings.Add(New Binding("Text", Moneda, "Table.NUMMONEDA"))
            TextBox17.DataBindings.Add(New Binding("Tag", Moneda, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            ' These run after the bindings so that TextBox17.Text and TextBox17.Tag already hold
            ' the default currency they read.
            DecimalCotizacion()
            decimalMonedaGasto()
            MonedaCotizacionGasto()
        Catch
            ' If the lookup fails, Tag becomes 0 and the texts are emptied, so the currency
            ' validation in AgregarGastoCompra stops the add.
            TextBox17.Tag = 0
            TextBox17.Text = ""
            Label45.Text = ""
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Loads the two purchase quotes for the expense currency (TextBox17.Tag) on the date in
    ''' Fecha1, and warns when either one is missing.
    ''' </summary>
    Private Sub MonedaCotizacionGasto()
        Dim MonedaCotizacion As New DataSet
        Try
            MonedaCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, Fecha1.FechaCadena)
            TxtMoneda18.DataBindings.Clear()
            TxtMoneda19.DataBindings.Clear()
            ' Binding pushes the quote values into the Text properties; clearing the bindings
            ' right after keeps those values but unties the boxes so the user can edit them
            ' freely.
            TxtMoneda18.DataBindings.Add(New Binding("Text", MonedaCotizacion, "Table.Cotizacion1Compra"))
            TxtMoneda19.DataBindings.Add(New Binding("Text", MonedaCotizacion, "Table.Cotizacion2Compra"))
            TxtMoneda18.DataBindings.Clear()
            TxtMoneda19.DataBindings.Clear()
            ' Each box's current text is passed back through its own TextoSQL method.
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        Catch
            TxtMoneda18.Text = ""
            TxtMoneda19.Text = ""
        Finally
            ' Runs on success and after a failure alike: if either quote box is empty, for example
            ' because no row exists for that date, the user is asked to enter a quote.
            If TxtMoneda18.Text.Length = 0 Or TxtMoneda19.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets how many decimals the expense amount box accepts: none when the currency's DECIMALES
    ''' lookup gives 0, otherwise Principal.CANDECIMALESIMPORTE. It depends on TextBox17.Text
    ''' already holding the currency number.
    ''' </summary>
    Sub decimalMonedaGasto()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = Principal.CANDECIMALESIMPORTE
        End If
        TxtMoneda21.TxtMonedaDecimales = candecimales
    End Sub

#End Region


#Region "TABLAS DETALLE**"

    'DETALLE ORDEN COMPRA

    Private Function MakeTableOrdenCompra()

        ' A new DataTable replaces the field, so this must run before MakeDataSetOrdenCompra and
        ' the other methods that use detOrdenCompra.
        Me.detOrdenCompra = New DataTable("detOrdenCompra")

        'new DataColumn
        Dim columnLin As New DataColumn("Lin", GetType(System.Int64))
        Dim columnCodOrdenCompra As New DataColumn("CodOrdenCompra", GetType(System.Int64))
        Dim ColumnCodComprobante As New DataColumn("CodComprobante", GetType(System.Int64))
        Dim ColumnComprobante As New DataColumn("Comprobante", GetType(System.String))
        Dim ColumnNumero As New DataColumn("Numero", GetType(System.Int64))

        'añadir columnas a la tabla
        Me.detOrdenCompra.Columns.Add(columnLin)
        Me.detOrdenCompra.Columns.Add(columnCodOrdenCompra)
        Me.detOrdenCompra.Columns.Add(ColumnCodComprobante)
        Me.detOrdenCompra.Columns.Add(ColumnComprobante)
        Me.detOrdenCompra.Columns.Add(ColumnNumero)

    End Function

    ''' <summary>
    ''' Inserts or updates one order line from TextBox14/TextBox15; the codes come from their Tag
    ''' values and the visible texts from Text.
    ''' </summary>
    Private Function MakeDataSetOrdenCompra()
        ' The table is attached to the shared DataSet only once, checked by name, so repeated adds
        ' don't add a second table called "detOrdenCompra".
        If Not Me.myDataSet2.Tables.Contains("detOrdenCompra") Then
            Me.myDataSet2.Tables.Add(Me.detOrdenCompra)
        End If
        If Me.EstadoDetalle3 = 2 Then
            Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("CodComprobante") = Me.TextBox14.Tag
            Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("CodOrdenCompra") = Me.TextBox15.Tag
            Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("Comprobante") = Me.TextBox14.Text
            Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("Numero") = Me.TextBox15.Text
            'Actualiza
            Me.Linea_3 = 0
            Me.EstadoDetalle3 = 0
        Else
            Dim LineNumber As Integer
            ' A new line gets Lin = row count + 1; with 2 rows the new row is Lin 3 at index 2,
            ' because Rows.Add appends at the end.
            LineNumber = Me.detOrdenCompra.Rows.Count + 1
            Dim newRow As DataRow
            newRow = detOrdenCompra.NewRow()
            newRow("Lin") = LineNumber
            Me.detOrdenCompra.Rows.Add(newRow)
            Me.detOrdenCompra.Rows(LineNumber - 1).Item("CodComprobante") = Me.TextBox14.Tag
            Me.detOrdenCompra.Rows(LineNumber - 1).Item("CodOrdenCompra") = Me.TextBox15.Tag
            Me.detOrdenCompra.Rows(LineNumber - 1).Item("Comprobante") = Me.TextBox14.Text
            Me.detOrdenCompra.Rows(LineNumber - 1).Item("Numero") = Me.TextBox15.Text
        End If

    End Function

    ''' <summary>
    ''' Builds the grid style for the orders table; MappingName must equal the DataTable name or the
    ''' grid ignores the style.
    ''' </summary>
    Private Function MakeDataStyleOrdenCompra()
        Dim ts01 As New DataGridTableStyle
        ts01.MappingName = "detOrdenCompra"
        ts01.AlternatingBackColor = Color.LightGray

        Dim TextBoxColumn As DataGridColumnStyle
        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Lin"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Línea"
        ' Width 0 hides the line number while keeping it in the bound data.
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 0

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))

        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Comprobante"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Comprobante"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 100

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))

        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Numero"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Número"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 100

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))

        ts01.SelectionBackColor = Color.PaleGreen
        Me.dgOrdenCompra.ReadOnly = True
        ' Existing styles are cleared first so repeated calls never stack a second style with the
        ' same mapping name.
        Me.dgOrdenCompra.TableStyles.Clear()
        Me.dgOrdenCompra.TableStyles.Add(ts01)

    End Function
    ''' <summary>
    ''' Clears the order inputs and focuses the voucher box for the next entry; the Tag codes are
    ''' left as they are.
    ''' </summary>
    Public Sub AgregarNuevaOrden()

        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox14.Focus()

    End Sub
    ''' <summary>
    ''' Checks in order that a supplier, a voucher type and an order number are present, stopping at
    ''' the first missing one, then saves the line and refreshes the grid.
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

        Dim tmNumRegistro As Integer

        ' MakeDataSetOrdenCompra decides between updating the loaded line and appending; either
        ' way the cursor then moves to the last row.
        MakeDataSetOrdenCompra()
        MakeDataStyleOrdenCompra()
        Me.dgOrdenCompra.DataSource = Me.myDataSet2.Tables("detOrdenCompra")
        tmNumRegistro = Me.detOrdenCompra.Rows.Count - 1
        Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
        Me.dgOrdenCompra.CurrentCell = mydatagrid
        AgregarNuevaOrden()
    End Sub

    ''' <summary>
    ''' Deletes the selected order line after a Yes/No confirmation; with no line selected (Linea_3
    ''' = 0) it only refreshes the grid and clears the inputs.
    ''' </summary>
    Private Sub EliminarOrdenCompra()
        If Me.Linea_3 <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar esta Orden de Compra?"
            frm.ShowDialog()
            If frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                Dim numberRow As Integer
                Dim myDataSet5 As New DataSet
                numberRow = Me.Linea_3 - 1
                ' Linea_3 is reset before the delete so no later edit or delete points at the
                ' removed line.
                Me.Linea_3 = 0
                Try
                    Me.detOrdenCompra.Rows(numberRow).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                Dim i As Integer
                For i = 0 To Me.detOrdenCompra.Rows.Count - 1
                    Me.detOrdenCompra.Rows(i).Item("Lin") = i + 1
                Next
                Me.EstadoDetalle3 = 0
            Else
                ' On No, the highlighted grid row is only unselected; the data is left as it was.
                Dim X = dgOrdenCompra.CurrentRowIndex
                dgOrdenCompra.UnSelect(X)
            End If
            frm.Dispose()
        End If
        ' Same refresh as MostrarDataGrid(1): rebind with the cursor on the last row, or drop the
        ' style when the table is empty.
        If detOrdenCompra.Rows.Count <> 0 Then
            dgOrdenCompra.DataSource = myDataSet2.Tables("detOrdenCompra")
            Dim tmNumRegistro As Integer = detOrdenCompra.Rows.Count - 1
            Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
            dgOrdenCompra.CurrentCell = mydatagrid
        Else
            dgOrdenCompra.TableStyles.Clear()
            dgOrdenCompra.DataSource = Nothing
        End If
        AgregarNuevaOrden()

    End Sub

    ''' <summary>
    ''' Copies the line at Linea_3 back into the inputs (codes into Tag, texts into Text) and enters
    ''' edit mode, so the next AgregarOrdenCompra overwrites this row.
    ''' </summary>
    Private Sub CargarLineaOrdenCompra()

        TextBox14.Tag = Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("CodComprobante")
        TextBox15.Tag = Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("CodOrdenCompra")
        TextBox14.Text = Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("Comprobante")
        TextBox15.Text = Me.detOrdenCompra.Rows(Me.Linea_3 - 1).Item("Numero")
        TextBox14.Focus()
        Me.EstadoDetalle3 = 2
    End Sub

    'DETALLE GASTOS

    Private Function MakeTableGastoCompra()
        ' Replaces the expense table; this must run before MakeDataSetGastoCompra and the other
        ' methods that use detGastoCompra.
        Me.detGastoCompra = New DataTable("detGastoCompra")

        'new DataColumn
        Dim columnLin As New DataColumn("Lin", GetType(System.Int64))
        Dim columnCodGasto As New DataColumn("CodGasto", GetType(System.Int64))
        Dim columnGasto As New DataColumn("Gasto", GetType(System.String))

        Dim columnCodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim columnMoneda As New DataColumn("Moneda", GetType(System.String))
        ' Quotes and amount are stored as text as typed; CargarLineaGastoCompra later converts
        ' them back to Decimal.
        Dim ColumntxtMoneda18 As New DataColumn("Cotizacion1", GetType(System.String))
        Dim ColumntxtMoneda19 As New DataColumn("Cotizacion2", GetType(System.String))
        Dim ColumntxtMoneda21 As New DataColumn("Importe", GetType(System.String))


        'añadir columnas a la tabla
        Me.detGastoCompra.Columns.Add(columnLin)
        Me.detGastoCompra.Columns.Add(columnCodGasto)
        Me.detGastoCompra.Columns.Add(columnGasto)

        Me.detGastoCompra.Columns.Add(columnCodMoneda)
        Me.detGastoCompra.Columns.Add(columnMoneda)
        Me.detGastoCompra.Columns.Add(ColumntxtMoneda18)
        Me.detGastoCompra.Columns.Add(ColumntxtMoneda19)
        Me.detGastoCompra.Columns.Add(ColumntxtMoneda21)
    End Function

    ''' <summary>
    ''' Inserts or updates one expense line from the expense, currency, quote and amount inputs,
    ''' following the same rules as MakeDataSetOrdenCompra but with Linea_4 and EstadoDetalle4.
    ''' </summary>
    Private Function MakeDataSetGastoCompra()
        If Not Me.myDataSet2.Tables.Contains("detGastoCompra") Then
            Me.myDataSet2.Tables.Add(Me.detGastoCompra)
        End If
        ' Edit mode writes into row Linea_4 - 1 and then resets Linea_4 and EstadoDetalle4 to 0.
        If Me.EstadoDetalle4 = 2 Then
            Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("CodGasto") = Me.TextBox16.Tag
            Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Gasto") = Me.TextBox16.Text
            Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("CodMoneda") = Me.TextBox17.Tag
            Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Moneda") = Me.TextBox17.Text
            Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Cotizacion1") = Me.TxtMoneda18.Text
            Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Cotizacion2") = Me.TxtMoneda19.Text
            Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Importe") = Me.TxtMoneda21.Text

            'Actualiza
            Me.Linea_4 = 0
            Me.EstadoDetalle4 = 0
        Else
            Dim LineNumber As Integer
            ' New lines are numbered count + 1 and placed at index count, since Rows.Add appends.
            LineNumber = Me.detGastoCompra.Rows.Count + 1
            Dim newRow As DataRow
            newRow = detGastoCompra.NewRow()
            newRow("Lin") = LineNumber
            Me.detGastoCompra.Rows.Add(newRow)
            Me.detGastoCompra.Rows(LineNumber - 1).Item("CodGasto") = Me.TextBox16.Tag
            Me.detGastoCompra.Rows(LineNumber - 1).Item("Gasto") = Me.TextBox16.Text
            Me.detGastoCompra.Rows(LineNumber - 1).Item("CodMoneda") = Me.TextBox17.Tag
            Me.detGastoCompra.Rows(LineNumber - 1).Item("Moneda") = Me.TextBox17.Text
            Me.detGastoCompra.Rows(LineNumber - 1).Item("Cotizacion1") = Me.TxtMoneda18.Text
            Me.detGastoCompra.Rows(LineNumber - 1).Item("Cotizacion2") = Me.TxtMoneda19.Text
            Me.detGastoCompra.Rows(LineNumber - 1).Item("Importe") = Me.TxtMoneda21.Text
        End If
    End Function

    ''' <summary>
    ''' Grid style for the expenses table: Lin hidden with width 0; the codes and the second quote
    ''' are not given a column, so only the listed columns show.
    ''' </summary>
    Private Function MakeDataStyleGastoCompra()
        Dim ts01 As New DataGridTableStyle
        ts01.MappingName = "detGastoCompra"
        ts01.AlternatingBackColor = Color.LightGray

        Dim TextBoxColumn As DataGridColumnStyle
        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Lin"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Línea"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 0

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))

        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Gasto"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Gasto"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 50

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))

        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Moneda"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Moneda"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 60

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))

        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Cotizacion1"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Cotizacion"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 60

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))

        'TextBoxColumn1
        TextBoxColumn = New DataGridTextBoxColumn
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).MappingName = "Importe"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).HeaderText = "Importe"
        DirectCast(TextBoxColumn, DataGridTextBoxColumn).Width = 60

        ts01.GridColumnStyles.Add(DirectCast(TextBoxColumn, DataGridTextBoxColumn))


        ts01.SelectionBackColor = Color.PaleGreen
        Me.dgGastoCompra.ReadOnly = True
        ' Clearing before adding keeps exactly one style mapped to "detGastoCompra".
        Me.dgGastoCompra.TableStyles.Clear()
        Me.dgGastoCompra.TableStyles.Add(ts01)
    End Function

    ''' <summary>
    ''' Clears the expense inputs and labels, then loads the default currency and its quotes again,
    ''' so a new entry starts with those filled in.
    ''' </summary>
    Public Sub AgregarNuevoGasto()
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label41.Text = ""
        Label45.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda21.Text = ""

        MonedaPredeterminadaGasto() 'Predeterminada
        TextBox16.Focus()
    End Sub

    ''' <summary>
    ''' Validates the expense entry, blocks a repeated expense type when adding a new line, then
    ''' saves and refreshes the grid.
    ''' </summary>
    Public Sub AgregarGastoCompra()
        Dim decCotizacion As Decimal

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
        ElseIf Not Decimal.TryParse(TxtMoneda18.Text, decCotizacion) OrElse decCotizacion = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda18.Focus()
            Exit Sub
        End If
        If TxtMoneda19.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda19.Focus()
            Exit Sub
        ElseIf Not Decimal.TryParse(TxtMoneda19.Text, decCotizacion) OrElse decCotizacion = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda19.Focus()
            Exit Sub
        End If

        If TxtMoneda21.Text = "" Then
            Mensaje("Ingrese un Importe", WinPopup1)
            TxtMoneda21.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda21.Text) = 0 Then
            Mensaje("El Importe no puede ser 0", WinPopup1)
            TxtMoneda21.Focus()
            Exit Sub
        End If
        Dim tmNumRegistro As Integer

        'Validar - No puede ingresar 2 veces el mismo tipo de Gasto
        If Me.EstadoDetalle4 <> 2 Then 'Si es diferente estado Actualizar
            Dim i As Integer
            For i = 0 To Me.detGastoCompra.Rows.Count - 1
                ' The column lookup is case-insensitive, so "GASTO" finds the "Gasto" column; the
                ' check compares the visible expense text, not the code.
                If Me.detGastoCompra.Rows(i).Item("GASTO") = Me.TextBox16.Text Then
                    Mensaje("Este tipo de Gasto ya ha sido ingresado", WinPopup1)
                    ' On a duplicate the whole entry is discarded and the inputs are reset to the
                    ' defaults.
                    AgregarNuevoGasto()
                    Exit Sub
                End If
            Next
        End If

        MakeDataSetGastoCompra()
        MakeDataStyleGastoCompra()
        Me.dgGastoCompra.DataSource = Me.myDataSet2.Tables("detGastoCompra")
        tmNumRegistro = Me.detGastoCompra.Rows.Count - 1
        Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
        Me.dgGastoCompra.CurrentCell = mydatagrid
        AgregarNuevoGasto()
    End Sub
    ''' <summary>
    ''' Deletes the selected expense line after confirmation, numbers the remaining lines again,
    ''' refreshes the grid and resets the inputs. With Linea_4 = 0 it only refreshes and resets.
    ''' </summary>
    Private Sub EliminarGastoCompra()
        If Me.Linea_4 <> 0 Then

            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar este Gasto?"

            frm.ShowDialog()
            If frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                Dim numberRow As Integer
                Dim myDataSet5 As New DataSet
                numberRow = Me.Linea_4 - 1
                ' Cleared before deleting so no stale line number is left behind.
                Me.Linea_4 = 0
                Try
                    Me.detGastoCompra.Rows(numberRow).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                ' Renumbering keeps Lin equal to position + 1 for the Linea_4 - 1 lookups.
                Dim i As Integer
                For i = 0 To Me.detGastoCompra.Rows.Count - 1
                    Me.detGastoCompra.Rows(i).Item("Lin") = i + 1
                Next
                Me.EstadoDetalle4 = 0
            Else
                ' On No, only the grid highlight is removed.
                Dim X = dgGastoCompra.CurrentRowIndex
                dgGastoCompra.UnSelect(X)
            End If
            frm.Dispose()
        End If

        ' Rebinds with the cursor on the last row, or clears the style when no lines remain.
        If detGastoCompra.Rows.Count <> 0 Then
            dgGastoCompra.DataSource = myDataSet2.Tables("detGastoCompra")
            Dim tmNumRegistro As Integer = detGastoCompra.Rows.Count - 1
            Dim mydatagrid As New DataGridCell(tmNumRegistro, 0)
            dgGastoCompra.CurrentCell = mydatagrid
        Else
            dgGastoCompra.TableStyles.Clear()
            dgGastoCompra.DataSource = Nothing
        End If

        ' This reset runs on every path, so it also refills the default currency and quote.
        AgregarNuevoGasto()

    End Sub

    ''' <summary>
    ''' Copies the expense line at Linea_4 into the inputs, looks up the expense and currency
    ''' descriptions by their codes, and enters edit mode.
    ''' </summary>
    Private Sub CargarLineaGastoCompra()
        TextBox16.Tag = Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("CodGasto")
        TextBox16.Text = Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Gasto")
        Label41.Text = funcion.Descripcion_Tabla("DESGASTO", "GASTOCOMPRA", "CODGASTO", TextBox16.Tag, EmpCodigo)
        TextBox17.Tag = Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("CodMoneda")
        TextBox17.Text = Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Moneda")
        Label45.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox17.Tag, EmpCodigo)

        Dim cot1, cot2, importe As Decimal
        ' The stored quote and amount text is converted to Decimal here; text that does not
        ' convert throws, since nothing catches it in this method.
        cot1 = Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Cotizacion1")
        cot2 = Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Cotizacion2")
        importe = Me.detGastoCompra.Rows(Me.Linea_4 - 1).Item("Importe")

        ' Values go into the money boxes through TextoSQL, the same method MonedaCotizacionGasto
        ' uses.
        TxtMoneda18.TextoSQL(cot1)
        TxtMoneda19.TextoSQL(cot2)
        TxtMoneda21.TextoSQL(importe)

        TextBox16.Focus()
        ' Edit mode makes the next AgregarGastoCompra update this row and skip the duplicate-type
        ' check.
        Me.EstadoDetalle4 = 2
    End Sub

#End Region

End Class
End Namespace
