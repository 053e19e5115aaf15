' Adds up figures from the dgMaquinas grid into three banks of TxtMoneda boxes, and moves the cell
' selection in the separate dgMaquina grid. For each visible dgMaquinas row, two table lookups
' turn the machine number into a product code, and that code picks the bank. A detail quantity is
' also fetched for the row and used to scale a second set of totals. Navigating dgMaquinas reruns
' the same totalling. In dgMaquina, CellEnter stores the column in _x, and CellEndEdit reads it to
' select the first cell of the next column group.
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    Private Sub dgMaquinas_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMaquinas.Validated
        ' Only rows counted by VisibleRowCount are summed, starting at row 0.
        For i As Long = 0 To dgMaquinas.VisibleRowCount - 1
            ' This lookup maps the machine number in column 0 to its type. The next line reuses
            ' tipoCafe to map that type to a product code, so the two lookups must stay in this
            ' order.
            tipoCafe = funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquinas(i, 0), EmpCodigo)
            tipoCafe = funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, EmpCodigo)
            grCafe = funcion.Insertar("SELECT RTRIM(CANTIDAD) AS DESCRIPCION FROM MAQUINADETALLE WHERE CODMAQUINA = " & LiteralNumerico(dgMaquinas.Item(i, 1)) & " AND CODLINEA = '1' ")
            ' Only product codes 8, 9 and 7 add anything, and rows with any other code are
            ' skipped. The boxes are never cleared here, so each run adds onto whatever they
            ' already hold.
            Select Case tipoCafe
                Case "8"
                    TxtMoneda63.Text += dgMaquinas(i, 4)
                    TxtMoneda64.Text += dgMaquinas(i, 8)
                    TxtMoneda65.Text += dgMaquinas(i, 11)
                    TxtMoneda78.Text += dgMaquinas(i, 14)
                    TxtMoneda79.Text += dgMaquinas(i, 17)
                    TxtMoneda80.Text += dgMaquinas(i, 20)
                    TxtMoneda81.Text += dgMaquinas(i, 23)
                    TxtMoneda82.Text += dgMaquinas(i, 26)

                    ' Each scaled box gets grCafe times the column of its raw counterpart. For
                    ' example, with grCafe 2 and column 4 equal to 5, TxtMoneda83 gains 10.
                    TxtMoneda83.Text += (grCafe * dgMaquinas(i, 4))
                    TxtMoneda84.Text += (grCafe * dgMaquinas(i, 8))
                    TxtMoneda85.Text += (grCafe * dgMaquinas(i, 11))
                    TxtMoneda86.Text += (grCafe * dgMaquinas(i, 14))
                    TxtMoneda87.Text += (grCafe * dgMaquinas(i, 17))
                    TxtMoneda88.Text += (grCafe * dgMaquinas(i, 20))
                    TxtMoneda89.Text += (grCafe * dgMaquinas(i, 23))
                    TxtMoneda90.Text += (grCafe * dgMaquinas(i, 26))
                    TxtMoneda91.Text += (grCafe * dgMaquinas(i, 17))
                    TxtMoneda92.Text += (grCafe * dgMaquinas(i, 17))
                Case "9"
                    TxtMoneda93.Text += dgMaquinas(i, 4)
                    TxtMoneda94.Text += dgMaquinas(i, 8)
                    TxtMoneda95.Text += dgMaquinas(i, 11)
                    TxtMoneda96.Text += dgMaquinas(i, 14)
                    TxtMoneda97.Text += dgMaquinas(i, 17)
                    TxtMoneda98.Text += dgMaquinas(i, 20)
                    TxtMoneda99.Text += dgMaquinas(i, 23)
                    TxtMoneda100.Text += dgMaquinas(i, 26)
                    TxtMoneda101.Text += (grCafe * dgMaquinas(i, 4))
                    TxtMoneda102.Text += (grCafe * dgMaquinas(i, 8))
                    TxtMoneda103.Text += (grCafe * dgMaquinas(i, 11))
                    TxtMoneda104.Text += (grCafe * dgMaquinas(i, 14))
                    TxtMoneda105.Text += (grCafe * dgMaquinas(i, 17))
                    TxtMoneda106.Text += (grCafe * dgMaquinas(i, 20))
                    TxtMoneda107.Text += (grCafe * dgMaquinas(i, 23))
                    TxtMoneda108.Text += (grCafe * dgMaquinas(i, 26))
                    TxtMoneda109.Text += (grCafe * dgMaquinas(i, 17))
                    TxtMoneda110.Text += (grCafe * dgMaquinas(i, 17))
                Case "7"
                    TxtMoneda111.Text += dgMaquinas(i, 4)
                    TxtMoneda112.Text += dgMaquinas(i, 8)
                    TxtMoneda113.Text += dgMaquinas(i, 11)
                    TxtMoneda114.Text += dgMaquinas(i, 14)
                    TxtMoneda115.Text += dgMaquinas(i, 17)
                    TxtMoneda116.Text += dgMaquinas(i, 20)
                    TxtMoneda117.Text += dgMaquinas(i, 23)
                    TxtMoneda118.Text += dgMaquinas(i, 26)
                    TxtMoneda119.Text += (grCafe * dgMaquinas(i, 4))
                    TxtMoneda120.Text += (grCafe * dgMaquinas(i, 8))
                    TxtMoneda121.Text += (grCafe * dgMaquinas(i, 11))
                    TxtMoneda122.Text += (grCafe * dgMaquinas(i, 14))
                    TxtMoneda123.Text += (grCafe * dgMaquinas(i, 17))
                    TxtMoneda124.Text += (grCafe * dgMaquinas(i, 20))
                    TxtMoneda125.Text += (grCafe * dgMaquinas(i, 23))
                    TxtMoneda126.Text += (grCafe * dgMaquinas(i, 26))
                    TxtMoneda127.Text += (grCafe * dgMaquinas(i, 17))
                    TxtMoneda128.Text += (grCafe * dgMaquinas(i, 17))
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Formats with the invariant culture so the SQL literal always uses a period as the decimal
    ''' separator, whatever the user's locale. For example, 12,5 entered under a comma-decimal
    ''' culture becomes 12.5. Nothing gives 0, while DBNull or non-numeric text makes
    ''' Convert.ToDecimal throw.
    ''' </summary>
    Private Shared Function LiteralNumerico(ByVal valor As Object) As String
        Return Convert.ToDecimal(valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub dgMaquinas_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgMaquinas.Navigate
        ' Validated ignores its arguments, so passing Nothing is enough to recompute the totals.
        dgMaquinas_Validated(Nothing, Nothing)
    End Sub

    Private Sub dgMaquina_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellEndEdit
        Dim colm As Integer

        ' Groups from column 9 onward select their target on row _y minus one, floored at 0.
        ' Earlier groups stay on the edited row.
        colm = _y - 1
        If colm < 0 Then colm = 0

        Dim row = dgMaquina.CurrentCell.RowIndex
        ' Cases are tried in order, so each branch only sees _x at or above the previous bound.
        ' For example, _x = 7 selects cell 9 of the current row, _x = 25 wraps to cell 0, and _x
        ' above 26 selects nothing.
        Select Case _x
            Case Is < 2
                dgMaquina.Rows(row).Cells(2).Selected = True
            Case Is < 6 And _x >= 2
                dgMaquina.Rows(row).Cells(6).Selected = True

            Case Is < 9 And _x >= 6
                dgMaquina.Rows(row).Cells(9).Selected = True

            Case Is < 12 And _x >= 9
                dgMaquina.Rows(colm).Cells(12).Selected = True

            Case Is < 15 And _x >= 12
                dgMaquina.Rows(colm).Cells(15).Selected = True

            Case Is < 18 And _x >= 15
                dgMaquina.Rows(colm).Cells(18).Selected = True

            Case Is < 21 And _x >= 18
                dgMaquina.Rows(colm).Cells(21).Selected = True

            Case Is < 24 And _x >= 21
                dgMaquina.Rows(colm).Cells(24).Selected = True

            Case Is <= 26 And _x >= 24
                dgMaquina.Rows(colm).Cells(0).Selected = True

        End Select
    End Sub

    Private Sub dgMaquina_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellEnter
        ' _x is the column that CellEndEdit later uses to choose the next group. Entering column 0
        ' or 1 also resets _Contador before HabilitaAnt runs.
        _x = dgMaquina.CurrentCellAddress.X
        If _x <= 1 Then
            _Contador = 0
            Me.HabilitaAnt()
        End If
        ' Columns 27 and 28 of the current row are copied into TextBox32 and TextBox33 on every
        ' cell entry.
        TextBox32.Text = dgMaquina.CurrentRow.Cells(27).Value
        TextBox33.Text = dgMaquina.CurrentRow.Cells(28).Value
    End Sub
End Class
End Namespace
