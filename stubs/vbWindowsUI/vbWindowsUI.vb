' Stand-in for vbWindowsUI, a third party's library of flat WinForms controls that can't be had
' here. Written from the program's calls only: the flat controls are the standard ones drawn
' flat, FlatTextBox keeps a BorderColor, and VSNetMenuProvider (menu styling) only joins its
' container.

Public Class FlatRadioButton
    Inherits RadioButton

    Public Sub New()
        FlatStyle = FlatStyle.Flat
    End Sub
End Class

Public Class FlatCheckBox
    Inherits CheckBox

    Public Sub New()
        FlatStyle = FlatStyle.Flat
    End Sub
End Class

Public Class FlatComboBox
    Inherits ComboBox

    Public Sub New()
        FlatStyle = FlatStyle.Flat
    End Sub
End Class

Public Class FlatTextBox
    Inherits TextBox

    Public Property BorderColor As Color = Color.Black

    Public Sub New()
        BorderStyle = BorderStyle.FixedSingle
    End Sub
End Class

Public Class VSNetMenuProvider
    Inherits Component

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub
End Class
