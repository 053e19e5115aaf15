Namespace stock
Partial Class Compras
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents Label42 As Label
End Class
End Namespace
