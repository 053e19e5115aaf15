Namespace Stock
Partial Class EstadisticoVentasProveedor
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Label23 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label22 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label24 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label25 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents Label33 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label34 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label35 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label36 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label29 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label30 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label31 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label32 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label26 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label27 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label28 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label37 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label45 As MetroFormCustomControls.CustomControl1
    Friend WithEvents FlatComboBox1 As vbWindowsUI.FlatComboBox
End Class
End Namespace
