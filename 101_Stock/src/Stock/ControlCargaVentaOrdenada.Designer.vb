Namespace Stock
Partial Class ControlCargaVentaOrdenada
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents cmdLimpiar3 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar2 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar1 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox5 As vbWindowsUI.FlatComboBox
    Friend WithEvents CheckBox7 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox8 As vbWindowsUI.FlatCheckBox
    Friend WithEvents cmdLimpiar4 As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar5 As System.Windows.Forms.Button
    Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents textbox11 As System.Windows.Forms.TextBox
    Friend WithEvents textbox12 As System.Windows.Forms.TextBox
    Friend WithEvents textbox13 As System.Windows.Forms.TextBox
    Friend WithEvents textbox14 As System.Windows.Forms.TextBox
    Friend WithEvents textbox15 As System.Windows.Forms.TextBox
    Friend WithEvents textbox16 As System.Windows.Forms.TextBox
    Friend WithEvents textbox10 As System.Windows.Forms.TextBox
End Class
End Namespace
