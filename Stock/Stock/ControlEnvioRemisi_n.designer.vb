Namespace Stock
Partial Class ControlEnvioRemisión
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents txtNumSucursalDesde9 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label39 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label7 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label9 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label14 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label15 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label16 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label19 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label20 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label22 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label23 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label24 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label25 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label26 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label27 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label28 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label29 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label31 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label32 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label34 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label35 As MetroFormCustomControls.CustomControl1
    Friend WithEvents FlatCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents FlatRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Label4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents DateTimePicker2 As DateTimePicker
    Friend WithEvents Label10 As MetroFormCustomControls.CustomControl1
    Friend WithEvents FlatCheckBox1 As CheckBox
    Friend WithEvents txtNumSucursalDesde As TextBox
    Friend WithEvents txtNumSucursalHasta As TextBox
    Friend WithEvents lblDescripSucursalDesde As MetroFormCustomControls.CustomControl1
    Friend WithEvents lblDescripSucursalHasta As MetroFormCustomControls.CustomControl1
    Friend WithEvents textbox10 As TextBox
    Friend WithEvents textbox11 As TextBox
    Friend WithEvents textbox12 As TextBox
End Class
End Namespace
