Namespace Stock
''' <summary>
''' The controls that ControlContadores.vb's code (the purchases' ranges, the report currency and its
''' rate, the payment form) reads and that no part of the class declares; its designer makes none of
''' them, so they stand apart from its window. The currency's decimals of the report.
''' </summary>
Partial Public Class ControlContadores
    Friend WithEvents TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox19 As New System.Windows.Forms.TextBox
    Friend WithEvents Label12, Label15, Label16, Label19, Label20, Label22, Label31, Label32, Label34 As New System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As New TxtMoneda.TxtMoneda
    Friend WithEvents RadioButton1, RadioButton3 As New System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton1, FlatRadioButton2, FlatRadioButton3 As New vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatCheckBox1 As New vbWindowsUI.FlatCheckBox
    Private canDecimales As Integer
End Class
End Namespace
