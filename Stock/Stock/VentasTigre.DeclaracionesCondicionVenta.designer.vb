Namespace stock
Partial Class VentasTigre
    Inherits System.Windows.Forms.Form

    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents TextBox30 As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents cmdImprimir As Button
    Friend WithEvents Label42 As Label
    Friend WithEvents Label41 As Label
End Class
End Namespace
