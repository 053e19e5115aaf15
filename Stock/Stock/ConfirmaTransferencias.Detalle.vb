' Manages the detail lines of a stock transfer. Values typed into the entry controls are written
' into the detTransferencias table, shown in dgDetalle through a custom table style, and summed
' into a running total. Linea and EstadoDetalle are shared state. Clicking a grid row stores that
' row's number in Linea, and CargarLinea loads the row and sets EstadoDetalle to 2, so the next
' MakeDataSet overwrites that row instead of appending one. agregarDetalle validates product,
' quantity and cost before running MakeDataSet, MakeDataStyle and LimpiarDetalle in that order.
' Deletion renumbers the Lin column so that each line number still matches its table index.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class ConfirmaTransferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the entry controls into detTransferencias. Edit mode (EstadoDetalle = 2) overwrites
    ''' the row at index Linea - 1, which relies on Lin equalling position + 1; any other state
    ''' appends a row. Both branches finish by recomputing the total.
    ''' </summary>
    Private Sub MakeDataSet()

        If EstadoDetalle = 2 Then
            detTransferencias.Rows(Linea - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Linea - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Linea - 1)("CostoPromedio") = TxtMoneda8.Text


            detTransferencias.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            ' The internal product code is kept in the Tag of the code box, while its Text holds
            ' the displayed code.
            detTransferencias.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(Linea - 1)("Lote") = TextBox36.Text
            detTransferencias.Rows(Linea - 1)("vencimiento") = Fecha3.Text
            ' Resetting Linea and EstadoDetalle here makes the next entry a new row unless another
            ' row is loaded for editing.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Fila As Integer
            Dim NewRow As DataRow

            ' The count is read before Add, so Fila is the new row's number and Fila - 1 its
            ' index. For example, with 3 rows the new row gets Lin 4 at index 3.
            Fila = detTransferencias.Rows.Count + 1
            'agregar un registro al dataset
            NewRow = detTransferencias.NewRow()

            NewRow("Lin") = Fila
            detTransferencias.Rows.Add(NewRow)

            detTransferencias.Rows(Fila - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Fila - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Fila - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Fila - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Fila - 1)("CostoPromedio") = TxtMoneda8.Text

            detTransferencias.Rows(Fila - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(Fila - 1)("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(Fila - 1)("Lote") = TextBox36.Text
            detTransferencias.Rows(Fila - 1)("vencimiento") = Fecha3.Text
        End If
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Builds the grid layout for detTransferencias. The grid applies a style only when its
    ''' MappingName equals the table's name.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim TableStyle = New DataGridTableStyle
        TableStyle.MappingName = "detTransferencias"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim Column As DataGridTextBoxColumn =
       New DataGridTextBoxColumn
        Column.MappingName = "Lin"
        Column.HeaderText = "Nº"
        Column.Width = 50
        TableStyle.GridColumnStyles.Add(Column)



        Column = New DataGridTextBoxColumn
        Column.MappingName = "Codigo"
        Column.HeaderText = "Producto"
        Column.Width = 100
        TableStyle.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Descripcion"
        Column.HeaderText = ""
        ' The description column takes whatever width the form has left, so a 1200-pixel form
        ' gives it 280 pixels.
        Column.Width = Me.Width - 920
        TableStyle.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Vencimiento"
        Column.HeaderText = "Vencimiento"
        Column.Width = 75
        TableStyle.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Lote"
        Column.HeaderText = "Lote"
        Column.Width = 70
        TableStyle.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Cantidad"
        Column.HeaderText = "Cantidad."
        Column.Width = 70
        Column.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "CostoUltimo"
        Column.HeaderText = "Costo."
        Column.Width = 95
        Column.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "CostoPromedio"
        Column.HeaderText = "Costo Promedio."
        ' A width of 0 hides the average cost on screen, although the column stays in the table
        ' and is still loaded and saved.
        Column.Width = 0
        TableStyle.GridColumnStyles.Add(Column)

        Column = New DataGridTextBoxColumn
        Column.MappingName = "Total"
        Column.HeaderText = "Sub Total."
        Column.Width = 100
        Column.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(Column)

        TableStyle.SelectionBackColor = Color.PaleGreen

        ' The grid cannot be edited directly. Changes go through the entry controls, which are
        ' filled by a click in dgDetalle_MouseUp.
        dgDetalle.ReadOnly = True
        ' Clearing first stops repeated calls from stacking styles with the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' Reverses MakeDataSet: it copies the row at Linea - 1 back into the entry controls. It sets
    ''' EstadoDetalle to 2 last, so the next save replaces this row. Column lookups by name ignore
    ''' case, which is why "LOTE" finds "Lote".
    ''' </summary>
    Private Sub CargarLinea()
        Dim Cantidad As Decimal
        Dim costo As Decimal
        Dim CostoPromedio As Decimal
        Dim SubTotal As Decimal

        TextBox6.Text = detTransferencias.Rows(Linea - 1)("Codigo")
        TextBox6.Tag = detTransferencias.Rows(Linea - 1)("CodProducto")

        TextBox7.Text = detTransferencias.Rows(Linea - 1)("Descripcion")
        TextBox36.Text = detTransferencias.Rows(Linea - 1)("LOTE")
        Fecha3.Text = detTransferencias.Rows(Linea - 1)("VENCIMIENTO")
        Cantidad = detTransferencias.Rows(Linea - 1)("Cantidad")
        costo = detTransferencias.Rows(Linea - 1)("CostoUltimo")
        CostoPromedio = detTransferencias.Rows(Linea - 1)("CostoPromedio")
        SubTotal = detTransferencias.Rows(Linea - 1)("Total")
        ' Amounts are passed as Decimal through TextoSQL rather than assigned to Text.
        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda4.TextoSQL(costo)
        TxtMoneda5.TextoSQL(SubTotal)
        TxtMoneda8.TextoSQL(CostoPromedio)
        MakeTotales()
        TextBox6.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks the entry in order, and the first failing check shows a message and focuses the
    ''' faulty field. The later checks set txtFocus to "nolimpia" so that txtFocus_GotFocus stops
    ''' without clearing the entry. A quantity of "0" passes IsNumeric but is caught by the CDec
    ''' test.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox6.Focus()
        ElseIf Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        ElseIf CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        ElseIf Not IsNumeric(TxtMoneda4.Text) Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
        ElseIf CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
        Else
            ' The order matters: the row is saved before the controls are cleared, and the style
            ' is rebuilt before the grid is rebound.
            MakeDataSet()
            MakeDataStyle()
            LimpiarDetalle()

            If detTransferencias.Rows.Count <= 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing

            Else
                dgDetalle.DataSource = detTransferencias
                Dim Col, Fila As Integer
                ' Moving to the last row, column 0, keeps the newest line in view.
                Fila = detTransferencias.Rows.Count - 1
                Col = 0
                Dim CurCell = New DataGridCell(Fila, Col)
                dgDetalle.CurrentCell = CurCell
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected line after confirmation, and only when a row is selected (Linea not 0).
    ''' Linea is cleared before the delete, so a failed delete still leaves no row loaded.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim index As Integer
        Dim W As Integer

        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transferencia") = MsgBoxResult.Yes Then
                Dim DS As New DataSet
                index = Linea - 1
                Linea = 0
                Try

                    detTransferencias.Rows(index).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For W = 0 To detTransferencias.Rows.Count - 1

                    detTransferencias.Rows(W)("Lin") = W + 1
                Next
                EstadoDetalle = 0
                MakeTotales()

            Else
                ' On "No", the selection is dropped and the line is left as it is.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            LimpiarDetalle()
        End If

        ' Rebinding refreshes the grid. An empty table is unbound so that no blank grid remains.
        If detTransferencias.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detTransferencias
            Dim Col, Fila As Integer
            Fila = detTransferencias.Rows.Count - 1
            Col = 0
            Dim CurCell = New DataGridCell(Fila, Col)
            dgDetalle.CurrentCell = CurCell
        End If
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' Loads the clicked row for editing. Clicks are ignored while cmdGrabar is disabled and for
    ''' the right button. Column 0 holds Lin, so Linea receives the line number of the clicked row.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgDetalle.MouseUp

        If Not cmdGrabar.Enabled Or e.Button = Windows.Forms.MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = CType(sender, DataGrid) 'convierto a datagrid
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y) 'obtenemos el mouse
            Linea = dgDetalle.Item(hti.Row, 0)

            dgDetalle.Select(hti.Row)
            ' Any failure in the hit test or in loading the row is discarded by the empty Catch.
            CargarLinea()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps focus off the grid while scrolling: it goes to the product box when saving is
    ''' possible, otherwise to the new-document button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Sums the Total column of every row. For example, totals of 10.50 and 4.50 give 15.00, which
    ''' is then passed through TextoSQL for formatting.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Fila As Integer
        Dim Total As Decimal
        Dim TotalT As Decimal
        For Fila = 1 To detTransferencias.Rows.Count

            Total = CDec(detTransferencias.Rows(Fila - 1)("Total"))

            TotalT = TotalT + Total
        Next

        TxtMoneda6.Text = CStr(TotalT)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)      'actualizamos el valos para que lo calcule bien
    End Sub
    ''' <summary>
    ''' txtFocus works as a text flag. "linea" first becomes "agregarNuevoDetalle()" and then tries
    ''' to add the line. If validation fails it changes to "nolimpia" and the handler exits, keeping
    ''' the entry. Otherwise the flag is still "agregarNuevoDetalle()", so the next block clears the
    ''' entry.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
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
    ''' F9 opens a product search over PRODUCTOS. Besides description, code and barcode, it shows
    ''' the original code and the entry date, formatted dd/mm/yyyy by SQL Server style 103.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys move through the entry order: product, expiry, lot, quantity.
    ''' </summary>
    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Dim F1 As Keys
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves on to the quantity, and a NUL character is swallowed.
    ''' </summary>
    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then

            TxtMoneda3.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' A lot longer than 10 characters only triggers a warning; the text is kept.
    ''' </summary>
    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        If TextBox36.Text = "" Then
        ElseIf TextBox36.TextLength > 10 Then
            Mensaje("Debe contener hasta 10 caracteres", WinPopup1)
        End If

    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Dim F1 As Keys
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox36.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves from the expiry date to the lot, and a NUL character is swallowed.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)

        If Tecla = Keys.Enter Then

            TextBox36.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Validates the expiry date and may fill in the lot. The control's own message is shown first.
    ''' When manejavenc is 1, an empty mask "  /  /    " or an invalid date sends focus back. A date
    ''' on or before the invoice date (Fecha1) only produces a warning.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated

        Mensaje(Fecha3.Mensaje, WinPopup1)

        If manejavenc = 1 Then
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento")
                Fecha3.Focus()
                Exit Sub
            End If


            If Not IsDate(Fecha3.FechaCadena) Then
                Fecha3.Focus()
                Exit Sub
            End If

            'validamos si la fecha es menor a la fecha de la factura
            If Fecha3.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha de Vencimiento es menor a la Fecha de la Factura", WinPopup1)
            ElseIf Fecha3.FechaDate = Fecha1.FechaDate Then
                Mensaje("La Fecha de Vencimiento es igual a la Fecha de la Factura", WinPopup1)
            End If
            'validamos si se modifico el dia
            Dim fechav As Date
            fechav = CDate(Fecha3.FechaCadena)

            Dim Month As Integer
            Dim Year As Integer
            Dim Days As Integer
            Dim fecha As String

            Month = fechav.Month ' expiry month
            Year = fechav.Year ' expiry year
            ' The date is normalised to the last day of its month. For example, any day in month 4
            ' gives 30 and fecha becomes "30/4/" followed by the year.
            Days = Date.DaysInMonth(Year, Month) ' Get total number of days

            fecha = Days & "/" & Month & "/" & Year


            ' Looks up the stored lot for this product (TextBox6.Tag), this branch (TextBox1.Tag)
            ' and the month-end date. The result is compared with the string "0", and any other
            ' result is copied into the lot box.
            If funcion.Descripcion_Tabla(
                    "LOTE",
                    "PRODUCTOSUCURSALVENCIMIENTO",
                    "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & fecha & "'--",
                    fecha,
                    EmpCodigo) <> "0" Then
                TextBox36.Text = funcion.Descripcion_Tabla(
                        "LOTE",
                        "PRODUCTOSUCURSALVENCIMIENTO",
                        "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & fecha & "'--",
                        fecha,
                        EmpCodigo)
            End If


        Else
            ' When manejavenc is not 1, any expiry date that was typed is discarded.
            Fecha3.Text = ""

        End If

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
End Namespace
