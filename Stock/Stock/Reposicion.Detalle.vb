' Maintains the detail lines of a stock replenishment (reposición) form in the detReposicion
' DataTable and shows them in the dgDetalle grid. The fields Linea and EstadoDetalle link the flow
' between methods. A grid click loads a row into the editor controls through CargarLinea, which
' sets EstadoDetalle to 2. agregarDetalle then validates the input and calls MakeDataSet, which
' either overwrites that row or appends a new one, recomputes the total, rebinds the grid and
' restores the current row. Deletions renumber the Lin column afterwards so it keeps matching the
' row positions that the other methods rely on.
Namespace Stock
Partial Public Class Reposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the editor controls into detReposicion, like MakeDataSet but without recording
    ''' LineaModificada. With EstadoDetalle = 2 it overwrites the 1-based line Linea, then resets
    ''' Linea and EstadoDetalle to 0 so the next save appends instead.
    ''' </summary>
    Private Sub MakeDataSet_VentaTransferencia()
        If EstadoDetalle = 2 Then
            'modificando desde el mismo detalle del grid
            detReposicion.Rows.Item(Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows.Item(Linea - 1).Item("Descripcion") = TextBox7.Text
            detReposicion.Rows.Item(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows.Item(Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows.Item(Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows.Item(Linea - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows.Item(Linea - 1).Item("CodProducto") = TextBox6.Tag
            detReposicion.Rows.Item(Linea - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows.Item(Linea - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows.Item(Linea - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows.Item(Linea - 1).Item("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows.Item(Linea - 1).Item("Existencia") = Existencia
            detReposicion.Rows.Item(Linea - 1).Item("Eliminar") = _Elim
            Linea = 0
            EstadoDetalle = 0
        Else
            ' A new row lands at index Rows.Count, so Lin is Count + 1 and the row is then
            ' addressed at nroLinea - 1. For example, with 3 rows the new row gets Lin 4 at index
            ' 3.
            Dim nroLinea As Integer
            nroLinea = detReposicion.Rows.Count + 1
            Dim fila As DataRow = detReposicion.NewRow
            fila("Lin") = nroLinea
            detReposicion.Rows.Add(fila)
            detReposicion.Rows.Item(nroLinea - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("Descripcion") = TextBox7.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("CodProducto") = TextBox6.Tag
            detReposicion.Rows.Item(nroLinea - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows.Item(nroLinea - 1).Item("Existencia") = Existencia
            detReposicion.Rows.Item(nroLinea - 1).Item("Eliminar") = _Elim
        End If
        ' Recomputed after every write so TxtMoneda6 always reflects the current Total column.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Writes the editor controls into detReposicion. With EstadoDetalle = 2 it updates the row
    ''' chosen by a grid click; otherwise it appends a row. It sets LineaModificada and
    ''' EstadoDetalleModificado so agregarDetalle knows which row to reselect afterwards.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            'modificando desde el mismo detalle del grid
            detReposicion.Rows.Item(Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows.Item(Linea - 1).Item("Descripcion") = TextBox7.Text
            detReposicion.Rows.Item(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows.Item(Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows.Item(Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows.Item(Linea - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows.Item(Linea - 1).Item("CodProducto") = TextBox6.Tag
            detReposicion.Rows.Item(Linea - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows.Item(Linea - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows.Item(Linea - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows.Item(Linea - 1).Item("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows.Item(Linea - 1).Item("Existencia") = Existencia
            detReposicion.Rows.Item(Linea - 1).Item("Eliminar") = _Elim
            'Guardo que linea fue modificada para no perder el foco en la linea luego de 
            'agregar el detalel
            LineaModificada = Linea
            ' Read by agregarDetalle after the grid is rebound: 2 means reselect LineaModificada
            ' instead of the last row.
            EstadoDetalleModificado = 2
            ' Resetting both fields ends edit mode, so the next agregarDetalle appends unless a
            ' row is clicked again.
            Linea = 0
            EstadoDetalle = 0
        Else
            'linea y estado detalle se inicilizaron a nuevo, en su iniciaion
            Dim Linea As Integer
            Linea = detReposicion.Rows.Count + 1
            Dim fila As DataRow = detReposicion.NewRow
            fila("Lin") = Linea
            detReposicion.Rows.Add(fila)
            detReposicion.Rows.Item(Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicion.Rows.Item(Linea - 1).Item("Descripcion") = TextBox7.Text
            detReposicion.Rows.Item(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicion.Rows.Item(Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicion.Rows.Item(Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicion.Rows.Item(Linea - 1).Item("Total") = TxtMoneda5.Text
            detReposicion.Rows.Item(Linea - 1).Item("CodProducto") = TextBox6.Tag
            detReposicion.Rows.Item(Linea - 1).Item("Lote") = TextBox36.Text
            detReposicion.Rows.Item(Linea - 1).Item("vencimiento") = Fecha3.Text
            detReposicion.Rows.Item(Linea - 1).Item("VentaDia") = TxtMoneda7.Text
            detReposicion.Rows.Item(Linea - 1).Item("Transferencias") = TxtMoneda10.Text
            detReposicion.Rows.Item(Linea - 1).Item("Existencia") = Existencia
            detReposicion.Rows.Item(Linea - 1).Item("Eliminar") = _Elim
            ' Zero tells agregarDetalle to move the cursor to the newly appended last row.
            LineaModificada = 0
            EstadoDetalleModificado = 0
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Builds the grid's column layout. The style's MappingName must equal the table name
    ''' "detReposicion" or the grid ignores the style. Column order here fixes the grid indexes used
    ''' elsewhere: Lin is column 0 and Eliminar is column 12.
    ''' </summary>
    Private Sub MakeDataStyle()
        'creo la formacion del dgrid
        Dim BoolCol As DataGridBoolColumn
        Dim TextCol As DataGridTextBoxColumn
        Dim ts As New DataGridTableStyle
        ts.MappingName = "detReposicion"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        TextCol = New DataGridTextBoxColumn
        BoolCol = New DataGridBoolColumn()
        With TextCol
            .MappingName = "Lin"
            .HeaderText = "Nº"
            .Width = 50
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Codigo"
            .HeaderText = "Producto"
            .Width = 100
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Descripcion"
            .HeaderText = ""
            ' Description absorbs whatever width the form has beyond the fixed columns; for
            ' example, a form 1270 pixels wide gives it 300.
            .Width = Me.Width - 970
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Vencimiento"
            .HeaderText = "Vencimiento"
            .Width = 75
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Lote"
            .HeaderText = "Lote"
            .Width = 70
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad."
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "CostoUltimo"
            .HeaderText = "Costo."
            .Width = 95
            .Alignment = HorizontalAlignment.Right
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "CostoPromedio"
            .HeaderText = "Costo Promedio."
            ' Width 0 keeps the average cost in the bound data but hides it from view.
            .Width = 0
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Total"
            .HeaderText = "Sub Total."
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "VentaDia"
            .HeaderText = "Ventas Dia"
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "TRANSFERENCIAS"
            .HeaderText = "Transferencias"
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        ts.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "Existencia"
            .HeaderText = "Exist."
            .Width = 70
            .Alignment = HorizontalAlignment.Right
        End With
        ts.GridColumnStyles.Add(TextCol)

        BoolCol = New DataGridBoolColumn()
        With BoolCol
            .MappingName = "Eliminar"
            .HeaderText = "Eliminar"
            .Width = 70
            .Alignment = HorizontalAlignment.Center
            ' The grid and this column are read-only; the check is toggled in code by
            ' dgDetalle_MouseUp instead of by direct editing.
            .ReadOnly = True
        End With
        ts.GridColumnStyles.Add(BoolCol)
        ts.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Existing styles are cleared first because a grid cannot hold two table styles with the
        ' same MappingName, and this method runs on every add.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)
    End Sub

    ''' <summary>
    ''' Prepares the editor for a fresh line by clearing the inputs and putting the cursor in the
    ''' product code box.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Loads the 1-based line Linea from detReposicion into the editor controls, so Linea must be
    ''' between 1 and Rows.Count. Numeric columns pass through CDec and CStr before TextoSQL formats
    ''' them for the currency boxes.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox6.Text = detReposicion.Rows.Item(Linea - 1).Item("Codigo")
        TextBox6.Tag = detReposicion.Rows.Item(Linea - 1).Item("CodProducto")
        TextBox7.Text = detReposicion.Rows.Item(Linea - 1).Item("Descripcion")
        TextBox36.Text = detReposicion.Rows.Item(Linea - 1).Item("LOTE")
        Fecha3.Text = detReposicion.Rows.Item(Linea - 1).Item("VENCIMIENTO")
        Dim _canti, _ult, _Subt, _Prom, _VtaDia, _Transf As Decimal
        _canti = CDec(detReposicion.Rows.Item(Linea - 1).Item("Cantidad"))
        _ult = CDec(detReposicion.Rows.Item(Linea - 1).Item("CostoUltimo"))
        _Prom = CDec(detReposicion.Rows.Item(Linea - 1).Item("CostoPromedio"))
        _Subt = CDec(detReposicion.Rows.Item(Linea - 1).Item("Total"))
        _VtaDia = CDec(detReposicion.Rows.Item(Linea - 1).Item("VentaDia"))
        _Transf = CDec(detReposicion.Rows.Item(Linea - 1).Item("Transferencias"))
        TxtMoneda3.TextoSQL(CStr(_canti))
        TxtMoneda4.TextoSQL(CStr(_ult))
        TxtMoneda5.TextoSQL(CStr(_Subt))
        TxtMoneda8.TextoSQL(CStr(_Prom))
        TxtMoneda7.TextoSQL(CStr(_VtaDia))
        TxtMoneda10.TextoSQL(CStr(_Transf))
        Call CargarExistencia()
        MakeTotales()
        TextBox6.Focus()
        ' Set last, so that the next MakeDataSet overwrites this row instead of appending one.
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the editor before saving. A product code is required, and both quantity and cost
    ''' must be numeric and non-zero. On failure it shows a popup, focuses the bad field and sets
    ''' txtFocus to "nolimpia" so txtFocus_GotFocus keeps the editor contents.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda4.Text) Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        ' The order matters: save the row, rebuild the style, clear the editor, and only then
        ' rebind and position the grid.
        MakeDataSet()
        MakeDataStyle()
        LimpiarDetalle()
        Dim nroLinea As Integer
        Dim celda As DataGridCell
        Dim Cell As DataGridCell
        If detReposicion.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detReposicion
            If EstadoDetalleModificado = 0 Then
                nroLinea = detReposicion.Rows.Count - 1
                celda = New DataGridCell(nroLinea, 0)
                dgDetalle.CurrentCell = celda
            Else
                nroLinea = LineaModificada
                celda = New DataGridCell(nroLinea - 1, 0)
                dgDetalle.CurrentCell = celda
                dgDetalle.Select(nroLinea - 1)
                Cell = New DataGridCell(LineaModificada - 1, 0)
                dgDetalle.CurrentCell = Cell
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the line loaded by the last grid click. Linea = 0 means no line is selected, and
    ''' then only the grid rebinding runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "REPOSICION") = MsgBoxResult.Yes Then
                Dim dsestados As New DataSet
                Dim nroLinea As Integer
                ' Linea is cleared before deleting so no later call treats the removed line as
                ' still selected.
                nroLinea = Linea - 1
                Linea = 0
                Try
                    detReposicion.Rows(nroLinea).Delete()
                Catch e As Exception
                    ' A failed delete is reported as a missing selection, and the renumbering
                    ' below still runs.
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                ' Renumbers Lin from 1 in row order so that line numbers keep matching row
                ' positions, which CargarLinea and the click handler depend on.
                For nroLinea = 0 To detReposicion.Rows.Count - 1
                    detReposicion.Rows.Item(nroLinea).Item("Lin") = nroLinea + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' When the user declines, only the grid highlight is removed and the row stays.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            LimpiarDetalle()
        End If
        ' An empty table unbinds the grid and drops its style; otherwise the cursor goes to the
        ' last row.
        If detReposicion.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detReposicion
            Dim ultimaLinea As Integer
            Dim Cell As DataGridCell
            ultimaLinea = detReposicion.Rows.Count - 1
            Cell = New DataGridCell(ultimaLinea, 0)
            dgDetalle.CurrentCell = Cell
        End If
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' Deletes every row whose marker at column position 13 is True, the value dgDetalle_MouseUp
    ''' toggles alongside the grid's Eliminar check. Errors on single rows are collected into one
    ''' message instead of stopping the loop.
    ''' </summary>
    Private Sub EliminarDetalle_Reposicion()
        If MsgBox("¿Desea eliminar los detalles seleccionados?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "REPOSICION") = MsgBoxResult.Yes Then
            Dim dsestados As New DataSet
            Dim nroLinea As Integer
            Dim ac As String
            Dim fallo As Boolean = False
            ' The loop walks from the last row to the first, so removing a row never shifts the
            ' index of a row still to be visited.
            For nroLinea = detReposicion.Rows.Count - 1 To 0 Step -1
                Try
                    ' Rows whose marker was never set hold DBNull and are skipped instead of being
                    ' compared.
                    If IsDBNull(detReposicion.Rows(nroLinea).Item(13)) Then Continue For
                    ac = detReposicion.Rows(nroLinea).Item(13)
                    If detReposicion.Rows(nroLinea).Item(13) = True Then
                        detReposicion.Rows(nroLinea).Delete()
                    End If
                Catch e As Exception
                    fallo = True
                End Try
            Next
            If fallo Then
                Mensaje("No se pudieron eliminar todos los detalles seleccionados", WinPopup1)
            End If
            ' Renumbers Lin as 1..Count again after the batch removal.
            For nroLinea = 0 To detReposicion.Rows.Count - 1
                detReposicion.Rows(nroLinea).Item("Lin") = nroLinea + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
        Else
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox6.Focus()
        End If
        LimpiarDetalle()
        If detReposicion.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detReposicion
            Dim ultimaLinea As Integer
            Dim Cell As DataGridCell
            ultimaLinea = detReposicion.Rows.Count - 1
            Cell = New DataGridCell(ultimaLinea, 0)
            dgDetalle.CurrentCell = Cell
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Reacts to a left click on the grid while saving is enabled. Column 0 of the clicked row
    ''' gives the 1-based line number stored in Linea. A click on column 12 toggles the delete check
    ''' in both the grid and the table; any other column selects the row and loads it for editing.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' When saving is disabled, or on a right click, focus moves to cmdNuevo and the grid is
        ' left untouched.
        If cmdGrabar.Enabled = False Or e.Button = Windows.Forms.MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grilla As DataGrid
            grilla = DirectCast(sender, DataGrid)
            Dim hit As DataGrid.HitTestInfo
            hit = grilla.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hit.Row, 0)
            If hit.Column = 12 Then
                If dgDetalle.Item(hit.Row, 12) = True Then
                    dgDetalle.Item(hit.Row, 12) = False
                    ' The grid cell and the table column are set together so
                    ' EliminarDetalle_Reposicion sees the same mark that is shown.
                    detReposicion.Rows(hit.Row).Item(13) = False
                Else
                    dgDetalle.Item(hit.Row, 12) = True
                    detReposicion.Rows(hit.Row).Item(13) = True
                End If
            Else
                dgDetalle.Select(hit.Row)
                Call CargarLinea()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling sends focus back to the product code box while saving is enabled, and to cmdNuevo
    ''' otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums the Total column over all rows into TxtMoneda6; an empty table gives 0. For example,
    ''' totals of 10.50 and 4.50 give 15.00.
    ''' </summary>
    Private Sub MakeTotales()
        Dim i As Integer
        Dim temVal As Decimal
        Dim total As Decimal = 0
        For i = 1 To detReposicion.Rows.Count
            temVal = detReposicion.Rows.Item(i - 1).Item("Total")
            total = total + temVal
        Next
        TxtMoneda6.Text = total
        ' The assigned text is passed back through TextoSQL so the box shows it in its own format.
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
    End Sub

    ''' <summary>
    ''' txtFocus acts as a command signal. "linea" triggers a save; "agregarNuevoDetalle()" clears
    ''' the editor; "nolimpia" means validation failed and the input must be kept.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' Set before the call so that a successful save falls through to the next check and
            ' clears the editor. A failed save overwrites it with "nolimpia" and exits here.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox6.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F9 opens the product search over active products with stock above zero. It passes the joined
    ''' tables, the display and key columns, and the extra labelled columns for drug name,
    ''' laboratory and existence.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_Tabla_Vital("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN PRODUCTOSUCURSAL PS  ON PS.CODPRODUCTO = P.CODPRODUCTO " & _
            "INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " & _
            "LEFT OUTER JOIN LABORATORIO PV ON PV.CODLABORATORIO = P.CODLABORATORIO ", "P.DESPRODUCTO", "P.CODPRODUCTO", _
            "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND PS.CANTIDAD > 0 AND P.CODEMPRESA = ", "", "", _
            "DESCRIPCION", "Nombre Droga", "RTRIM(PV.DESLABORATORIO)", "Laboratorio", "CAST(PS.CANTIDAD AS INTEGER)", "Exist.", "CC" + TextBox9.Text, "", "")
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move between the expiry date and the quantity box, so the lot field works as one
    ''' stop in a keyboard chain.
    ''' </summary>
    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim caracter As Short = CShort(Asc(e.KeyChar))
        If caracter = 13 Then TxtMoneda3.Focus()
        ' A character code of 0 is swallowed; Enter (13) moves on to the quantity box like Down
        ' does.
        If caracter = 0 Then e.Handled = True 'anula el evento/caracter
    End Sub

End Class
End Namespace
