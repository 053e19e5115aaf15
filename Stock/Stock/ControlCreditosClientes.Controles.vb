Namespace Stock
''' <summary>
''' The labels of the ranges' descriptions and the options that ControlCreditosClientes.vb's code
''' writes and reads and that no part of the class declares; its designer makes none of them, so
''' they stand apart from its window. The currency's decimals of the report.
''' </summary>
Partial Public Class ControlCreditosClientes
    Friend WithEvents Label12, Label15, Label16, Label19, Label20, Label22, Label31, Label32, Label34 As New System.Windows.Forms.Label
    Friend WithEvents RadioButton1, RadioButton3 As New System.Windows.Forms.RadioButton
    Friend WithEvents FlatCheckBox1 As New vbWindowsUI.FlatCheckBox
    Private canDecimales As Integer
End Class
End Namespace
