' Keeps the detail lines of a transfer in the in-memory table detTransferencias and shows them in
' dgDetalle. The user types a product, account, quantity and amount into editor fields. Enter in
' the amount field goes through txtFocus to agregarDetalle, which validates the fields and then
' either appends a row or overwrites the row loaded for editing. Two values are shared: Linea is
' the 1-based line picked in the grid, or 0 for none, and EstadoDetalle is 2 while a loaded line
' is being edited and 0 otherwise. MakeTable creates the table that the other methods index, and
' adding, editing or deleting a line ends in MakeTotales recomputing the grand total.
Imports TextConta.TxtConta
Imports System.Data.SqlClient
Imports MetroFramework.Components

Imports MetroFramework.Forms
Imports MetroFramework

Namespace Stock
Partial Public Class Transacciones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates detTransferencias with a line number, display code, product key, description,
    ''' account and two text-typed amount columns. The order of Columns.Add differs from the
    ''' declarations, but every access here is by column name. Cantidad and Total hold text and are
    ''' converted to Decimal where they are read.
    ''' </summary>
    Private Sub MakeTable()
        Dim Lin As DataColumn
        Dim Codigo As DataColumn
        Dim CodProducto As DataColumn
        Dim Descripcion As DataColumn
        Dim Cantidad As DataColumn
        Dim Cuentacontable As DataColumn
        Dim Total As DataColumn

        detTransferencias = New DataTable("detTransferencias")
        Lin = New DataColumn("Lin", GetType(System.Int64))
        Codigo = New DataColumn("Codigo", GetType(System.String))
        CodProducto = New DataColumn("CodProducto", GetType(System.Int64))
        Descripcion = New DataColumn("Descripcion", GetType(System.String))
        Cantidad = New DataColumn("Cantidad", GetType(System.String))
        Cuentacontable = New DataColumn("Cuentacontable", GetType(System.String))
        Total = New DataColumn("Total", GetType(System.String))

        detTransferencias.Columns.Add(Lin)
        detTransferencias.Columns.Add(Descripcion)
        detTransferencias.Columns.Add(CodProducto)
        detTransferencias.Columns.Add(Codigo)
        detTransferencias.Columns.Add(Cantidad)
        detTransferencias.Columns.Add(Cuentacontable)
        detTransferencias.Columns.Add(Total)

    End Sub

    Private Sub MakeDataSet()
        Dim Item As DataRow
        Dim fila As Integer

        ' EstadoDetalle = 2 means CargarLinea loaded row Linea-1 into the editor, so that row is
        ' overwritten in place. Resetting Linea and EstadoDetalle afterwards returns the editor to
        ' append mode.
        If EstadoDetalle = 2 Then
            detTransferencias.Rows(Linea - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Linea - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(Linea - 1)("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(Linea - 1)("Cuentacontable") = TxtConta1.Text

            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin is the 1-based position: with 3 rows, the new row gets Lin 4 and is then filled
            ' through index 3.
            fila = detTransferencias.Rows.Count + 1
            Item = detTransferencias.NewRow
            Item("Lin") = fila
            detTransferencias.Rows.Add(Item)

            detTransferencias.Rows(fila - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(fila - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(fila - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(fila - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(fila - 1)("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(fila - 1)("Cuentacontable") = TxtConta1.Text
        End If
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        ' The style binds to the table by MappingName. The description column gets the form width
        ' minus 620 pixels, so a 1000-pixel form gives it 380.
        Dim StylaTable As New DataGridTableStyle
        Dim StylaColumn As DataGridTextBoxColumn

        StylaTable.MappingName = "detTransferencias"
        StylaTable.AlternatingBackColor = Color.LightGray
        StylaTable.AllowSorting = False

        StylaColumn = New DataGridTextBoxColumn
        StylaColumn.MappingName = "Lin"
        StylaColumn.HeaderText = "Nº"
        StylaColumn.Width = 50
        StylaTable.GridColumnStyles.Add(StylaColumn)

        StylaColumn = New DataGridTextBoxColumn
        StylaColumn.MappingName = "Codigo"
        StylaColumn.HeaderText = "Producto"
        StylaColumn.Width = 150
        StylaTable.GridColumnStyles.Add(StylaColumn)

        StylaColumn = New DataGridTextBoxColumn
        StylaColumn.MappingName = "Descripcion"
        StylaColumn.HeaderText = ""
        StylaColumn.Width = Width - 620
        StylaTable.GridColumnStyles.Add(StylaColumn)

        StylaColumn = New DataGridTextBoxColumn
        StylaColumn.MappingName = "Cantidad"
        StylaColumn.HeaderText = "Cantidad"
        StylaColumn.Width = 100
        StylaColumn.Alignment = HorizontalAlignment.Right
        StylaTable.GridColumnStyles.Add(StylaColumn)

        StylaColumn = New DataGridTextBoxColumn
        StylaColumn.MappingName = "Cuentacontable"
        StylaColumn.HeaderText = "Cuenta Contable"
        StylaColumn.Width = 100
        StylaColumn.Alignment = HorizontalAlignment.Right
        StylaTable.GridColumnStyles.Add(StylaColumn)

        StylaColumn = New DataGridTextBoxColumn
        StylaColumn.MappingName = "Total"
        StylaColumn.HeaderText = "Total"
        StylaColumn.Width = 100
        StylaColumn.Alignment = HorizontalAlignment.Right
        StylaTable.GridColumnStyles.Add(StylaColumn)

        StylaTable.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so lines change only through the editor fields and
        ' agregarDetalle.
        dgDetalle.ReadOnly = True

        ' This runs after every saved line, so clearing first keeps a single style in the grid.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(StylaTable)

    End Sub

    Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea-1 into the editor, and Linea must already hold a valid 1-based line. It
    ''' then sets EstadoDetalle to 2, so the next agregarDetalle overwrites this row instead of
    ''' appending one. The text amounts are converted to Decimal on assignment.
    ''' </summary>
    Private Sub CargarLinea()
        Dim Cantidad As Decimal
        Dim total, precio As Decimal

        TextBox6.Text = detTransferencias.Rows(Linea - 1)("Codigo")
        TextBox6.Tag = detTransferencias.Rows(Linea - 1)("CodProducto")
        TextBox7.Text = detTransferencias.Rows(Linea - 1)("Descripcion")
        TxtConta1.Text = detTransferencias.Rows(Linea - 1)("Cuentacontable")

        Cantidad = detTransferencias.Rows(Linea - 1)("Cantidad")
        total = detTransferencias.Rows(Linea - 1)("Total")

        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda5.TextoSQL(total)

        MakeTotales()


        TextBox6.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the editor and rejects a product code already used by another line. It then saves
    ''' the line, restyles and rebinds the grid, and makes the last row current. Quantity and amount
    ''' failures set txtFocus to nolimpia so txtFocus_GotFocus keeps the editor contents; the
    ''' product checks do not set it.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim I As Long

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

        If Not IsNumeric(TxtMoneda5.Text) Then
            Mensaje("Ingrese el importe", WinPopup1)

            txtFocus.Text = "nolimpia"
            TxtMoneda5.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda5.Text) = 0 Then
            Mensaje("Ingrese el importe", WinPopup1)

            txtFocus.Text = "nolimpia"
            TxtMoneda5.Focus()
            Exit Sub
        End If

        ' While editing (state 2) the row being edited is skipped, so saving it with its own code
        ' passes. While adding (state 0) every row is compared. Column lookup by name is
        ' case-insensitive, so codigo matches Codigo.
        For I = 1 To detTransferencias.Rows.Count
            If EstadoDetalle = 2 And Not I = Linea Then
                If detTransferencias.Rows(I - 1)("codigo") = TextBox6.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)

                    TextBox6.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detTransferencias.Rows(I - 1)("codigo") = TextBox6.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)

                        TextBox6.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        MakeDataSet()
        MakeDataStyle()
        LimpiarDetalle()

        If detTransferencias.Rows.Count > 0 Then
            dgDetalle.DataSource = detTransferencias
            dgDetalle.CurrentCell = New DataGridCell(detTransferencias.Rows.Count - 1, 0)
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Deletes the line picked in the grid after a Yes/No prompt, and any nonzero Linea counts as a
    ''' pick. Linea is cleared before the delete, so a failed delete still leaves no line picked.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim I, Fila As Integer
        Dim nDataSet As DataSet
        If (Linea) Then

            If MsgBox("¿Desea eliminar este detalle?", vbYesNo + vbQuestion, "Transferencia") = vbYes Then
                nDataSet = New DataSet
                Fila = Linea - 1
                Linea = 0
                Try
                    detTransferencias.Rows(Fila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                For Fila = 0 To detTransferencias.Rows.Count - 1
                    detTransferencias.Rows(Fila)("Lin") = Fila + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' On No the line stays, and only the grid selection is dropped.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            LimpiarDetalle()
        End If
        ' A nonzero row count rebinds the grid with the last row current. An empty table unbinds
        ' the grid and removes its style.
        If detTransferencias.Rows.Count Then
            dgDetalle.DataSource = detTransferencias
            dgDetalle.CurrentCell = New DataGridCell(detTransferencias.Rows.Count - 1, 0)
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' A left click while cmdGrabar is enabled loads the clicked line into the editor so it can be
    ''' changed or deleted. Column 0 of the grid is Lin, so its value becomes Linea.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If Not cmdGrabar.Enabled Or e.Button = Windows.Forms.MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        ' Any exception from the hit test, the cell read or loading the line is swallowed by the
        ' empty Catch.
        Try
            Dim my As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = my.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myHitTest.Row, 0)
            dgDetalle.Select(myHitTest.Row)
            CargarLinea()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums the Total column, converting each text value to Decimal: rows with 100 and 25.50 give
    ''' 125.50, and an empty table gives 0. The sum is written to TxtMoneda6 and then passed back
    ''' through TextoSQL.
    ''' </summary>
    Private Sub MakeTotales()
        Dim imp, total As Decimal
        Dim FilaCount, i As Integer

        FilaCount = detTransferencias.Rows.Count
        For i = 1 To FilaCount Step 1
            imp = detTransferencias.Rows(i - 1)("Total")
            total = total + imp
        Next

        TxtMoneda6.Text = total
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)

    End Sub


    ''' <summary>
    ''' Acts on the marker text in txtFocus. The marker linea, set by Enter in the amount field, is
    ''' swapped for agregarNuevoDetalle() before agregarDetalle runs. If validation then writes
    ''' nolimpia, the handler stops with focus on the failing field. Otherwise the second check sees
    ''' the swapped marker and clears the editor for a new line. A missing product code or a
    ''' duplicate leaves the swapped marker in place, so those cases also clear the editor.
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
    ''' F9 opens the product search with its extra columns. F1 calls ImprimirRemision only while
    ''' LinkLabel1 is enabled.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        ElseIf e.KeyCode = Keys.F1 Then
            If LinkLabel1.Enabled = True Then
                'Remisión
                Call ImprimirRemision()
            End If
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Call ImprimirRemision()
    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyUp

    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is zeroed before the other checks run, so Enter (13)
    ''' and asterisk (42) act only if StringCadena contains them. Enter moves to the amount field.
    ''' Asterisk opens the account search and applies its result only when a nonzero key comes back.
    ''' The asterisk itself is never typed.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "CONVERT(VARCHAR(18),NUMPLANCUENTA)", "Buscar Codigo Cuenta Contable", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TxtConta1.Tag = Campo_clave_tablas
                TxtConta1.SetText(Campo_numero_tablas)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    ''' <summary>
    ''' Enter sets the linea marker and moves focus to txtFocus, whose GotFocus handler then saves
    ''' the line.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub
End Class
End Namespace
