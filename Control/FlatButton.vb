''' <summary>
''' A button that shows a fixed light blue background while the mouse is over it and restores the
''' color last assigned through BackColor when the mouse leaves.
''' </summary>
Public Class FlatButton
    Inherits System.Windows.Forms.Button

    ''' <summary>
    ''' Remembers the color set through BackColor, so OnMouseLeave can restore it after hover.
    ''' </summary>
    Private _originalbackcolor As System.Drawing.Color

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.BackColor = Value
            _originalbackcolor = Value
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal eventargs As System.EventArgs)
        ' Writing MyBase.BackColor bypasses the override, so the hover color is never saved as the
        ' original.
        MyBase.BackColor = Color.FromArgb(182, 189, 210)
        MyBase.OnMouseEnter(eventargs)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal eventargs As System.EventArgs)
        MyBase.BackColor = _originalbackcolor
        MyBase.OnMouseLeave(eventargs)
    End Sub

End Class
