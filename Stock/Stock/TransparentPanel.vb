Namespace Stock
Public Class TransparentPanel
    Inherits Panel

    Public Sub New()
        ' Habilitar el estilo de transparencia
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Pinta el panel con transparencia
        Using brush As New SolidBrush(Color.FromArgb(128, Color.Blue)) ' Cambia el color a lo que necesites
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        End Using
        ' Runs after the fill so Paint handlers draw above the tint.
        MyBase.OnPaint(e)
    End Sub
End Class
End Namespace
