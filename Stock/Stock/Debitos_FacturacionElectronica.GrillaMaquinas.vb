' Builds per-product totals from the machine grid dgMaquinas and steers cell selection in the
' editing grid dgMaquina. For each bound row of dgMaquinas, two table lookups turn the row's
' machine into a code, and a query reads a quantity for it. That code picks one group of TxtMoneda
' boxes, which are then added to. Navigating the grid reruns the same pass. In dgMaquina,
' CellEnter records the entered column in _x and CellEndEdit reads it, so the band of the cell
' just edited decides which cell is selected next.
#Region "Imports directives"
Imports System.Data.SqlClient
Imports TxtMoneda
#End Region

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private Sub dgMaquinas_Validated(sender As Object, e As System.EventArgs) Handles dgMaquinas.Validated
        ' The row count comes from the bound data, so rows scrolled out of view are added too. An
        ' unbound grid adds nothing.
        For i As Long = 0 To If(dgMaquinas.DataSource Is Nothing, 0, Me.BindingContext(dgMaquinas.DataSource, dgMaquinas.DataMember).Count) - 1

            ' Column 0 is resolved through MAQUINA and then TIPOMAQUINA to the code the Select
            ' Case branches on, and tipoCafe carries the intermediate result between the two
            ' calls.
            tipoCafe = Principal.funcion.Descripcion_Tabla("TIPOMAQUINA", "MAQUINA", "NUMMAQUINA", dgMaquinas.Item(i, 0), Principal.EmpCodigo)
            tipoCafe = Principal.funcion.Descripcion_Tabla("CODPRODUCTO", "TIPOMAQUINA", "CODTIPO", tipoCafe, Principal.EmpCodigo)
            ' The quantity is keyed by column 1, not column 0, and always read from CODLINEA '1';
            ' the key text goes through LiteralNumerico.
            grCafe = Principal.funcion.Insertar("SELECT RTRIM(CANTIDAD) AS DESCRIPCION FROM MAQUINADETALLE WHERE CODMAQUINA = " & LiteralNumerico(dgMaquinas.Item(i, 1)) & " AND CODLINEA = '1' ")

            ' Rows whose code is anything but "8", "9" or "7" add nothing. Nothing here clears the
            ' boxes, so each pass builds on the text they already hold.
            Select Case tipoCafe
                Case "8"
                    TxtMoneda63.Text += dgMaquinas.Item(i, 4)
                    TxtMoneda64.Text += dgMaquinas.Item(i, 8)
                    TxtMoneda65.Text += dgMaquinas.Item(i, 11)
                    TxtMoneda78.Text += dgMaquinas.Item(i, 14)
                    TxtMoneda79.Text += dgMaquinas.Item(i, 17)
                    TxtMoneda80.Text += dgMaquinas.Item(i, 20)
                    TxtMoneda81.Text += dgMaquinas.Item(i, 23)
                    TxtMoneda82.Text += dgMaquinas.Item(i, 26)
                    ' The second half of each group takes the same columns as the first, scaled by
                    ' grCafe.
                    TxtMoneda83.Text += grCafe * dgMaquinas.Item(i, 4)
                    TxtMoneda84.Text += grCafe * dgMaquinas.Item(i, 8)
                    TxtMoneda85.Text += grCafe * dgMaquinas.Item(i, 11)
                    TxtMoneda86.Text += grCafe * dgMaquinas.Item(i, 14)
                    TxtMoneda87.Text += grCafe * dgMaquinas.Item(i, 17)
                    TxtMoneda88.Text += grCafe * dgMaquinas.Item(i, 20)
                    TxtMoneda89.Text += grCafe * dgMaquinas.Item(i, 23)
                    TxtMoneda90.Text += grCafe * dgMaquinas.Item(i, 26)
                    TxtMoneda91.Text += grCafe * dgMaquinas.Item(i, 17)
                    TxtMoneda92.Text += grCafe * dgMaquinas.Item(i, 17)
                Case "9"
                    TxtMoneda93.Text += dgMaquinas.Item(i, 4)
                    TxtMoneda94.Text += dgMaquinas.Item(i, 8)
                    TxtMoneda95.Text += dgMaquinas.Item(i, 11)
                    TxtMoneda96.Text += dgMaquinas.Item(i, 14)
                    TxtMoneda97.Text += dgMaquinas.Item(i, 17)
                    TxtMoneda98.Text += dgMaquinas.Item(i, 20)
                    TxtMoneda99.Text += dgMaquinas.Item(i, 23)
                    TxtMoneda100.Text += dgMaquinas.Item(i, 26)
                    TxtMoneda101.Text += grCafe * dgMaquinas.Item(i, 4)
                    TxtMoneda102.Text += grCafe * dgMaquinas.Item(i, 8)
                    TxtMoneda103.Text += grCafe * dgMaquinas.Item(i, 11)
                    TxtMoneda104.Text += grCafe * dgMaquinas.Item(i, 14)
                    TxtMoneda105.Text += grCafe * dgMaquinas.Item(i, 17)
                    TxtMoneda106.Text += grCafe * dgMaquinas.Item(i, 20)
                    TxtMoneda107.Text += grCafe * dgMaquinas.Item(i, 23)
                    TxtMoneda108.Text += grCafe * dgMaquinas.Item(i, 26)
                    TxtMoneda109.Text += grCafe * dgMaquinas.Item(i, 17)
                    TxtMoneda110.Text += grCafe * dgMaquinas.Item(i, 17)
                Case "7"
                    TxtMoneda111.Text += dgMaquinas.Item(i, 4)
                    TxtMoneda112.Text += dgMaquinas.Item(i, 8)
                    TxtMoneda113.Text += dgMaquinas.Item(i, 11)
                    TxtMoneda114.Text += dgMaquinas.Item(i, 14)
                    TxtMoneda115.Text += dgMaquinas.Item(i, 17)
                    TxtMoneda116.Text += dgMaquinas.Item(i, 20)
                    TxtMoneda117.Text += dgMaquinas.Item(i, 23)
                    TxtMoneda118.Text += dgMaquinas.Item(i, 26)
                    TxtMoneda119.Text += grCafe * dgMaquinas.Item(i, 4)
                    TxtMoneda120.Text += grCafe * dgMaquinas.Item(i, 8)
                    TxtMoneda121.Text += grCafe * dgMaquinas.Item(i, 11)
                    TxtMoneda122.Text += grCafe * dgMaquinas.Item(i, 14)
                    TxtMoneda123.Text += grCafe * dgMaquinas.Item(i, 17)
                    TxtMoneda124.Text += grCafe * dgMaquinas.Item(i, 20)
                    TxtMoneda125.Text += grCafe * dgMaquinas.Item(i, 23)
                    TxtMoneda126.Text += grCafe * dgMaquinas.Item(i, 26)
                    TxtMoneda127.Text += grCafe * dgMaquinas.Item(i, 17)
                    TxtMoneda128.Text += grCafe * dgMaquinas.Item(i, 17)

            End Select

        Next
    End Sub

    ''' <summary>
    ''' Returns the trimmed text unchanged only when it parses as a plain decimal, with an optional
    ''' leading sign and point, under invariant culture. Otherwise it returns the word NULL. For
    ''' example " -12.5 " gives "-12.5", while "12,5" and "1e3" give "NULL". A CODMAQUINA = NULL
    ''' comparison then matches no row in SQL.
    ''' </summary>
    Private Shared Function LiteralNumerico(valor As Object) As String
        Dim texto As String = Convert.ToString(valor).Trim()
        Dim numero As Decimal
        If texto.Length > 0 AndAlso Decimal.TryParse(texto, System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Return texto
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Reruns the totals on navigation; the handler ignores both of its arguments, so passing
    ''' Nothing is enough.
    ''' </summary>
    Private Sub dgMaquinas_Navigate(sender As Object, ne As System.Windows.Forms.NavigateEventArgs) Handles dgMaquinas.Navigate
        dgMaquinas_Validated(Nothing, Nothing)
    End Sub

#Region "dgMaquina"
    Private Sub dgMaquina_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellEndEdit
        ' Row before _y, held at 0 so the first row never yields index -1.
        Dim RowA As Integer = _y - 1
        If RowA < 0 Then RowA = 0
        Dim RowC As Integer = dgMaquina.CurrentCell.RowIndex

        ' _x is the column recorded by CellEnter, so this relies on CellEnter having run for the
        ' edited cell. Columns 0 to 8 select within the current row, and 9 to 26 select in RowA.
        ' For example, _x = 10 with _y = 3 selects cell 12 of row 2. Columns above 26 select
        ' nothing.
        Select Case _x
            Case Is < 2
                dgMaquina.Rows(RowC).Cells(2).Selected = True
            ' Comparison binds tighter than And, so the bound is 6 And (_x >= 2). A True is -1,
            ' which leaves 6; False gives 0. Because the first case already takes _x below 2, each
            ' band still covers its range.
            Case Is < 6 And _x >= 2
                dgMaquina.Rows(RowC).Cells(6).Selected = True
            Case Is < 9 And _x >= 6
                dgMaquina.Rows(RowC).Cells(9).Selected = True
            Case Is < 12 And _x >= 9
                dgMaquina.Rows(RowA).Cells(12).Selected = True
            Case Is < 15 And _x >= 12
                dgMaquina.Rows(RowA).Cells(15).Selected = True
            Case Is < 18 And _x >= 15
                dgMaquina.Rows(RowA).Cells(18).Selected = True
            Case Is < 21 And _x >= 18
                dgMaquina.Rows(RowA).Cells(21).Selected = True
            Case Is < 24 And _x >= 21
                dgMaquina.Rows(RowA).Cells(24).Selected = True
            Case Is <= 26 And _x >= 24
                ' Editing one of the last band's columns wraps the selection to column 0.
                dgMaquina.Rows(RowA).Cells(0).Selected = True
        End Select
    End Sub
#End Region

#Region "dgMaquina"

    Private Sub dgMaquina_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaquina.CellEnter
        ' Shared with dgMaquina_CellEndEdit, which reads this value when editing ends.
        _x = dgMaquina.CurrentCellAddress.X
        If _x <= 1 Then
            _Contador = 0
            HabilitaAnt()
        End If
        ' Every row must have at least 29 cells, since columns 27 and 28 are copied into the two
        ' text boxes on each cell entry.
        txtTipoComprobante2.Text = dgMaquina.CurrentRow.Cells(27).Value
        txtTipoComprobante3.Text = dgMaquina.CurrentRow.Cells(28).Value
    End Sub
#End Region

#Region "TSDAT"

#End Region


End Class
End Namespace
