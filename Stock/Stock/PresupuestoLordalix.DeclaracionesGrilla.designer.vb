Namespace Stock
Partial Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdImprimir As MetroFormCustomControls.CustomButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label39 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label37 As MetroFormCustomControls.CustomControl1
    Friend WithEvents txtTipoLista As System.Windows.Forms.TextBox
End Class
End Namespace
