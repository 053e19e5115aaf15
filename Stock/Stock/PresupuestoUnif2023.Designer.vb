Namespace stock
Partial Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents TxtMonedaTemp2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMonedaTemp3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Label33 As Label
    Friend WithEvents cmdModificar As Button
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Linea5 As Label
    Friend WithEvents Linea1 As Label
    Friend WithEvents Linea2 As Label
    Friend WithEvents Linea3 As Label
    Friend WithEvents Linea4 As Label
    Friend WithEvents Linea6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Button1 As Button
End Class
End Namespace
