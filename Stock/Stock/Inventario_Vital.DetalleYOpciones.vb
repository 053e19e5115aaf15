' Manages the detail lines of an inventory entry form: the entry fields for product, expiry, lot,
' quantity and cost, and the read-only DataGrid that shows the detInventario table. Lines enter
' through agregarDetalle, which validates the fields, folds a repeat of an existing product into
' that line's quantity, rebuilds the grid's data and style, clears the fields and binds or unbinds
' the grid. Clicking a grid row sets linea from its Lin column, and CargarLinea loads that row
' back into the fields. EliminarDetalle removes the row at linea and renumbers Lin. Shared state
' is linea (1-based, 0 meaning no line), EstadoDetalle, manejavenc and detalleAgregado, and the
' two radio buttons are enabled only while the table is empty.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Reportes
Namespace Stock
Partial Public Class Inventario_Vital
    Inherits System.Windows.Forms.Form

#Region "Detalle"

#Region "Declaraciones <Detalle>"
    ''' <summary>
    ''' Set to False at the start of agregarDetalle and to True only once every check has passed, so
    ''' txtFocus_GotFocus can tell whether to go on and start a new line.
    ''' </summary>
    Private detalleAgregado As Boolean
#End Region

#Region "Funciones <Detalle>"

#Region "MakeDataStyle <Detalle>"
    ''' <summary>
    ''' Rebuilt on every added line; each column's MappingName must match a column name in
    ''' detInventario or that column is not shown.
    ''' </summary>
    Private Sub MakeDataStyle()
        'Creamos nuestro 'TableStyle'
        Dim dts As New DataGridTableStyle
        'Establecemos el nombre de la Tabla, hay que tener cuidado de que sea el mismo que el DataSet
        dts.MappingName = "detInventario"

        'Decimos que el color de nuestro color alternativo sera el LightGray
        dts.AlternatingBackColor = Color.LightGray

        ' Lin comes first, so grid column 0 holds the line number that dgDetalle.Item(row, 0)
        ' reads back as linea.
        Dim lin As New DataGridTextBoxColumn

        With lin
            .MappingName = "Lin"
            .HeaderText = "Nº"
            .Width = 50
            dts.GridColumnStyles.Add(lin)
        End With

        ' Creamos nuestra columna Codigo y le damos unos valores
        Dim Codigo As New DataGridTextBoxColumn
        With Codigo
            .MappingName = "Codigo"
            .HeaderText = "Producto"
            .Width = 100
            dts.GridColumnStyles.Add(Codigo)
        End With

        Dim Descripcion As New DataGridTextBoxColumn
        With Descripcion
            .MappingName = "Descripcion"
            .HeaderText = "Descripción"
            ' The fixed columns total 580 pixels, and Description takes the form width minus 700,
            ' so a 1000-pixel form gives it 300; it is measured only when this method runs.
            .Width = Me.Width - 700
            dts.GridColumnStyles.Add(Descripcion)
        End With

        Dim Vencimiento As New DataGridTextBoxColumn
        With Vencimiento
            .MappingName = "Vencimiento"
            .HeaderText = "Vencimiento"
            .Width = 70
            dts.GridColumnStyles.Add(Vencimiento)
        End With

        Dim Lote As New DataGridTextBoxColumn
        With Lote
            .MappingName = "Lote"
            .HeaderText = "Lote"
            .Width = 70
            dts.GridColumnStyles.Add(Lote)
        End With

        Dim Cantidad As New DataGridTextBoxColumn
        With Cantidad
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad"
            .Width = 90
            .Alignment = HorizontalAlignment.Right
            dts.GridColumnStyles.Add(Cantidad)
        End With

        Dim UltimoCosto As New DataGridTextBoxColumn
        With UltimoCosto
            .MappingName = "UltimoCosto"
            .HeaderText = "Costo"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
            dts.GridColumnStyles.Add(UltimoCosto)
        End With

        Dim Total As New DataGridTextBoxColumn
        With Total
            .MappingName = "Total"
            .HeaderText = "Sub Total"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
            dts.GridColumnStyles.Add(Total)
        End With

        ' Establecemos el color de nuestras celdas seleccionadas
        dts.SelectionBackColor = Color.PaleGreen
        ' Lines are edited only through the entry fields and agregarDetalle, never in the grid
        ' cells.
        dgDetalle.ReadOnly = True
        ' The collection rejects a second style with the same MappingName, so the old style must
        ' be removed before the new one is added.
        dgDetalle.TableStyles.Clear()
        ' Añadimos nuestro tableStyle 
        dgDetalle.TableStyles.Add(dts)
    End Sub
#End Region

#Region "agregarNuevoDetalle <Detalle>"
    ''' <summary>
    ''' Clears the entry fields and returns the cursor to the product code box, ready for the next
    ''' line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

#End Region

#Region "CargarLinea <Detalle>"
    ''' <summary>
    ''' linea is 1-based, so row linea - 1 is loaded; TextBox9.Tag receives the CodProducto that
    ''' agregarDetalle later uses in its MANEJAVENC query.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detInventario.Rows(linea - 1).Item("Codigo")
        TextBox9.Tag = detInventario.Rows(linea - 1).Item("CodProducto")
        TextBox36.Text = detInventario.Rows(linea - 1).Item("LOTE")
        Fecha3.Text = detInventario.Rows(linea - 1).Item("VENCIMIENTO")
        TxtMoneda3.TextoSQL(CDec(detInventario.Rows(linea - 1).Item("Cantidad")))
        TxtMoneda4.TextoSQL(CDec(detInventario.Rows(linea - 1).Item("UltimoCosto")))
        TxtMoneda18.TextoSQL(CDec(detInventario.Rows(linea - 1).Item("CostoPromedio")))
        TxtMoneda6.TextoSQL(CDec(detInventario.Rows(linea - 1).Item("Total")))
        maketotales()
        TextBox9.Focus()
        ' State 2 marks an existing line as loaded, which makes agregarDetalle skip its duplicate
        ' merge for this entry.
        EstadoDetalle = 2
    End Sub

#End Region

#Region "agregarDetalle <Detalle>"
    ''' <summary>
    ''' Each failed check focuses the offending field and exits, leaving detalleAgregado False.
    ''' </summary>
    Public Sub agregarDetalle()
        detalleAgregado = False
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If IsNumeric(TxtMoneda3.Text) = False Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        End If
        ' A quantity of zero passes; only negative values are rejected.
        If CDec(TxtMoneda3.Text) < 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If IsNumeric(TxtMoneda4.Text) = False Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Cost must be numeric and non-zero, so 0 is refused while other values pass.
        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            TxtMoneda4.Focus()
            Exit Sub
        End If
        ' When the product tracks expiry (1), a duplicate must match code, expiry and lot;
        ' otherwise the code alone decides.
        manejavenc = CLng(funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox9.Tag))
        ' Merging happens only in new-line state (0); the first match sets EstadoDetalle to 2, so
        ' later rows are not checked and only one row absorbs the quantity.
        For i As Long = 1 To detInventario.Rows.Count
            If EstadoDetalle = 0 Then
                If manejavenc = 1 Then
                    If detInventario.Rows(i - 1).Item("CODIGO") = TextBox9.Text And _
                    detInventario.Rows(i - 1).Item("VENCIMIENTO") = Fecha3.Text And _
                    detInventario.Rows(i - 1).Item("LOTE") = TextBox36.Text Then
                        EstadoDetalle = 2
                        ' The existing row's quantity is added to the typed one: a row holding 5
                        ' plus an entry of 3 leaves 8 in TxtMoneda3.
                        _Cantidad = CDec(Val(detInventario.Rows(CInt(i - 1)).Item("CANTIDAD")) + Val(TxtMoneda3.Text))
                        TxtMoneda3.Text = _Cantidad
                        ' linea is taken from the Lin value in grid column 0 of the matching row,
                        ' pointing the update at that line.
                        linea = dgDetalle.Item(CInt(i - 1), 0)
                    End If
                Else
                    If detInventario.Rows(CInt(i - 1)).Item("CODIGO") = TextBox9.Text Then
                        EstadoDetalle = 2
                        _Cantidad = CDec(Val(detInventario.Rows(CInt(i - 1)).Item("CANTIDAD")) + Val(TxtMoneda3.Text))
                        TxtMoneda3.Text = _Cantidad
                        linea = dgDetalle.Item(CInt(i - 1), 0)
                    End If
                End If
            End If
        Next

        detalleAgregado = True
        ' The flag is raised before the grid is rebuilt and the fields cleared.
        MakeDataSet()
        MakeDataStyle()
        limpiardetalle()
        If detInventario.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        Else
            dgDetalle.DataSource = detInventario
            ' The current cell moves to the last row; the radio buttons lock once the table has
            ' rows.
            Dim res As New DataGridCell(detInventario.Rows().Count - 1, 0)
            dgDetalle.CurrentCell = res
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        End If
    End Sub
#End Region

#Region "Eliminar Detalle <Detalle>"
    ''' <summary>
    ''' Works only when a line is selected (linea not 0); the grid is rebound or unbound afterwards
    ''' whether or not anything was deleted.
    ''' </summary>
    Private Sub EliminarDetalle()
        If linea <> 0 Then
            ' 36 is Yes/No buttons (4) plus the question icon (32).
            If MsgBox("¿Desea eliminar este detalle?", 36, "Inventario") = vbYes Then
                Dim x As New DataSet
                Dim i As Integer
                i = linea - 1
                ' linea is cleared before the delete, so no selection remains even if the delete
                ' fails.
                linea = 0
                Try
                    detInventario.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                ' Lin is renumbered from 1 to match each row's position again, e.g. rows numbered
                ' 1, 3, 4 become 1, 2, 3, since CargarLinea and the merge rely on Lin as a
                ' position.
                For i = 0 To detInventario.Rows.Count - 1
                    detInventario.Rows(i).Item("Lin") = i + 1
                Next
                ' Returns to new-line state so the next agregarDetalle can merge duplicates again.
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' On No, the selection is dropped and the fields are still cleared below.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiardetalle()
        End If
        If detInventario.Rows.Count <> 0 Then
            dgDetalle.DataSource = detInventario
            Dim res As New DataGridCell(detInventario.Rows().Count - 1, 0)
            dgDetalle.CurrentCell = res
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
    End Sub
#End Region

#End Region

#Region "Eventos <Detalle>"

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' The text of txtFocus works as a command. "linea" adds the line and, when it was added,
        ' switches the text, so the second check below also runs in the same call and clears the fields.
        If txtFocus.Text = "linea" Then
            agregarDetalle()
            If detalleAgregado Then
                txtFocus.Text = "agregarNuevoDetalle()"
                txtFocus.Focus()
            End If
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
    End Sub

#Region "dgDetalle_MouseUp <Detalle>"
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While cmdGrabar is disabled, grid clicks only move focus to cmdNuevo and load nothing.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grillas As DataGrid = CType(sender, DataGrid)
            Dim grPoint As System.Drawing.Point = New System.Drawing.Point(e.X, e.Y)
            ' A click outside any row yields a row index that makes the cell read fail, and the
            ' empty Catch turns that into no action.
            Dim hti As DataGrid.HitTestInfo = grillas.HitTest(grPoint)
            ' linea comes from the clicked row's Lin cell, which CargarLinea then uses as a
            ' 1-based position.
            linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub


#End Region

#Region "RadioButton1_CheckedChanged <Detalle>"
    Private Sub _CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        ' Either radio button changing sends focus to TextBox2.
        TextBox2.Focus()
    End Sub
#End Region

#Region "Opciones <Detalle>"
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
        End If
    End Sub
#End Region

#End Region

#Region "Fecha3 <Detalle>"

#Region "Fecha3_KeyDown <Detalle>"
    ''' <summary>
    ''' Up goes back to the product code, Down moves on to the lot.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox36.Focus()
        End Select
    End Sub
#End Region

#Region "Fecha3_KeyPress <Detalle>"
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter skips the lot and goes straight to the quantity.
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Fecha3_Validated <Detalle>"
    ''' <summary>
    ''' Whatever Fecha3.Mensaje holds is shown first; manejavenc is whatever value it last received,
    ''' which in this file only agregarDetalle sets.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje, WinPopup1)
        If manejavenc = 1 Then
            ' The masked box shows this pattern when no date has been typed.
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
            ' If Fecha1 does not hold a valid date, the comparison is skipped and focus goes back
            ' to the product.
            If IsDate(Fecha1.FechaCadena) = False Then
                TextBox9.Focus()
                Exit Sub
            End If
            ' Expiry must fall strictly after Fecha1's date; the same day or an earlier one is
            ' rejected.
            If Fecha3.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha de Vencimiento es menor a la Fecha de la Factura", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
            If Fecha3.FechaDate = Fecha1.FechaDate Then
                Mensaje("La Fecha de Vencimiento es igual a la Fecha de la Factura", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            ' Products that do not track expiry keep an empty expiry, which the code-only
            ' duplicate match ignores anyway.
            Fecha3.Text = ""
        End If
    End Sub
#End Region

#End Region

#Region "Textbox36 <Detalle>"
#Region "TextBox36_KeyDown <Detalle>"
    ''' <summary>
    ''' Up goes back to the expiry date, Down moves on to the quantity.
    ''' </summary>
    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
#End Region

#Region "TextBox36_KeyPress <Detalle>"
    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to the quantity field.
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

#Region "TextBox36_Validated <Detalle>"
    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        ' A lot may be left empty.
        If TextBox36.Text = "" Then
            Exit Sub
        End If
        ' Up to 10 characters are accepted; an 11-character lot shows the message and keeps focus
        ' on the lot box.
        If TextBox36.TextLength > 10 Then
            Mensaje("Debe contener hasta 10 caracteres", WinPopup1)
            TextBox36.Focus()
            Exit Sub
        End If
    End Sub
#End Region

#End Region

#End Region

#Region "Volcar Archivo <Inventario>"
    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click
    End Sub
#End Region

#Region "TxtMoneda4_TextChanged <Inventario>"

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub
#End Region

#Region "txtFocus_TextChanged<Inventario>"
    Private Sub txtFocus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub
#End Region

#Region "TextBox9_TextChanged <Inventario>"

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

#End Region

#Region "TxtMoneda3_TextChanged <Inventario>"

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub
#End Region

End Class
End Namespace
