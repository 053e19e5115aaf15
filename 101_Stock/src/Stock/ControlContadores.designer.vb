Namespace Stock
Partial Class ControlContadores
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox7 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox4 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar4 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents CheckBox6 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox5 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox4 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar3 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar2 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar1 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
End Class
End Namespace
