Namespace Stock
Partial Class EstadisticoVentasProveedor
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label43 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label41 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label19 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label17 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label16 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label15 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label14 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label13 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label10 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label9 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label8 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label7 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As MetroFormCustomControls.CustomControl1
    Friend WithEvents ColorPicker3 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents ColorPicker1 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdLimpiar As MetroFormCustomControls.CustomButton
    Friend WithEvents Label4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label20 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label18 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label39 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label21 As MetroFormCustomControls.CustomControl1
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
End Class
End Namespace
