' Supports a stock replenishment form that shows suggested order lines in two grids, a
' positive-line grid and a per-branch grid, and keeps a separate negative-line table. Validating
' the stock-cap box builds a sales filter and, once the user confirms, runs the positive, negative
' and per-branch loaders in that order. A selected positive line is copied into edit controls, and
' the save routine writes those controls back as a line of the negative table. Two form fields
' link the load and save routines: Linea holds the 1-based selected line, and EstadoDetalle is 2
' while an existing line is being edited and 0 otherwise. Each grid style is matched to its
' DataTable by name, and running the total routines after every change keeps the currency boxes in
' step with the rows.
Imports Reportes
Imports Stock.BD.DETALLEPEDIDO
Imports Stock.BD.pedido
Imports Stock.BD.Cotizaciones
Imports CrystalDecisions.CrystalReports.Engine
Imports Stock.BD.DetCotizaciones
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Builds the column layout for the per-branch grid, adding 15 columns in the order they appear
    ''' on screen, from the line number through the Transferible column.
    ''' </summary>
    Private Sub MakeDataStyleDetSucursal()
        Dim ts1Pedeido As New DataGridTableStyle
        ' The style only takes effect when the bound DataTable's TableName is exactly this string;
        ' any other name leaves the grid with its default columns.
        ts1Pedeido.MappingName = "detReposicionDetSucursal"
        ts1Pedeido.AlternatingBackColor = Color.LightGray
        ts1Pedeido.AllowSorting = False
        Dim textCol As DataGridTextBoxColumn
        Dim BoolCol As DataGridBoolColumn
        textCol = New DataGridTextBoxColumn
        BoolCol = New DataGridBoolColumn
        textCol.MappingName = "Lin"
        textCol.HeaderText = "Nº"
        textCol.Width = 40
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "Codigo"
        textCol.HeaderText = "Codigo"
        textCol.Width = 90
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "Descripcion"
        textCol.HeaderText = "Producto"
        textCol.Width = 200
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "Cantidad"
        textCol.HeaderText = "Cant. Ped."
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "VentaTotal"
        textCol.HeaderText = "Cant. Vendida"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "NumSucursal"
        textCol.HeaderText = "Sucursal"
        textCol.Width = 100
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "DesSucursal"
        textCol.HeaderText = "Des. Sucursal"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "PromVenta"
        textCol.HeaderText = "Prom. Venta"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "StockCadena"
        textCol.HeaderText = "Stk. Cadena"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "StockDias"
        textCol.HeaderText = "Stk. Dias"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "CostoUltimo"
        textCol.HeaderText = "Costo Ult."
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "CostoPromedio"
        textCol.HeaderText = "Costo Prom."
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "TotalPedido"
        textCol.HeaderText = "Sub.Total"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        ' DataGridBoolColumn draws a check box, so the bound Eliminar column is expected to hold
        ' Boolean values; the whole grid is set read-only just below, so the box is display-only
        ' here.
        BoolCol = New DataGridBoolColumn
        BoolCol.MappingName = "Eliminar"
        BoolCol.HeaderText = "Eliminar"
        BoolCol.Width = 70
        BoolCol.Alignment = HorizontalAlignment.Center
        BoolCol.ReadOnly = True
        ts1Pedeido.GridColumnStyles.Add(BoolCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "Transferible"
        textCol.HeaderText = "Transferible"
        textCol.Width = 75
        ts1Pedeido.GridColumnStyles.Add(textCol)


        ts1Pedeido.SelectionBackColor = Color.PaleGreen
        dgDetSucursal.ReadOnly = True

        ' Clearing first lets this method run more than once, because the collection refuses a
        ' second style with the same MappingName.
        dgDetSucursal.TableStyles.Clear()
        dgDetSucursal.TableStyles.Add(ts1Pedeido)
    End Sub
    ''' <summary>
    ''' Builds the layout for the positive-line grid, a subset of the per-branch layout with no
    ''' branch, delete-flag or transferable columns.
    ''' </summary>
    Private Sub MakeDataStylePositivo()
        Dim ts1Pedeido As New DataGridTableStyle
        ts1Pedeido.MappingName = "detReposicionPos"
        ts1Pedeido.AlternatingBackColor = Color.LightGray
        ts1Pedeido.AllowSorting = False
        Dim textCol As DataGridTextBoxColumn
        Dim BoolCol As DataGridBoolColumn
        textCol = New DataGridTextBoxColumn
        BoolCol = New DataGridBoolColumn
        textCol.MappingName = "Lin"
        textCol.HeaderText = "Nº"
        textCol.Width = 40
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "Codigo"
        textCol.HeaderText = "Codigo"
        textCol.Width = 90
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "Descripcion"
        textCol.HeaderText = "Producto"
        textCol.Width = 200
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "Cantidad"
        textCol.HeaderText = "Cant. Ped."
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "VentaTotal"
        textCol.HeaderText = "Cant. Vendida"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "PromVenta"
        textCol.HeaderText = "Prom. Venta"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)

        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "StockCadena"
        textCol.HeaderText = "Stk. Cadena"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "StockDias"
        textCol.HeaderText = "Stk. Dias"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "CostoUltimo"
        textCol.HeaderText = "Costo Ult."
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "CostoPromedio"
        textCol.HeaderText = "Costo Promed."
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)
        textCol = New DataGridTextBoxColumn
        textCol.MappingName = "TotalPedido"
        textCol.HeaderText = "Sub Total"
        textCol.Width = 70
        ts1Pedeido.GridColumnStyles.Add(textCol)


        ts1Pedeido.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Same clear-then-add order as the per-branch grid, so the method can be called again
        ' after the grid's styles were removed.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1Pedeido)

    End Sub

    ''' <summary>
    ''' Adds up the TotalPedido cell of every positive line; each cell is converted implicitly to
    ''' Decimal, so rows holding "100.50" and "20" give 120.50, while a DBNull or non-numeric cell
    ''' throws.
    ''' </summary>
    Private Sub MakeTotalesPositivo()

        Dim SubTotal As New Decimal
        Dim Total As New Decimal
        Dim i As Integer
        For i = 1 To detReposicionPos.Rows.Count
            SubTotal = detReposicionPos.Rows(i - 1).Item("TotalPedido")
            Total = Total + SubTotal
        Next
        ' The Decimal sum is stored as text and then passed back through TextoSQL on the same
        ' control.
        TxtMoneda6.Text = Total
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
    End Sub

    ''' <summary>
    ''' Copies the positive line at Linea (1-based, so row Linea - 1) into the edit controls, shows
    ''' the current grand total and puts the form in edit mode.
    ''' </summary>
    Private Sub CargarLineaPositivo()

        TextBox6.Text = detReposicionPos.Rows(Linea - 1).Item("Codigo")
        TextBox6.Tag = detReposicionPos.Rows(Linea - 1).Item("CodProducto")
        TextBox7.Text = detReposicionPos.Rows(Linea - 1).Item("Descripcion")
        TextBox14.Text = detReposicionPos.Rows(Linea - 1).Item("ManejaVenc")
        Dim MCantidad As New Decimal
        Dim MCostoUltimo As New Decimal
        Dim MCostoPromedio As New Decimal
        Dim StockDias As New Decimal
        Dim StockCadena As New Decimal
        Dim MStockCadena As New Decimal
        Dim VentaTotal As New Decimal
        Dim PromVenta As New Decimal
        Dim MStockDias As New Decimal
        ' Each cell converts implicitly to Decimal here, so an empty or DBNull value in any of
        ' these columns throws before any control is filled.
        MCantidad = detReposicionPos.Rows(Linea - 1).Item("Cantidad")
        VentaTotal = detReposicionPos.Rows(Linea - 1).Item("VentaTotal")
        PromVenta = detReposicionPos.Rows(Linea - 1).Item("PromVenta")
        StockCadena = detReposicionPos.Rows(Linea - 1).Item("StockCadena")
        StockDias = detReposicionPos.Rows(Linea - 1).Item("StockDias")
        MCostoUltimo = detReposicionPos.Rows(Linea - 1).Item("CostoUltimo")
        MCostoPromedio = detReposicionPos.Rows(Linea - 1).Item("CostoPromedio")
        MStockCadena = detReposicionPos.Rows(Linea - 1).Item("StockCadena")
        MStockDias = detReposicionPos.Rows(Linea - 1).Item("StockDias")

        TxtMoneda13.TextoSQL(MStockCadena)
        TxtMoneda4.TextoSQL(MCostoUltimo)
        TxtMoneda8.TextoSQL(MCostoPromedio)
        TxtMoneda3.TextoSQL(MCantidad)
        TxtMoneda7.TextoSQL(VentaTotal)
        TxtMoneda9.TextoSQL(StockCadena)
        TxtMoneda10.TextoSQL(PromVenta)

        TxtMoneda11.TextoSQL(StockDias)
        TxtMoneda13.TextoSQL(MStockCadena)

        MakeTotalesPositivo()
        TextBox6.Focus()
        ' EstadoDetalle = 2 tells the next save to overwrite row Linea - 1 instead of appending a
        ' new line.
        EstadoDetalle = 2

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the stock-cap box: it checks that a value was typed, then, if
    ''' Validaciones passes and the user confirms, regenerates all three tables.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length = 0 Then
            Principal.Mensaje("Debe Ingresar Stock Tope")
            TextBox11.Focus()
            Exit Sub
        End If
        ' CInt throws on text that is not numeric, so only digits reach the positive-value check.
        If CInt(TextBox11.Text.Trim) <= 0 Then
            Principal.Mensaje("Debe ser mayor a 0")
            TextBox11.Focus()
        End If
        ' condicionesVentas is an SQL fragment for the sales queries; single quotes are doubled so
        ' a tag such as A'B becomes the literal 'A''B'.
        If Validaciones() = True Then
            If CheckBox1.Checked = False Then
                ' With the check box cleared the filter is by supplier code; when it is checked
                ' the same tag is matched against the laboratory code.
                condicionesVentas = "AND PV.CODPROVEEDOR = '" & Replace(CStr(TextBox13.Tag), "'", "''") & "'"
            Else
                condicionesVentas = "AND LA.CODLABORATORIO = '" & Replace(CStr(TextBox13.Tag), "'", "''") & "'"
            End If
            Dim res As Integer
            res = MsgBox("¿Desea generar la reposicion de este periodo?", MsgBoxStyle.OkCancel, "Reposicion")
            If res = MsgBoxResult.Ok Then
                ' The three loaders run one after another only when the user presses OK.
                CargarReposicionPositivo()
                CargarReposicionNegativo()
                CargarReposicionDetSucursal()
            End If
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, deletes every positive line whose delete flag is True, numbers the rest
    ''' again from 1 and refreshes the total and the grid.
    ''' </summary>
    Private Sub EliminarDetallePositivo()
        Dim Linea As Integer
        Dim Row As DataRow
        Dim Eliminar As String
        Dim er As Exception
        Dim res As Integer
        Dim currCell As DataGridCell
        res = MsgBox("¿Desea eliminar los detalles seleccionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "REPOSICION")
        If res = MsgBoxResult.Yes Then
            Dim dst As New DataSet
            ' Walking from the last row to the first keeps the indexes of rows not yet visited
            ' unchanged when a row is deleted; scanning forward would skip the row that slides
            ' into the deleted slot.
            For Linea = detReposicionPos.Rows.Count - 1 To 0 Step -1
                Try
                    ' The flag is read by ordinal 11 rather than by name, so it depends on the
                    ' column order the table was built with.
                    Eliminar = detReposicionPos.Rows(Linea).Item(11)
                    ' Any exception here, such as a DBNull flag, is swallowed and skips only this
                    ' row, so the scan goes on with the rows at lower indexes.
                    If detReposicionPos.Rows(Linea).Item(11) = True Then
                        detReposicionPos.Rows(Linea).Delete()
                    End If
                Catch er
                End Try
            Next
            For Linea = 0 To detReposicionPos.Rows.Count - 1
                detReposicionPos.Rows(Linea).Item("Lin") = Linea + 1
            Next
            ' Resetting to 0 keeps a later save from overwriting a row through the old line
            ' number.
            EstadoDetalle = 0
            MakeTotalesPositivo()
        Else
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox6.Focus()
        End If
        ' The edit controls are cleared whether or not anything was deleted.
        LimpiarDetalle()

        ' When lines remain, the grid is bound again and the cursor is moved to the first column
        ' of the last row.
        If detReposicionPos.Rows.Count <> 0 Then
            dgDetalle.DataSource = detReposicionPos
            Dim line As New Integer
            line = detReposicionPos.Rows.Count - 1
            currCell = New DataGridCell(line, 0)
            dgDetalle.CurrentCell = currCell
        Else
            ' Once its styles are removed, the grid needs MakeDataStylePositivo to run again
            ' before the table is shown with its custom columns.
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Creates the empty negative-line table; the Add order below fixes the ordinals (Lin 0,
    ''' Descripcion 1, CodProducto 2, Codigo 3, ... TotalPedido 10, Eliminar 11, StockDias 12,
    ''' ManejaVenc 13), not the Dim order above.
    ''' </summary>
    Private Sub MakeTableNegativo()

        detReposicionNeg = New DataTable("detReposicionNeg")
        Dim IdCol As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim CodigoProdCol As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim CodProductoCol As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim DescripcionCol As DataColumn = New DataColumn("Descripcion", GetType(String))
        ' Amounts and quantities are kept as String columns; the total routine converts
        ' TotalPedido back to Decimal when it sums it.
        Dim DescripcionCol4 As DataColumn = New DataColumn("CostoUltimo", GetType(String))
        Dim DescripcionCol5 As DataColumn = New DataColumn("CostoPromedio", GetType(String))
        Dim DescripcionCol6 As DataColumn = New DataColumn("VentaTotal", GetType(String))
        Dim DescripcionCol7 As DataColumn = New DataColumn("StockCadena", GetType(String))
        Dim DescripcionCol8 As DataColumn = New DataColumn("PromVenta", GetType(String))
        Dim DescripcionCol2 As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim DescripcionCol10 As DataColumn = New DataColumn("TotalPedido", GetType(String))
        Dim ElimCol As DataColumn = New DataColumn("Eliminar", GetType(Boolean))
        Dim DescripcionColDias As DataColumn = New DataColumn("StockDias", GetType(String))
        Dim DescripcionColManejaVenc As DataColumn = New DataColumn("ManejaVenc", GetType(String))
        detReposicionNeg.Columns.Add(IdCol)
        detReposicionNeg.Columns.Add(DescripcionCol)
        detReposicionNeg.Columns.Add(CodProductoCol)
        detReposicionNeg.Columns.Add(CodigoProdCol)
        detReposicionNeg.Columns.Add(DescripcionCol4)
        detReposicionNeg.Columns.Add(DescripcionCol5)
        detReposicionNeg.Columns.Add(DescripcionCol6)
        detReposicionNeg.Columns.Add(DescripcionCol7)
        detReposicionNeg.Columns.Add(DescripcionCol8)
        detReposicionNeg.Columns.Add(DescripcionCol2)
        detReposicionNeg.Columns.Add(DescripcionCol10)
        detReposicionNeg.Columns.Add(ElimCol)
        detReposicionNeg.Columns.Add(DescripcionColDias)
        detReposicionNeg.Columns.Add(DescripcionColManejaVenc)
    End Sub
    ''' <summary>
    ''' Saves the edit controls into the negative table, overwriting row Linea - 1 when
    ''' EstadoDetalle is 2 and appending a new line otherwise, then recomputes the total.
    ''' </summary>
    Private Sub MakeDataSetNegativo()
        Dim Autoincremento As Integer
        If EstadoDetalle = 2 Then
            detReposicionNeg.Rows(Linea - 1).Item("CodProducto") = TextBox6.Tag
            detReposicionNeg.Rows(Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicionNeg.Rows(Linea - 1).Item("Descripcion") = TextBox7.Text
            detReposicionNeg.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicionNeg.Rows(Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicionNeg.Rows(Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicionNeg.Rows(Linea - 1).Item("VentaTotal") = TxtMoneda7.Text
            ' StockCadena comes from the Existencia field, StockDias from _stockDias and Eliminar
            ' from _Elim, not from the edit boxes; they hold whatever values were last stored
            ' there.
            detReposicionNeg.Rows(Linea - 1).Item("StockCadena") = Existencia
            detReposicionNeg.Rows(Linea - 1).Item("PromVenta") = TxtMoneda10.Text
            detReposicionNeg.Rows(Linea - 1).Item("TotalPedido") = TxtMoneda5.Text
            detReposicionNeg.Rows(Linea - 1).Item("Eliminar") = _Elim
            detReposicionNeg.Rows(Linea - 1).Item("StockDias") = _stockDias
            detReposicionNeg.Rows(Linea - 1).Item("ManejaVenc") = TextBox14.Text
            ' The edited line number is kept in LineaModificada, and Linea and EstadoDetalle go
            ' back to 0 so the next save appends.
            LineaModificada = Linea
            EstadoDetalleModificado = 2
            Linea = 0
            EstadoDetalle = 0
        Else
            ' The new line number is the row count plus one; with three rows the line gets Lin 4.
            Autoincremento = detReposicionNeg.Rows.Count + 1
            Dim Row As DataRow
            Row = detReposicionNeg.NewRow
            Row.Item("Lin") = Autoincremento
            detReposicionNeg.Rows.Add(Row)
            ' Rows.Add appends at the end, so index Autoincremento - 1 (3 in the example above) is
            ' the row just added.
            detReposicionNeg.Rows(Autoincremento - 1).Item("Codigo") = TextBox6.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("CodProducto") = TextBox6.Tag
            detReposicionNeg.Rows(Autoincremento - 1).Item("Descripcion") = TextBox7.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("VentaTotal") = TxtMoneda7.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("StockCadena") = Existencia
            detReposicionNeg.Rows(Autoincremento - 1).Item("PromVenta") = TxtMoneda10.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("TotalPedido") = TxtMoneda5.Text
            detReposicionNeg.Rows(Autoincremento - 1).Item("Eliminar") = _Elim
            detReposicionNeg.Rows(Autoincremento - 1).Item("StockDias") = _stockDias
            detReposicionNeg.Rows(Autoincremento - 1).Item("ManejaVenc") = TextBox14.Text
            ' An appended line is not an edit, so both markers of the last modified line are set
            ' to 0.
            LineaModificada = 0
            EstadoDetalleModificado = 0
        End If
        ' The grand total is recomputed after every save, whether the line was appended or
        ' overwritten.
        MakeTotalesNegativo()
    End Sub
    ''' <summary>
    ''' Same summing rule as the positive total, applied to the negative table; the result goes to
    ''' TxtMoneda12.
    ''' </summary>
    Private Sub MakeTotalesNegativo()
        Dim SubTotal As New Decimal
        Dim Total As New Decimal
        Dim i As Integer
        For i = 1 To detReposicionNeg.Rows.Count
            SubTotal = detReposicionNeg.Rows(i - 1).Item("TotalPedido")
            Total = Total + SubTotal
        Next
        TxtMoneda12.Text = Total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub
End Class
End Namespace
