Namespace Stock
Partial Class ControlEnvioRemisión
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents textbox13 As System.Windows.Forms.TextBox
    Friend WithEvents textbox14 As System.Windows.Forms.TextBox
    Friend WithEvents textbox15 As System.Windows.Forms.TextBox
    Friend WithEvents textbox16 As System.Windows.Forms.TextBox
End Class
End Namespace
