' Keeps the form's money boxes and its two machine grids in step. When the dgMaquinas grid is
' validated or navigated, each bound row is traced through two table lookups to a product code.
' Its counter columns, and the same columns multiplied by a quantity read from MAQUINADETALLE, are
' then added into one of three fixed groups of text boxes. On the dgMaquina grid, CellEnter
' records the entered column in _x, and CellEndEdit uses that value to move the selection forward
' to the next column group.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    Private Sub dgMaquinas_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMaquinas.Validated
        ' With no data source the upper bound is 0 - 1, so the loop body never runs; otherwise it
        ' visits each row in the binding context. The text boxes are not cleared here, so every
        ' call adds onto whatever they already hold.
        For Filas As Long = 0 To If(dgMaquinas.DataSource Is Nothing, 0, dgMaquinas.BindingContext(dgMaquinas.DataSource, dgMaquinas.DataMember).Count) - 1
            ' Two chained lookups: the machine number in column 0 gives its machine type, and that
            ' type gives the product code tested by the Select Case below.
            tipoCafe = funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquinas.Item(Filas, 0), EmpCodigo)
            tipoCafe = funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, EmpCodigo)
            ' Column 1 passes through NumeroSql, so the query always receives an invariant-culture
            ' number whatever the user's locale.
            grCafe = funcion.Insertar("SELECT RTRIM(CANTIDAD) AS DESCRIPCION FROM MAQUINADETALLE WHERE CODMAQUINA = " & NumeroSql(dgMaquinas.Item(Filas, 1)) & " AND CODLINEA = '1' ")

            ' Rows whose product code is not 8, 9 or 7 add nothing to any box.
            Select Case tipoCafe
                ' The first eight boxes of the group take columns 4, 8, 11, 14, 17, 20, 23 and 26
                ' as they stand. The next eight take the same columns times grCafe, and the last
                ' two both take column 17 times grCafe.
                Case "8"
                    TxtMoneda63.Text += dgMaquinas.Item(Filas, 4)
                    TxtMoneda64.Text += dgMaquinas.Item(Filas, 8)
                    TxtMoneda65.Text += dgMaquinas.Item(Filas, 11)
                    TxtMoneda78.Text += dgMaquinas.Item(Filas, 14)
                    TxtMoneda79.Text += dgMaquinas.Item(Filas, 17)
                    TxtMoneda80.Text += dgMaquinas.Item(Filas, 20)
                    TxtMoneda81.Text += dgMaquinas.Item(Filas, 23)
                    TxtMoneda82.Text += dgMaquinas.Item(Filas, 26)
                    TxtMoneda83.Text += grCafe * dgMaquinas.Item(Filas, 4)
                    TxtMoneda84.Text += grCafe * dgMaquinas.Item(Filas, 8)
                    TxtMoneda85.Text += grCafe * dgMaquinas.Item(Filas, 11)
                    TxtMoneda86.Text += grCafe * dgMaquinas.Item(Filas, 14)
                    TxtMoneda87.Text += grCafe * dgMaquinas.Item(Filas, 17)
                    TxtMoneda88.Text += grCafe * dgMaquinas.Item(Filas, 20)
                    TxtMoneda89.Text += grCafe * dgMaquinas.Item(Filas, 23)
                    TxtMoneda90.Text += grCafe * dgMaquinas.Item(Filas, 26)
                    TxtMoneda91.Text += grCafe * dgMaquinas.Item(Filas, 17)
                    TxtMoneda92.Text += grCafe * dgMaquinas.Item(Filas, 17)
                ' Same column layout as product 8, written into boxes 93 to 110.
                Case "9"
                    TxtMoneda93.Text += dgMaquinas.Item(Filas, 4)
                    TxtMoneda94.Text += dgMaquinas.Item(Filas, 8)
                    TxtMoneda95.Text += dgMaquinas.Item(Filas, 11)
                    TxtMoneda96.Text += dgMaquinas.Item(Filas, 14)
                    TxtMoneda97.Text += dgMaquinas.Item(Filas, 17)
                    TxtMoneda98.Text += dgMaquinas.Item(Filas, 20)
                    TxtMoneda99.Text += dgMaquinas.Item(Filas, 23)
                    TxtMoneda100.Text += dgMaquinas.Item(Filas, 26)
                    TxtMoneda101.Text += grCafe * dgMaquinas.Item(Filas, 4)
                    TxtMoneda102.Text += grCafe * dgMaquinas.Item(Filas, 8)
                    TxtMoneda103.Text += grCafe * dgMaquinas.Item(Filas, 11)
                    TxtMoneda104.Text += grCafe * dgMaquinas.Item(Filas, 14)
                    TxtMoneda105.Text += grCafe * dgMaquinas.Item(Filas, 17)
                    TxtMoneda106.Text += grCafe * dgMaquinas.Item(Filas, 20)
                    TxtMoneda107.Text += grCafe * dgMaquinas.Item(Filas, 23)
                    TxtMoneda108.Text += grCafe * dgMaquinas.Item(Filas, 26)
                    TxtMoneda109.Text += grCafe * dgMaquinas.Item(Filas, 17)
                    TxtMoneda110.Text += grCafe * dgMaquinas.Item(Filas, 17)
                ' Same column layout again, written into boxes 111 to 128.
                Case "7"
                    TxtMoneda111.Text += dgMaquinas.Item(Filas, 4)
                    TxtMoneda112.Text += dgMaquinas.Item(Filas, 8)
                    TxtMoneda113.Text += dgMaquinas.Item(Filas, 11)
                    TxtMoneda114.Text += dgMaquinas.Item(Filas, 14)
                    TxtMoneda115.Text += dgMaquinas.Item(Filas, 17)
                    TxtMoneda116.Text += dgMaquinas.Item(Filas, 20)
                    TxtMoneda117.Text += dgMaquinas.Item(Filas, 23)
                    TxtMoneda118.Text += dgMaquinas.Item(Filas, 26)

                    TxtMoneda119.Text += grCafe * dgMaquinas.Item(Filas, 4)
                    TxtMoneda120.Text += grCafe * dgMaquinas.Item(Filas, 8)
                    TxtMoneda121.Text += grCafe * dgMaquinas.Item(Filas, 11)
                    TxtMoneda122.Text += grCafe * dgMaquinas.Item(Filas, 14)
                    TxtMoneda123.Text += grCafe * dgMaquinas.Item(Filas, 17)
                    TxtMoneda124.Text += grCafe * dgMaquinas.Item(Filas, 20)
                    TxtMoneda125.Text += grCafe * dgMaquinas.Item(Filas, 23)
                    TxtMoneda126.Text += grCafe * dgMaquinas.Item(Filas, 26)

                    TxtMoneda127.Text += grCafe * dgMaquinas.Item(Filas, 17)
                    TxtMoneda128.Text += grCafe * dgMaquinas.Item(Filas, 17)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Reads the value in the current culture and writes it in the invariant one, so "12,5" under a
    ''' comma-decimal culture becomes "12.5". Nothing gives "0", and a value that cannot be read as
    ''' a decimal throws.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal valor As Object) As String
        Return Convert.ToDecimal(valor, System.Globalization.CultureInfo.CurrentCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Navigating reruns the same accumulation as validation. That handler ignores its arguments,
    ''' so passing Nothing is enough.
    ''' </summary>
    Private Sub dgMaquinas_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgMaquinas.Navigate
        Call dgMaquinas_Validated(Nothing, Nothing)

    End Sub


    Private Sub dgMaquina_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellEndEdit
        ' ya is the row above _y, clamped at 0; only the bands from column 9 upward use it instead
        ' of the current row.
        Dim ya = _y - 1
        If ya < 0 Then ya = 0

        Dim Fila As Integer
        Fila = dgMaquina.CurrentCell.RowIndex

        ' Each earlier Case has already taken the smaller values of _x, so the comparison inside
        ' And is True (-1) whenever it is reached and leaves the threshold unchanged. The bands
        ' are therefore 0–1, 2–5, 6–8, 9–11, 12–14, 15–17, 18–20, 21–23 and 24–26. For example,
        ' ending an edit in column 7 selects column 9 of the same row, while column 13 selects
        ' column 15 of row ya. Columns above 26 match no case, and the selection stays put.
        Select Case _x
            Case Is < 2
                dgMaquina.Rows(Fila).Cells(2).Selected = True

            Case Is < (6 And _x >= 2)
                dgMaquina.Rows(Fila).Cells(6).Selected = True

            Case Is < (9 And _x >= 6)
                dgMaquina.Rows(Fila).Cells(9).Selected = True

            Case Is < (12 And _x >= 9)
                dgMaquina.Rows(ya).Cells(12).Selected = True

            Case Is < (15 And _x >= 12)
                dgMaquina.Rows(ya).Cells(15).Selected = True

            Case Is < (18 And _x >= 15)
                dgMaquina.Rows(ya).Cells(18).Selected = True

            Case Is < (21 And _x >= 18)
                dgMaquina.Rows(ya).Cells(21).Selected = True

            Case Is < (24 And _x >= 21)
                dgMaquina.Rows(ya).Cells(24).Selected = True

            ' The last band wraps the selection back to column 0 of row ya.
            Case Is <= (26 And _x >= 24)
                dgMaquina.Rows(ya).Cells(0).Selected = True

        End Select
    End Sub

    Private Sub dgMaquina_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellEnter
        ' _x is what the next CellEndEdit reads; entering column 0 or 1 also zeroes _Contador
        ' before HabilitaAnt runs.
        _x = dgMaquina.CurrentCellAddress.X
        If _x <= 1 Then
            _Contador = 0
            Call HabilitaAnt()
        End If
        ' Columns 27 and 28 of the current row are copied into TextBox32 and TextBox33 on every
        ' cell entry.
        TextBox32.Text = dgMaquina.CurrentRow.Cells(27).Value
        TextBox33.Text = dgMaquina.CurrentRow.Cells(28).Value

    End Sub

End Class
End Namespace
