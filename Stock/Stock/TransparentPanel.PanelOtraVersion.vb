' Panel that allows a transparent back color and tints its whole client area with half-opaque blue
' before the base painting.
Namespace Stock
Public Class TransparentPanel
    Inherits Panel
    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Using b As New SolidBrush(Color.FromArgb(128, Color.Blue))
            e.Graphics.FillRectangle(b, ClientRectangle)
        End Using
        ' Called after the fill so that Paint handlers draw on top of the tint.
        MyBase.OnPaint(e)
    End Sub

End Class
End Namespace
