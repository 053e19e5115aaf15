Namespace Stock
Partial Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label32 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As MetroFormCustomControls.CustomControl1
    Friend WithEvents cmdModificar As MetroFormCustomControls.CustomButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Linea5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Linea1 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Linea2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Linea3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Linea4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Linea6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label38 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents Label37 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAceptar As MetroFormCustomControls.CustomButton
    Friend WithEvents Label22 As MetroFormCustomControls.CustomControl1
    Friend WithEvents cmdRechazar As MetroFormCustomControls.CustomButton
    Friend WithEvents Label23 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents Label26 As MetroFormCustomControls.CustomControl1
End Class
End Namespace
