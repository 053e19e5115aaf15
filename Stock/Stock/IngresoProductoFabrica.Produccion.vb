' Manages the production-entry detail grid of the factory product entry form: validating the entry
' fields, adding a line, deleting one with confirmation, loading a clicked line back into the
' fields, and recomputing totals. The entry fields are TextBox7, TextBox11, TextBox9, TextBox10
' and TxtMoneda3 to TxtMoneda5. The rows live in dtProduccion and are shown in dgProduccion. The
' form-level Linea holds the selected row index, with -1 meaning none, and EstadoDetalle records
' the detail state: 2 after a line is loaded, 0 after a deletion. Totals are written to TxtMoneda6
' and TxtMoneda7.
Imports System.Drawing.Color

Namespace Stock
Partial Public Class IngresoProductoFabrica
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda

#Region "Orden Ingreso"

    ''' <summary>
    ''' Builds the read-only, unsortable grid style bound to the table named "dtProduccion" and
    ''' replaces any style already on dgProduccion, so calling it again after each add does not
    ''' stack duplicate styles.
    ''' </summary>
    Private Sub MakeDataStyleProduccion()
        Dim DGTS1 As New DataGridTableStyle
        DGTS1.MappingName = "dtProduccion"
        DGTS1.AlternatingBackColor = Color.LightGray
        DGTS1.AllowSorting = False
        DGTS1.ReadOnly = True

        Dim NumCol As New DataGridTextBoxColumn
        NumCol.MappingName = "LIN"
        NumCol.HeaderText = "Nº"
        NumCol.Width = 50
        DGTS1.GridColumnStyles.Add(NumCol)

        Dim Comprobante As New DataGridTextBoxColumn
        Comprobante.MappingName = "COMPROBANTE"
        Comprobante.HeaderText = "Comprobante"
        Comprobante.Width = 100
        DGTS1.GridColumnStyles.Add(Comprobante)

        Dim Orden As New DataGridTextBoxColumn
        Orden.MappingName = "ORDEN"
        Orden.HeaderText = "Orden Nº"
        Orden.Width = 100
        DGTS1.GridColumnStyles.Add(Orden)

        Dim Codigo As New DataGridTextBoxColumn
        Codigo.MappingName = "CODIGOBARRA"
        Codigo.HeaderText = "Producto"
        Codigo.Width = 100
        DGTS1.GridColumnStyles.Add(Codigo)

        Dim Producto As New DataGridTextBoxColumn
        Producto.MappingName = "PRODUCTO"
        Producto.HeaderText = ""
        ' The product description column takes whatever form width is left; the other eight
        ' columns use 750 pixels, so a form 1200 wide gives this column 330.
        Producto.Width = Width - 870
        DGTS1.GridColumnStyles.Add(Producto)

        Dim Medida As New DataGridTextBoxColumn
        Medida.MappingName = "MEDIDA"
        Medida.HeaderText = "Medida"
        Medida.Width = 100
        DGTS1.GridColumnStyles.Add(Medida)

        Dim ColCantidad As New DataGridTextBoxColumn
        ColCantidad.MappingName = "CANTIDAD"
        ColCantidad.HeaderText = "Cantidad"
        ColCantidad.Width = 100
        ColCantidad.Alignment = HorizontalAlignment.Right
        DGTS1.GridColumnStyles.Add(ColCantidad)

        Dim Costo As New DataGridTextBoxColumn
        Costo.MappingName = "COSTO"
        Costo.HeaderText = "Costo"
        Costo.Width = 100
        Costo.Alignment = HorizontalAlignment.Right
        DGTS1.GridColumnStyles.Add(Costo)

        Dim Total As New DataGridTextBoxColumn
        Total.MappingName = "TOTAL"
        Total.HeaderText = "Total"
        Total.Width = 100
        Total.Alignment = HorizontalAlignment.Right
        DGTS1.GridColumnStyles.Add(Total)

        DGTS1.SelectionBackColor = PaleGreen
        dgProduccion.ReadOnly = True
        dgProduccion.TableStyles.Clear()
        dgProduccion.TableStyles.Add(DGTS1)

    End Sub

    ''' <summary>
    ''' Clears the entry fields and resets the code Tags to 0 so the next line starts empty; it is
    ''' used after both adding and deleting.
    ''' </summary>
    Public Sub AgregarNuevaProduccion()
        TextBox7.Text = ""
        TextBox7.Tag = 0
        TextBox11.Text = ""
        TextBox11.Tag = 0
        TextBox9.Text = ""
        TextBox9.Tag = 0
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, focusing the offending field:
    ''' comprobante, then order number, then quantity. A quantity of "abc" gets "Ingrese cantidad",
    ''' while "0" or "-2" passes IsNumeric and gets "La cantidad debe ser mayor".
    ''' </summary>
    Public Sub AgregarProduccion()

        If TextBox7.Text = "" Then
            Principal.Mensaje("Ingrese Comprobante", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        If TextBox11.Text = "" Then
            Principal.Mensaje("Ingrese Orden Nº", WinPopup1)
            TextBox11.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Principal.Mensaje("Ingrese cantidad", WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda3.Text) <= 0 Then
            Principal.Mensaje("La cantidad debe ser mayor", WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' The data set is built before the style and binding, so the grid rebinds to the updated
        ' table.
        MakeDataSetProduccion()
        MakeDataStyleProduccion()
        dgProduccion.DataSource = dtProduccion
        Dim Fila As Integer
        ' Moves the grid cursor to the last row; with 3 rows this selects row index 2, the line
        ' just added.
        Fila = dtProduccion.Rows.Count - 1
        Dim aCell As New DataGridCell(Fila, 0)
        dgProduccion.CurrentCell = aCell
        AgregarNuevaProduccion()
        TextBox7.Focus()

    End Sub

    ''' <summary>
    ''' Acts only when a line is selected (Linea &gt;= 0) and the user confirms; Linea is reset to
    ''' -1 before deleting so no stale index stays selected.
    ''' </summary>
    Private Sub EliminarDetalleProduccion()
        If Linea >= 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ingreso de Producción de Derivados") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                Dim Valor As Integer
                Valor = Linea
                Linea = -1
                Try
                    dtProduccion.Rows(Valor).Delete()

                Catch ex As Exception
                    Principal.Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                ' Renumbers the line column from 1 so numbering stays gapless; deleting the second
                ' of four lines leaves them numbered 1, 2, 3.
                For Valor = 0 To dtProduccion.Rows.Count - 1
                    dtProduccion.Rows(Valor)("Lin") = Valor + 1
                Next
                EstadoDetalle = 0
            Else
                dgProduccion.UnSelect(dgProduccion.CurrentRowIndex)
            End If
        End If

        ' With rows left, the cursor goes to the last row; with none, the grid is unbound and its
        ' header fields (TextBox6, Label13, TxtMoneda1, TxtMoneda2) are cleared.
        If dtProduccion.Rows.Count <> 0 Then
            dgProduccion.DataSource = dtProduccion
            Dim Fila As Integer
            Fila = dtProduccion.Rows.Count - 1
            Dim aCell As New DataGridCell(Fila, 0)
            dgProduccion.CurrentCell = aCell
        Else
            dgProduccion.TableStyles.Clear()
            dgProduccion.DataSource = Nothing
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label13.Text = ""
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        End If

        AgregarNuevaProduccion()
        Totales()
    End Sub

    ''' <summary>
    ''' Copies row Linea back into the entry fields, putting stored codes in the Tags and display
    ''' values in the Text, and sets EstadoDetalle to 2. Linea must be a valid row index here.
    ''' </summary>
    Private Sub CargarLineaProduccion()
        TextBox7.Tag = dtProduccion.Rows(Linea)("CODCOMPROBANTE")
        TextBox7.Text = CStr(dtProduccion.Rows(Linea)("COMPROBANTE"))
        TextBox11.Tag = dtProduccion.Rows(Linea)("CODORDEN")
        TextBox11.Text = CStr(dtProduccion.Rows(Linea)("ORDEN"))
        TextBox9.Tag = dtProduccion.Rows(Linea)("CODPRODUCTO")
        TextBox9.Text = CStr(dtProduccion.Rows(Linea)("CODIGOBARRA"))
        TextBox10.Text = CStr(dtProduccion.Rows(Linea)("PRODUCTO"))
        ' Amounts pass through CDec before TextoSQL so the text comes from a Decimal value, not
        ' the raw cell object.
        TxtMoneda3.TextoSQL(CStr(CDec(dtProduccion.Rows(Linea)("CANTIDAD"))))
        TxtMoneda4.TextoSQL(CStr(CDec(dtProduccion.Rows(Linea)("COSTO"))))
        TxtMoneda5.TextoSQL(CStr(CDec(dtProduccion.Rows(Linea)("TOTAL"))))

        TextBox7.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Sums quantity and line total over every row; with no rows both totals show 0.
    ''' </summary>
    Private Sub Totales()
        Dim CantTotal As Decimal
        Dim TotalTotal As Decimal
        For i = 0 To dtProduccion.Rows.Count - 1
            CantTotal = CantTotal + CDec(dtProduccion.Rows(i)("CANTIDAD"))
            TotalTotal = TotalTotal + CDec(dtProduccion.Rows(i)("TOTAL"))
        Next
        TxtMoneda6.TextoSQL(CStr(CantTotal))
        ' The money total is rounded to whole units with Math.Round's default to-even rule, so
        ' 1234.5 shows 1234 and 1235.5 shows 1236.
        TxtMoneda7.TextoSQL(CStr(Math.Round(TotalTotal, 0)))
    End Sub

    ''' <summary>
    ''' Clicking the grid loads the current row for editing only while cmdGrabar is enabled;
    ''' otherwise focus goes to cmdNuevo.
    ''' </summary>
    Private Sub dgProduccion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProduccion.MouseUp
        If cmdGrabar.Enabled = True Then
            Dim Valor As Integer
            Try
                ' The previous selection is kept so it can be restored if selecting or loading the
                ' row throws.
                Valor = Linea
                Linea = dgProduccion.CurrentRowIndex
                dgProduccion.Select(Linea)
                EstadoDetalle = 2
                CargarLineaProduccion()
            Catch ex As Exception
                Linea = Valor
                Exit Sub
            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub

#End Region

#Region "Cantidad"

    ''' <summary>
    ''' Both TextChanged handlers are empty, so typing in these fields triggers no action.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

#Region "Declaraciones"

#End Region

#End Region

End Class
End Namespace
