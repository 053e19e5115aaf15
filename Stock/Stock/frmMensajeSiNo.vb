Namespace Stock
''' <summary>
''' The SI/NO question of part 086 (Funcion.frmMensajeSiNo) under the name that the screens give it,
''' with the gradient background of the other screens: they colour its top-left corner
''' (TopLeftColor) to tell a warning from a question.
''' </summary>
Public Class frmMensajeSiNo
    Inherits Funcion.frmMensajeSiNo

    Friend WithEvents TopLeftColor As New LaMarvin.Windows.Forms.ColorPicker With {.Color = SystemColors.Control}
    Friend WithEvents BottomRightColor As New LaMarvin.Windows.Forms.ColorPicker With {.Color = SystemColors.Control}

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' A zero-size client area, as when minimized, makes the brush constructor throw; the empty
    ''' Catch then skips painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Try
            Using brocha As New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brocha, ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

End Class
End Namespace
