Namespace Stock
    ''' <summary>
    ''' The mother screen of the skinned screens: its resources hold the skin's images (title strip,
    ''' window buttons, name label, corner) that their Skin reads through GetType(Madre).
    ''' </summary>
    Public Class Madre
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
