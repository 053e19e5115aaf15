Namespace Stock
''' <summary>
''' A text column of a DataGrid whose value is drawn on as many lines as the cell's height holds
''' (the production screens' movement types and products), wrapped at the column's width.
''' </summary>
Public Class DataGridTextMultiColumn
    Inherits DataGridTextBoxColumn

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer,
                                            ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        g.FillRectangle(backBrush, bounds)
        Dim texto As String = GetColumnValueAtRow(source, rowNum) & ""
        g.DrawString(texto, DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.op_Implicit(bounds))
    End Sub

End Class
End Namespace
