Option Compare Text

Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing

Namespace stock
''' <summary>
''' Paints the cell red when the row's "Exentabruta" value is not zero; the rows must be DataRowView
''' items.
''' </summary>
Public Class ColorGrilla2
    Inherits DataGridTextBoxColumn
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        ' Buscamos el registro correspondiente a la fila que est^ generando el
        ' evento
        Dim rowView As DataRowView = CType(source.List(rowNum), DataRowView)

        Dim sb As SolidBrush
        ' Cambiamos el color del brush para pintar la fila
        If rowView.Item("Exentabruta") <> 0 Then
            sb = CType(Brushes.Red, SolidBrush)
        Else
            ' backBrush must be a SolidBrush, or this cast throws.
            sb = CType(backBrush, SolidBrush)
        End If

        MyBase.Paint(g, bounds, source, rowNum, sb, foreBrush, alignToRight)
    End Sub

End Class
End Namespace
