' Stand-in for ColorPickerEB48.ColorPicker, a colour picker control that can't be had here.
' Written from the forms' calls only: the control shows its Color, shaded into Color2 when that
' is set, with the colour's name when TextDisplayed is set; a click opens the colour dialog, and
' a new Color raises ColorChanged.

Public Class ColorPicker
    Inherits Button

    Private _color As Color = Color.Black
    Private _textDisplayed As Boolean = True

    Public Event ColorChanged As EventHandler

    Public Property Color As Color
        Get
            Return _color
        End Get
        Set(ByVal value As Color)
            If value = _color Then Return
            _color = value
            Invalidate()
            RaiseEvent ColorChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private _color2 As Color = Color.Empty

    Public Property Color2 As Color
        Get
            Return _color2
        End Get
        Set(ByVal value As Color)
            _color2 = value
            Invalidate()
        End Set
    End Property

    Public Property TextDisplayed As Boolean
        Get
            Return _textDisplayed
        End Get
        Set(ByVal value As Boolean)
            _textDisplayed = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        Using dialogo As New ColorDialog With {.Color = _color}
            If dialogo.ShowDialog(Me) = DialogResult.OK Then Color = dialogo.Color
        End Using
        MyBase.OnClick(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If ClientRectangle.Width > 0 AndAlso ClientRectangle.Height > 0 Then
            Using relleno As New Drawing2D.LinearGradientBrush(ClientRectangle, _color, If(_color2.IsEmpty, _color, _color2), 45.0F)
                e.Graphics.FillRectangle(relleno, ClientRectangle)
            End Using
        End If
        ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        If _textDisplayed Then
            Dim letra As Color = If(_color.GetBrightness < 0.5, Color.White, Color.Black)
            TextRenderer.DrawText(e.Graphics, _color.Name, Font, ClientRectangle, letra)
        End If
    End Sub
End Class
