Namespace MetroFormCustomControls

    ''' <summary>
    ''' Button that takes OnHoverBackground, OnHoverFont and OnHoverForeColor while the mouse is
    ''' over it and its own colours and font again when the mouse leaves. An empty colour or no
    ''' font leaves that property as it is.
    ''' </summary>
    Public Class CustomButton
        Inherits Button

        Private _fondo, _letra As Color
        Private _fuente As Font
        Private _encima As Boolean

        Public Property OnHoverBackground As Color = Color.Empty
        Public Property OnHoverFont As Font
        Public Property OnHoverForeColor As Color = Color.Empty

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            If Not _encima Then
                _encima = True
                _fondo = BackColor
                _letra = ForeColor
                _fuente = Font
                If Not OnHoverBackground.IsEmpty Then BackColor = OnHoverBackground
                If Not OnHoverForeColor.IsEmpty Then ForeColor = OnHoverForeColor
                If OnHoverFont IsNot Nothing Then Font = OnHoverFont
            End If
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            If _encima Then
                _encima = False
                BackColor = _fondo
                ForeColor = _letra
                Font = _fuente
            End If
            MyBase.OnMouseLeave(e)
        End Sub

    End Class

    ''' <summary>Label drawn with a one-pixel border in BorderColor; an empty colour draws none.</summary>
    Public Class CustomControl1
        Inherits Label

        Private _borde As Color = Color.Empty

        Public Property BorderColor As Color
            Get
                Return _borde
            End Get
            Set(ByVal value As Color)
                _borde = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not _borde.IsEmpty Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, _borde, ButtonBorderStyle.Solid)
        End Sub

    End Class

End Namespace
