Namespace Stock
''' <summary>
''' DataGrid text column that gives a cell a gold background when its row's GARANTIA field is
''' nonzero.
''' </summary>
Public Class ColorGrilla
    Inherits DataGridTextBoxColumn

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, _
    ByVal bounds As System.Drawing.Rectangle, _
    ByVal source As System.Windows.Forms.CurrencyManager, _
    ByVal rowNum As Integer, _
    ByVal backBrush As System.Drawing.Brush, _
    ByVal foreBrush As System.Drawing.Brush, _
    ByVal alignToRight As Boolean)

        Dim pincel As SolidBrush
        Dim fila As DataRowView = source.List(rowNum)


        ' Any nonzero value, such as 1 or -3, selects gold, while zero keeps the grid's own
        ' background brush.
        If fila("GARANTIA") <> 0 Then
            pincel = New SolidBrush(Color.Gold)
        Else
            pincel = backBrush
        End If

        MyBase.Paint(g, bounds, source, rowNum, pincel, foreBrush, alignToRight)
        ' Only the brush created here is disposed, never the caller's backBrush.
        If pincel IsNot backBrush Then pincel.Dispose()

    End Sub
End Class
End Namespace
