Namespace Stock
Partial Class ControlCreditosClientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents FlatRadioButton3 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents CheckBox7 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox4 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar4 As Button
    Friend WithEvents Label37 As Label
    Friend WithEvents CheckBox6 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox5 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox4 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar3 As Button
    Friend WithEvents cmdLimpiar2 As Button
    Friend WithEvents cmdLimpiar1 As Button
    Friend WithEvents Label21 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents txtNumSucursalDesde As TextBox
    Friend WithEvents txtNumSucursalHasta As TextBox
    Friend WithEvents lblDescripSucursalHasta As Label
    Friend WithEvents lblDescripSucursalDesde As Label
End Class
End Namespace
