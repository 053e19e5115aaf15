' Part of a form that lets the arrow keys in TextBox20 move focus: Up goes to TextBox7 and Down
' goes to TextBox19.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Namespace Stock
Partial Public Class MantenimientoStockMinGeneral
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        ' Any other key matches no case, so ordinary typing in the box is left alone.
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox19.Focus()

        End Select
    End Sub

End Class
End Namespace
